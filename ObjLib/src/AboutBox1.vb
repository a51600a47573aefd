''' <summary>
''' Fills an about dialog from the assembly's application info when the form loads, and closes it
''' when the OK button is clicked. If the configured title equals a fixed string, the window title
''' uses the assembly name without its extension instead. A culture check then picks one of two sets
''' of texts for the button, the title and the description.
''' </summary>
Public NotInheritable Class AboutBox1

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Impostare il titolo del form
        Dim ApplicationTitle As String
        ' Info.Title is used only when it differs from this fixed string.
        If My.Application.Info.Title <> ama.amq.BH() Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format(ama.amq.cT(), ApplicationTitle)
        ' Inizializzare il testo finestra di dialogo
        Me.LabelProductName.Text = Class1.GetStr(ama.amq.ct()) & My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format(ama.amq.cU(), My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = ama.amq.cu() & My.Application.Info.CompanyName
        ' Only the name of the culture held by Class1 is compared. Every culture except the one
        ' matched case gets the second set of texts.
        Select Case Class1.culture.Name
            Case ama.amq.cV()
                Me.Buttonok.Text = ama.amq.cv()
                Me.Text = ama.amq.cW()
                Me.TextBoxDescription.Text = ama.amq.cw()
            Case Else
                Me.Buttonok.Text = ama.amq.cr()
                Me.Text = ama.amq.cX()
                Me.TextBoxDescription.Text = ama.amq.cx()
        End Select

        Me.Focus()
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonok.Click
        Me.Close()
    End Sub

End Class
