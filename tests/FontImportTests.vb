Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The text-style manager (FontImport) as the program joins it: the start hands it the document,
''' and the main window's "Yazı Stilleri" button opens it.
''' </summary>
Public Class FontImportTests
    Private failure As Exception

    ''' <summary>
    ''' Runs act on the next form that opens, from a timer inside that form's modal loop. An error
    ''' closes the form and fails the test afterwards.
    ''' </summary>
    Private Sub OnNextDialog(act As Action(Of Form))
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso Not before.Contains(x))
                               If f Is Nothing Then Return
                               t.Stop()
                               Try
                                   act(f)
                               Catch ex As Exception
                                   failure = ex
                                   f.Close()
                               End Try
                           End Sub
        t.Start()
    End Sub

    Private Shared Function Find(Of T As Control)(dlg As Form, name As String) As T
        Return CType(dlg.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Clicks the main window's text-style button; the dialog it opens is modal.</summary>
    Private Sub OpenManager(anaForm As TalnoDex.MainForm)
        CType(anaForm.Controls.Find("DuzenToolStrip", True).Single(), ToolStrip).Items("YaziStiliButton").PerformClick()
        If failure IsNot Nothing Then Throw failure
    End Sub

    <Fact>
    Public Sub NewStyle_SetCurrent_ApplyToText()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        Dim standard As TextStylesInfo = doc.TextStyles("Standard")
        Dim layer0 As Layers = doc.Layers("0")

        ' A new style takes the proposed name and the values shown; Set Current makes closing commit it.
        OnNextDialog(Sub(dlg)
                         OnNextDialog(Sub(box) box.AcceptButton.PerformClick())
                         Find(Of Button)(dlg, "ButtonNew").PerformClick()
                         Find(Of Button)(dlg, "ButtonSetCurrent").PerformClick()
                         Find(Of Button)(dlg, "ButtonCancel").PerformClick()
                     End Sub)
        OpenManager(anaForm)
        Dim created As TextStylesInfo = doc.TextStyles(doc.CurrentTextStyleName)
        Assert.Equal({"Standard", created.Name}, doc.TextStyles.Keys.ToArray())
        Assert.Equal(standard.FontName, created.FontName)

        Dim text As New TextObj(New Vector(0, 0, 0), 7, Class1.GetGlID(), layer0, New AciColor(7), doc.LineTypes(1), LineWeight.Default1, standard, 2.5F, "Abc", New Vector(0, 0, 0), False)
        text.Style = doc.CurrentTextStyleName
        Assert.Same(created, text.TextStyle)

        ' Apply writes the edits into the current style, and the text using it takes them.
        OnNextDialog(Sub(dlg)
                         Find(Of TextBox)(dlg, "TextBoxWidtFactor").Text = "2"
                         Find(Of CheckBox)(dlg, "CheckBoxUpside").Checked = True
                         Find(Of Button)(dlg, "ButtonApply").PerformClick()
                         Find(Of Button)(dlg, "ButtonCancel").PerformClick()
                     End Sub)
        OpenManager(anaForm)
        Assert.Same(doc.TextStyles(created.Name), text.TextStyle)
        Assert.Equal(2.0, text.TextStyle.widthFactor)
        Assert.True(text.TextStyle.isUpsideDown)
        Assert.False(standard.isUpsideDown)
        anaForm.Dispose()
    End Sub

    <Fact>
    Public Sub NewStyle_IsDroppedWhenClosedWithoutApplying()
        Dim anaForm = TalnoDex.Program.Baslat()
        Dim doc = anaForm.Document
        OnNextDialog(Sub(dlg)
                         OnNextDialog(Sub(box) box.AcceptButton.PerformClick())
                         Find(Of Button)(dlg, "ButtonNew").PerformClick()
                         Find(Of Button)(dlg, "ButtonCancel").PerformClick()
                     End Sub)
        OpenManager(anaForm)
        Assert.Equal({"Standard"}, doc.TextStyles.Keys.ToArray())
        Assert.Equal("Standard", doc.CurrentTextStyleName)
        anaForm.Dispose()
    End Sub
End Class
