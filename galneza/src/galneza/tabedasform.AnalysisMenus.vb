Imports ObjLib

Namespace galneza
Partial Public Class tabedasform
    Inherits Form

    ''' <summary>
    ''' Short-circuit report as text: shown in a window and copied to the clipboard.
    ''' </summary>
    Private Sub ShortCircuitCalcMenu2_Click(sender As Object, e As EventArgs) Handles ShortCircuitCalcMenu2.Click
        KisaDevreHesapla(False)
    End Sub

    ''' <summary>
    ''' Short-circuit report sent to Excel.
    ''' </summary>
    Private Sub ShortCircuitCalcExcelMenu1_Click(sender As Object, e As EventArgs) Handles ShortCircuitCalcExcelMenu1.Click
        KisaDevreHesapla(True)
    End Sub

    ''' <summary>
    ''' The single-line diagrams are drawn at a point picked in the drawing: these set the pick
    ''' command the view hands the point back for (edsClass.EdsAgTekHatYap, EdsBoxTekHatYap and
    ''' EdsOGTekHatYap); ResetDrawType sets both members back to DrawType.Z.
    ''' </summary>
    Private Sub SingleLineSchemeMenuItem_Click(sender As Object, e As EventArgs) Handles SingleLineSchemeMenuItem.Click
        ActiveDocumentHost.ActiveDoc1.WorkingMode = DrawType.EdsCommandAgTekHat
        ActiveDocumentHost.ActiveDoc1.SecimYapabilirMi = DrawType.EdsCommandAgTekHat
    End Sub

    Private Sub BoxSingleLineDiagramMenu_Click(sender As Object, e As EventArgs) Handles BoxSingleLineDiagramMenu.Click
        ActiveDocumentHost.ActiveDoc1.WorkingMode = DrawType.EdsCommandBoxTekHat
        ActiveDocumentHost.ActiveDoc1.SecimYapabilirMi = DrawType.EdsCommandBoxTekHat
    End Sub

    Private Sub TransformerPowerMenuItem_Click(sender As Object, e As EventArgs) Handles TransformerPowerMenuItem.Click
        ActiveDocumentHost.ActiveDoc1.WorkingMode = DrawType.EdsCommandOgTekHat
        ActiveDocumentHost.ActiveDoc1.SecimYapabilirMi = DrawType.EdsCommandOgTekHat
    End Sub

    ''' <summary>
    ''' The vector diagram's options dialog (scale, selected objects only).
    ''' </summary>
    Private Sub VectorDiagramMenuItem_Click(sender As Object, e As EventArgs) Handles VectorDiagramMenuItem.Click
        edsClass.VectorDiyagramForm()
    End Sub

End Class
End Namespace
