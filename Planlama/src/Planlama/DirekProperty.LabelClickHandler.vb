Namespace Planlama
Partial Public Class DirekProperty

    ''' <summary>
    ''' Holds one output-cable row's label for the handlers AddInputRow wires: a click on the label
    ''' or on the button over it opens the cable picker for that label, as the other conductor
    ''' labels do (iletken_sec).
    ''' </summary>
    Private Class LabelClickHandler
        Public Owner As DirekProperty
        Public Target As Label

        Public Sub New(ByVal other As LabelClickHandler)
            If other IsNot Nothing Then
                Owner = other.Owner
                Target = other.Target
            End If
        End Sub

        Public Sub HandleClick(ByVal sender As Object, ByVal e As EventArgs)
            Owner.iletken_sec(Target)
        End Sub

        Public Sub HandleDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            Owner.iletken_sec(Target)
        End Sub
    End Class

End Class
End Namespace
