''' <summary>
''' The pick commands of the EDS part (galneza): while the document's WorkingMode is one of
''' them, the next left click in the view hands its world point to the part and ends the command.
''' This is the smallest pick mode the part needs (the view's general command modes belong to the
''' drawing-and-editing work).
''' </summary>
Partial Public Class DrawingView

    ''' <summary>Ends the running command: the document goes back to no command (DrawType.Z).</summary>
    Public Sub EndCommand()
        If Document Is Nothing Then Return
        Document.WorkingMode = DrawType.Z
        Document.SecimYapabilirMi = DrawType.Z
    End Sub

    Private Sub EdsNoktaSecildi(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If Document Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
        Dim komut As DrawType = Document.WorkingMode
        Dim pt As Vector = ScreenToWorld(e.Location)
        Select Case komut
            Case DrawType.EdsCommandAgTekHat
                EndCommand()
                galneza.edsClass.EdsAgTekHatYap(pt)
            Case DrawType.EdsCommandBoxTekHat
                EndCommand()
                galneza.edsClass.EdsBoxTekHatYap(pt)
            Case DrawType.EdsCommandOgTekHat
                EndCommand()
                Dim eds As New galneza.edsClass
                eds.EdsOGTekHatYap(pt)
            Case DrawType.EdsVectorPickPoint
                EndCommand()
                Dim eds As New galneza.edsClass
                eds.VectorDiyagramGonder(pt)
        End Select
    End Sub

End Class
