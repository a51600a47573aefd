Imports System.Drawing
Imports System.Windows.Forms

Public Class FontImportTests
    ''' <summary>
    ''' The members of the document that the text-style dialog reads and writes (a test helper).
    ''' </summary>
    Public Class StyleDocument
        Public Property TextStyles As Dictionary(Of String, TextStylesInfo)
        Public Property CurrentTextStyleName As String
        Public Property layers As Dictionary(Of String, Layers)
        Public Redraws As Integer
        Public Sub Refresh(all As Boolean)
            Redraws += 1
        End Sub
        Public Sub regen()
            Redraws += 1
        End Sub
        Public Sub BBoxupdate()
        End Sub
    End Class

    Private ReadOnly fontName As String = SystemFonts.DefaultFont.Name
    Private failure As Exception

    ''' <summary>
    ''' A document with one style, Standard, and one empty layer, handed to the dialog as the start
    ''' does; one font is loaded.
    ''' </summary>
    Private Function OpenDocument(fontImport As FontImport.FontImportClass) As StyleDocument
        Class1.GetLanguageSetting("en-US")
        If Not Class1.FontCollections.Contains(fontName) Then
            Class1.FontCollections.Add(New FontConnectionInfo With {.FontName = fontName, .Fontlar = New Collection}, fontName)
        End If
        Dim standard As New TextStylesInfo With {.Name = "Standard", .FontName = fontName, .FontSize = 2.5F, .widthFactor = 1,
            .SetCadFont = CType(Class1.FontCollections(fontName), FontConnectionInfo)}
        Dim doc As New StyleDocument With {.CurrentTextStyleName = "Standard",
            .TextStyles = New Dictionary(Of String, TextStylesInfo) From {{"Standard", standard}},
            .layers = New Dictionary(Of String, Layers) From {{"0", New Layers With {.Name = "0"}}}}
        Class1.ActiveDoc1 = doc
        fontImport.ObjeAta(doc)
        Return doc
    End Function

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

    <Fact>
    Public Sub NewStyle_SetCurrent_ApplyToText()
        Dim fontImport As New FontImport.FontImportClass
        Dim doc As StyleDocument = OpenDocument(fontImport)
        Dim standard As TextStylesInfo = doc.TextStyles("Standard")
        Dim layer0 As Layers = doc.layers("0")

        ' A new style takes the proposed name and the values shown; Set Current makes closing commit it.
        OnNextDialog(Sub(dlg)
                         OnNextDialog(Sub(box) box.AcceptButton.PerformClick())
                         Find(Of Button)(dlg, "ButtonNew").PerformClick()
                         Find(Of Button)(dlg, "ButtonSetCurrent").PerformClick()
                         Find(Of Button)(dlg, "ButtonCancel").PerformClick()
                     End Sub)
        fontImport.showFontImport(Point.Empty)
        If failure IsNot Nothing Then Throw failure
        Dim created As TextStylesInfo = doc.TextStyles(doc.CurrentTextStyleName)
        Assert.Equal({"Standard", created.Name}, doc.TextStyles.Keys.ToArray())
        Assert.Equal(fontName, created.FontName)
        Assert.Equal(2.5F, created.FontSize)

        Dim text As New TextObj(New Vector(0, 0, 0), 7, 0, layer0, New AciColor(7), New CizgiTipi, LineWeight.Default1, standard, 2.5F, "Abc", New Vector(0, 0, 0), False)
        layer0.CollectionEntities.Add(text.Handle)
        text.Style = doc.CurrentTextStyleName
        Assert.Same(created, text.TextStyle)

        ' Apply writes the edits into the current style, and the text using it is regenerated.
        OnNextDialog(Sub(dlg)
                         Find(Of TextBox)(dlg, "TextBoxWidtFactor").Text = "2"
                         Find(Of CheckBox)(dlg, "CheckBoxUpside").Checked = True
                         Find(Of Button)(dlg, "ButtonApply").PerformClick()
                         Find(Of Button)(dlg, "ButtonCancel").PerformClick()
                     End Sub)
        fontImport.showFontImport(Point.Empty)
        If failure IsNot Nothing Then Throw failure
        Assert.Same(doc.TextStyles(created.Name), text.TextStyle)
        Assert.Equal(2.0, text.TextStyle.widthFactor)
        Assert.True(text.TextStyle.isUpsideDown)
        Assert.False(standard.isUpsideDown)
        Assert.True(doc.Redraws > 0)
    End Sub

    <Fact>
    Public Sub NewStyle_IsDroppedWhenClosedWithoutApplying()
        Dim fontImport As New FontImport.FontImportClass
        Dim doc As StyleDocument = OpenDocument(fontImport)
        OnNextDialog(Sub(dlg)
                         OnNextDialog(Sub(box) box.AcceptButton.PerformClick())
                         Find(Of Button)(dlg, "ButtonNew").PerformClick()
                         Find(Of Button)(dlg, "ButtonCancel").PerformClick()
                     End Sub)
        fontImport.showFontImport(Point.Empty)
        If failure IsNot Nothing Then Throw failure
        Assert.Equal({"Standard"}, doc.TextStyles.Keys.ToArray())
        Assert.Equal("Standard", doc.CurrentTextStyleName)
    End Sub
End Class
