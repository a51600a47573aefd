Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama

    ''' <summary>
    ''' Applies a fixture's new installation state after ArmaturForm has stored it in TESIS_DURUMU
    ''' and swapped the block for the state's variant: the insert's extent and drawing are rebuilt
    ''' from the block it now points at.
    ''' </summary>
    Public Shared Sub Degistir_tesis_durumu(ByVal armatur As BlockInsert, ByVal tesis As Integer)
        armatur.BBoxupdate()
        armatur.regen()
    End Sub

End Class
End Namespace
