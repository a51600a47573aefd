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

    ''' <summary>
    ''' Registers a block definition under name for layer_sembol_yap, so that inserts and
    ''' lookups by that name find it. An existing block of that name is kept. The definition starts
    ''' empty: no drawing of these symbols is in the part.
    ''' </summary>
    Private Shared Sub BlockOlustur(ByVal name As String, ByVal lineType As CizgiTipi)
        If ActiveDoc1.blocks.Exists(name) Then Exit Sub
        Dim blk As New Block With {.Name = name, .Fixscale = False}
        blk.Origin = New Vector(0, 0, 0)
        blk.bboxupdate()
        ActiveDoc1.blocks.Add(blk, blk.Name)
    End Sub

End Class
End Namespace
