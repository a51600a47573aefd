' Builds a drawing form with default settings and runs an embedded script into it.
' CreateDefaultForm empties the current page's layers, loads sample line types and layers, then
' adds a new page with one layer and makes that page active with its own viewport.
' ExecuteEmbeddedScript reads a text resource from the running assembly and passes it to a
' late-bound host together with the main form and its print dialog.
Imports System.IO
Imports System.Text
Imports ObjLib
Imports galneza

Namespace App.Drawing
    Partial Module BlockAttributeUpdater
        Private Function CreateDefaultForm() As TaslakForm1
            Dim cyziform As New TaslakForm1
            If cyziform.activePage Is Nothing Then cyziform.activePage = cyziform.ActivePages.Values(0)
            ' The existing active page's layers are replaced by an empty dictionary before the
            ' sample line types and layers are added.
            cyziform.activePage.LayerCollection = New Dictionary(Of String, ObjLib.Layers)
            cyziform.OrnekCizgiTipiEkle(cyziform)
            cyziform.OrnekLayerEkle(cyziform)
            Dim tSayfa As New SayfaStructure With {.SayfaAdi = App2.AttributeKeys.sl()}
            tSayfa.LayerCollection = New Dictionary(Of String, ObjLib.Layers)
            tSayfa.SecilenCizgiler = New List(Of IntPtr)
            ' This lookup runs after the sample setup calls above, so the key has to be present in
            ' LineTypesCollection by then.
            Dim ct As CizgiTipi = cyziform.LineTypesCollection(App2.AttributeKeys.rx())
            Dim lyr As New ObjLib.Layers(App2.AttributeKeys.aJ(), New ObjLib.AciColor(7), False, False, True, ct, ObjLib.LineWeight.Default, True)
            ' The owner comes from the page that is active at this point, which is still the
            ' earlier page, because activePage is only switched to tSayfa further down.
            lyr.Owner = cyziform.activePage.id
            tSayfa.LayerCollection.Add(App2.AttributeKeys.aJ(), lyr)
            lyr = Nothing
            tSayfa.ActiveColorIndex = New ObjLib.AciColor(256)
            ' The active layer is the same object that was just added under that key.
            tSayfa.ActiveLayerIndex = tSayfa.LayerCollection(App2.AttributeKeys.aJ())
            tSayfa.ActiveLineWeight = -1
            tSayfa.ActiveLineType = cyziform.LineTypesCollection(App2.AttributeKeys.SD())
            tSayfa.ActiveLineTypeScale = 1.0
            cyziform.ActivePages.Add(tSayfa.SayfaAdi, tSayfa)
            ' The properties are edited through a local copy and then assigned back, so the
            ' changes also hold if DrawingProperties is a value type.
            Dim prop As DrawingProperties = cyziform.DrawingProperties
            prop.BackColor = New ObjLib.AciColor(0.13725490196078433, 0.17647058823529413, 0.19215686274509805)
            prop.DrawingUnits_LengtType = 2
            prop.DrawingUnits_LenghtPrecision = 4
            prop.DrawingUnits_AngleType = 0
            prop.DrawingUnits_AnglePrecision = 0
            prop.DrawingUnits_AngleClockwise = 0
            prop.DrawingUnits_insertionScale = DrawingUnits.Millimeters
            cyziform.DrawingProperties = prop

            If cyziform.activePage.activeViewPortSay = 0 Then
                cyziform.activePage.activeViewPortSay = 0
            End If
            cyziform.activePage = tSayfa
            cyziform.createViewPort(cyziform, cyziform.activePage)
            ' This takes the first viewport, so createViewPort must have added at least one to the
            ' new page.
            Dim viewPort As ViewPortStructure = cyziform.activePage.ViewPort(0)
            cyziform.activePage.activeViewPort = viewPort

            Return cyziform
        End Function
        Private Sub ExecuteEmbeddedScript(ByVal resourceName As String, ByVal scriptHost As Object, ByVal targetForm As TaslakForm1)
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' The resource name is the assembly name, then a separator key, then resourceName. If
            ' no resource matches, GetManifestResourceStream returns Nothing and the StreamReader
            ' constructor throws.
            Using resourceStream As Stream = asm.GetManifestResourceStream(asm.GetName().Name & App2.AttributeKeys.ak() & resourceName)
                Using reader As StreamReader = New StreamReader(resourceStream, Encoding.UTF8)
                    ' scriptHost is typed as Object, so CreateFromFile is bound at run time and
                    ' fails only when it is called, if the host has no matching method.
                    targetForm = scriptHost.CreateFromFile(reader, ActiveDocumentHost.ActiveMainform1, targetForm, ActiveDocumentHost.ActiveMainform1.PrintDialog1, 0, False, 0, 0)
                End Using
            End Using
        End Sub
    End Module
End Namespace
