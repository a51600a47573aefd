' Draws a table frame with a row of block inserts for a given block, offers helpers that place
' circles, arcs, lines, polylines and text relative to a shared base point, and prepares template
' documents. DrawTableAt stores its insertion point in the module-level BasePoint, and every
' Create helper adds BasePoint to the coordinates it receives, so BasePoint must be set before
' those helpers are called. CopyBlockAttributes fills a new insert with attributes taken from the
' text objects of its block definition. LoadTemplateDrawing builds a fresh TaslakForm1 page, can
' run an external converter on the source file, and hands the result to an object created from an
' assembly beside the executable. RegisterSourceFiles fills edsClass.TekHatKaynakDosyalari with
' one prepared form per key.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports ObjLib
Imports galneza
Namespace App.Drawing
Partial Module BlockAttributeUpdater

    ''' <summary>
    ''' The insertion point becomes the shared BasePoint even when no document is active. The row
    ''' list for the table is read from one attribute of bi.
    ''' </summary>
    Public Sub DrawTableAt(ByVal e As ObjLib.Vector, ByVal bi As ObjLib.BlockInsert)
        Dim offsetX As Double
        Dim offsetY As Double
        BasePoint = e

        If ActiveDocumentHost.ActiveDoc1 Is Nothing = False Then
            CallByName(CallByName(ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.CH(), CallType.Get), App2.AttributeKeys.FB(), CallType.Method)
            Dim activeLayer As Layers = CType(CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.hw(), CallType.Get, App2.AttributeKeys.Fb()), Layers)
            Dim activeLineType As CizgiTipi = CType(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.rX(), CallType.Get), App2.AttributeKeys.Ei(), CallType.Get, App2.AttributeKeys.SD()), CizgiTipi)
            ' The four corners span 148 units right and 20 units down from e, for example e=(0,0)
            ' gives (0,0), (148,0), (148,-20) and (0,-20). The closed flag on the polyline joins
            ' the last corner back to the first.
            Dim v(3) As PolylineVertex
            v(0).Location = e
            v(1).Location = e + New Vector(148, 0, 0)
            v(2).Location = e + New Vector(148, -20, 0)
            v(3).Location = e + New Vector(0, -20, 0)
            Dim dline1 As New PolyLineObj(2, ActiveDocumentHost.GetGlID, v, True, activeLayer, New AciColor(256), False, activeLineType, LineWeight.Default_Value)
            dline1.TypeAlt = eType.IzgaraCizgisi
            dline1.BBoxupdate()
            dline1.regen()
            Dim hat_degerleri As String()
            ' A late-bound call turns the attribute's default value into a string array, and each
            ' element is one row.
            hat_degerleri = CType(CallByName(bi.Attributes(App2.AttributeKeys.HQ()).DefaultValue, App2.AttributeKeys.hC(), CallType.Get, App2.AttributeKeys.bC()), String())
            Dim yazi_basla_pt As New ObjLib.Vector(45.0, 170.0, 0)
            ' The loop stops one short of the last element, so the final entry is never processed.
            ' With zero or one element the range is empty and the loop does not run.
            For i = 0 To hat_degerleri.Count - 2
                ' Each processed row needs at least two ';' fields, because sts(1) is read below
                ' and throws otherwise.
                Dim sts As String() = hat_degerleri(i).Split(";"c)
                Dim lvitem As New Windows.Forms.ListViewItem
                lvitem.Text = sts(0)
                ' Only the part of the second field before its first '-' decides the case, for
                ' example "X-12" yields "X".
                Dim deger_qntty As String = sts(1).Split("-"c)(0)
                Dim aci As Double = 0
                Dim aci_attr_name As String = App2.AttributeKeys.ai()
                ' offsetX starts at 0 and grows by 19 after each matching row. The X position
                ' therefore goes 45, 45, 64, 102, 159, so the gaps widen by 19 each time. offsetY
                ' is never changed, so Y stays 170.
                Select Case deger_qntty
                    Case App2.AttributeKeys.sh()
                        aci_attr_name = App2.AttributeKeys.GD()
                        yazi_basla_pt.X += offsetX
                        yazi_basla_pt.Y += offsetY
                        offsetX += 19
                    Case App2.AttributeKeys.sI()
                        aci_attr_name = App2.AttributeKeys.Gb()
                        yazi_basla_pt.X += offsetX
                        yazi_basla_pt.Y += offsetY
                        offsetX += 19
                End Select

                ' Rows that matched neither case keep the initial name and get no insert. Matching
                ' rows get an insert of the block named by aci_attr_name at e plus the current
                ' position, with scale 1 and rotation aci (0).
                If aci_attr_name <> App2.AttributeKeys.ai() Then
                    Dim blok_ins1 As BlockInsert = New BlockInsert(e + yazi_basla_pt, New Vector(1, 1, 1),
                                                                New Vector(0, 0, aci), aci_attr_name,
                                                                                ActiveDocumentHost.GetGlID,
                                                                               activeLayer, New AciColor(256), activeLineType, LineWeight.Default_Value)
                    ' The attributes are filled in before the bounding box and regeneration are
                    ' computed.
                    CopyBlockAttributes(blok_ins1)
                    blok_ins1.BBoxupdate()
                    blok_ins1.regen()
                    ' The finished insert, together with 0, is passed to a late-bound method of a
                    ' member of the main form.
                    CallByName(CallByName(ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.Iy(), CallType.Get), App2.AttributeKeys.si(), CallType.Method, blok_ins1, 0)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Looks up the block definition by bi.BlockName and walks its objects. For each text object
    ''' that carries an attribute name known to the document's attribute collection, it adds a short
    ''' copy of that attribute to bi. The count of added attributes equals the count of qualifying
    ''' text objects.
    ''' </summary>
    Private Sub CopyBlockAttributes(ByVal bi As BlockInsert)
        Dim block_block As Block = CType(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.HP(), CallType.Get), App2.AttributeKeys.hw(), CallType.Get, bi.BlockName), Block)
        For Each en_ptr As IntPtr In block_block.Objects
            ' Each stored IntPtr is a GCHandle pointer, and its Target is the live entity object.
            Dim en_ve As Entity = CType(GCHandle.FromIntPtr(en_ptr).Target, Entity)
            If en_ve.Type = eType.Text Then
                Dim tx As TextObj = CType(en_ve, TextObj)
                If tx.AttributeName <> App2.AttributeKeys.ai() Then
                    ' Checks that the name exists before the lookup on the next line, so names the
                    ' collection lacks are skipped instead of being looked up.
                    If CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.sJ(), CallType.Get), App2.AttributeKeys.Rt(), CallType.Get, tx.AttributeName) Then
                        Dim atrS As AttributeStructure = CType(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.sJ(), CallType.Get), App2.AttributeKeys.hw(), CallType.Get, tx.AttributeName), AttributeStructure)
                        Dim atrStK As New AttributeStructureShort
                        atrStK.DefaultValue = atrS.DefaultValue
                        ' The copied attribute gets a zero insert point. DefaultValue, Name, Type
                        ' and TypeValue are carried over from the document's definition.
                        atrStK.InsertPt = New Vector(0, 0, 0)
                        atrStK.Name = atrS.Name
                        atrStK.Type = atrS.Type
                        atrStK.TypeValue = atrS.TypeValue
                        bi.AddAttribute(atrStK)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates and registers a layer only when the layer collection reports no layer with that
    ''' name. An existing layer is left untouched, whatever its colour or line type.
    ''' </summary>
    Private Sub EnsureLayer(ByVal linelayername As String, ByVal lineltp As CizgiTipi, ByVal clr As AciColor, ByVal lnewt As LineWeight)
        If CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.hW(), CallType.Get, linelayername) = False Then
            Dim yeni_line_layer As New Layers(linelayername, clr, False, False, True, lineltp, lnewt, True)
            ' A document counter is incremented and then read back, and the new value becomes the
            ' layer's GlID, so each created layer takes the next number.
            CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.sj(), CallType.Let, CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.sj(), CallType.Get) + 1)
            yeni_line_layer.GlID = CInt(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.sj(), CallType.Get))
            yeni_line_layer.LineKalinlikAyarla(CInt(lnewt))
            CallByName(CallByName(CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.aM(), CallType.Get), App2.AttributeKeys.am(), CallType.Get), App2.AttributeKeys.bb(), CallType.Method, yeni_line_layer.Name, yeni_line_layer)
        End If
    End Sub
    ''' <summary>
    ''' ct is relative to BasePoint. For example, BasePoint (100,50) and ct (10,0) give a centre at
    ''' (110,50).
    ''' </summary>
    Private Function CreateCircle(ByVal al As Layers, ByVal actL As CizgiTipi, ByVal actCL As AciColor, ByVal ct As ObjLib.Vector, ByVal rds As Double) As ObjLib.Circle
        Dim cir As New ObjLib.Circle(eType.Circle, ActiveDocumentHost.GetGlID, ct + BasePoint, rds, al, actCL, actL, LineWeight.Default_Value)
        cir.BBoxupdate()
        cir.regen()
        Return cir
    End Function
    ''' <summary>
    ''' Only the centre is shifted by BasePoint. The radius and the start and end angles are passed
    ''' through unchanged.
    ''' </summary>
    Private Function CreateArc(ByVal al As Layers, ByVal actL As CizgiTipi, ByVal actCL As AciColor, ByVal ct As ObjLib.Vector, ByVal rds As Double, ByVal SAc As Double, ByVal EaC As Double) As ObjLib.Arc
        Dim cir As New ObjLib.Arc(eType.Arc, ActiveDocumentHost.GetGlID, ct + BasePoint, rds, SAc, EaC, al, actCL, actL, LineWeight.Default_Value)
        cir.BBoxupdate()
        cir.regen()
        Return cir
    End Function
    ''' <summary>
    ''' Both ends are shifted by BasePoint. A line whose line type name matches the rz() key gets a
    ''' line type scale of 0.2 instead of the constructor's value.
    ''' </summary>
    Private Function CreateLine(ByVal al As Layers, ByVal actL As CizgiTipi, ByVal actCL As AciColor, ByVal sp As ObjLib.Vector, ByVal ep As ObjLib.Vector) As ObjLib.Line
        Dim l1 As ObjLib.Line = New ObjLib.Line(sp + BasePoint, ep + BasePoint, 0, ActiveDocumentHost.GetGlID, al, actCL, actL, LineWeight.Default_Value)
        If actL.name = App2.AttributeKeys.rz() Then
            l1._LineTypeScale = 0.2
        End If
        l1.regen()
        l1.BBoxupdate()
        Return l1
    End Function
    ''' <summary>
    ''' The vertices are copied into an array, and then the caller's list is emptied, so the same
    ''' list can be filled again for the next polyline. The polyline is created open.
    ''' </summary>
    Private Function CreatePolyLine(ByVal al As Layers, ByVal actL As CizgiTipi, ByVal actCL As AciColor, ByVal vs As List(Of ObjLib.PolylineVertex)) As ObjLib.PolyLineObj
        Dim l1 As ObjLib.PolyLineObj = New ObjLib.PolyLineObj(0, ActiveDocumentHost.GetGlID, vs.ToArray, False, al, actCL, False, actL, LineWeight.Default_Value)
        vs.Clear()
        l1.regen()
        l1.BBoxupdate()
        Return l1
    End Function
    ''' <summary>
    ''' z is the text height and rot is carried in the Z component of the vector passed as rotation.
    ''' The insertion point is (x,y,0) plus BasePoint.
    ''' </summary>
    Private Sub CreateText(ByVal t As String, ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal rot As Double, ByVal al As Layers, ByVal actCL As AciColor, ByVal actCLt As CizgiTipi, ByVal tst As TextStylesInfo)
        Dim Text_Height As Double = z
        Dim txtrotation As Double
        txtrotation = rot
        Dim txt As String = t
        Dim io As ObjLib.Vector = New ObjLib.Vector(x, y, 0) + BasePoint 'text insertion point
        Dim uz As New ObjLib.Vector
        uz.Z = txtrotation
        Dim dd As New ObjLib.TextObj(io, 0, ActiveDocumentHost.GetGlID, al, actCL, actCLt, ObjLib.LineWeight.Default_Value, tst, CSng(Text_Height), txt, uz, False)

        dd.regen()
        dd.BBoxupdate()

    End Sub
    ''' <summary>
    ''' Centres text horizontally on origX. The text is built first so that its width, including the
    ''' X scale boy, can be measured. For example, a width of 30 with origX 100 puts the origin at x
    ''' 85, plus BasePoint.
    ''' </summary>
    Private Sub CreateCenteredText(ByVal t As String, ByVal origX As Double, ByVal origY As Double, ByVal z As Double, ByVal rot As Double, ByVal boy As Double, ByVal al As Layers, ByVal actCL As AciColor, ByVal actCLt As CizgiTipi, ByVal tst As TextStylesInfo)

        Dim nvc As New ObjLib.Vector
        nvc.Z = rot

        Dim yazi As New TextObj(New Vector(0, 0, 0) + BasePoint, 0, ActiveDocumentHost.GetGlID, al, actCL, actCLt, LineWeight.Default_Value, tst, CSng(z), t, nvc, False)
        yazi.Scale.X = boy
        yazi.BBoxupdate()
        yazi.Origin = New Vector(origX - CSng(yazi.BOundingBox.Width / 2), origY, 0) + BasePoint
        ' The box is refreshed again because moving Origin leaves the earlier box at the old
        ' position.
        yazi.BBoxupdate()
        yazi.regen()
    End Sub

    ''' <summary>
    ''' An instance of a type from an assembly under the startup path is created first. Its member
    ''' is used at the end to load the drawing into the prepared form.
    ''' </summary>
    Public Sub LoadTemplateDrawing()
        Dim hdrlk As Type = Assembly.LoadFrom(Application.StartupPath & App2.AttributeKeys.sK()).GetType(App2.AttributeKeys.sk())
        Dim hdrlk1 As Object = Nothing
        hdrlk1 = Activator.CreateInstance(hdrlk)
        Dim str1 As String = App2.AttributeKeys.sL()
        Dim TS As New TaslakForm1
        ' With no active page the first existing page is used, so ActivePages must hold at least
        ' one page or Values(0) throws.
        If TS.activePage Is Nothing Then TS.activePage = TS.ActivePages.Values(0)
        TS.activePage.LayerCollection = New Dictionary(Of String, Layers)
        TS.OrnekCizgiTipiEkle(TS)
        TS.OrnekLayerEkle(TS)
        ' A new page with a single layer is built and added to ActivePages under its name. Its
        ' active colour, line weight, line type and line type scale are set explicitly, so later
        ' drawing on it has defined defaults.
        Dim SY As New SayfaStructure
        SY.SayfaAdi = App2.AttributeKeys.sl()
        SY.LayerCollection = New Dictionary(Of String, Layers)
        SY.SecilenCizgiler = New List(Of IntPtr)
        Dim ctyt As CizgiTipi = TS.LineTypesCollection(App2.AttributeKeys.rx())
        Dim SyLayer As New Layers(App2.AttributeKeys.aJ(), New AciColor(7), False, False, True, ctyt, LineWeight.Default_Value, True)
        SyLayer.Owner = TS.activePage.id
        SY.LayerCollection.Add(App2.AttributeKeys.aJ(), SyLayer)
        SyLayer = Nothing
        SY.ActiveColorIndex = New AciColor(256)
        SY.ActiveLayerIndex = SY.LayerCollection(App2.AttributeKeys.aJ())
        SY.ActiveLineWeight = LineWeight.Default_Value
        SY.ActiveLineType = TS.LineTypesCollection(App2.AttributeKeys.SD())
        SY.ActiveLineTypeScale = 1
        TS.ActivePages.Add(SY.SayfaAdi, SY)
        Dim drawProps As DrawingProperties = TS.DrawingProperties
        With drawProps
            .BackColor = New AciColor(0.13725490196078433, 0.17647058823529413, 0.19215686274509805)
            .DrawingUnits_LengtType = LinearUnitType.Decimal
            .DrawingUnits_LenghtPrecision = 4
            .DrawingUnits_AngleType = AngleUnitType.Decimal_degrees
            .DrawingUnits_AnglePrecision = 0
            .DrawingUnits_AngleClockwise = 0
            .DrawingUnits_insertionScale = DrawingUnits.millimeters
        End With
        TS.DrawingProperties = drawProps

        If TS.activePage.activeViewPortSay = Nothing Then TS.activePage.activeViewPortSay = 0
        ' The new page becomes active before createViewPort runs, because ViewPort(0) is read from
        ' the active page on the following lines.
        TS.activePage = SY
        TS.createViewPort(TS, TS.activePage)
        Dim i As Integer
        Dim avp As ViewPortStructure = TS.activePage.ViewPort(0)
        TS.activePage.activeViewPort = avp
        ' The lower-cased last four characters of the path decide whether the file must first pass
        ' through the external converter.
        If LCase(Right(str1, 4)) = App2.AttributeKeys.sM() Then
            ' The converter path comes from the per-user application settings, and when none is
            ' stored the copy under the startup folder is used if that copy exists.
            Dim cizimAyriAl As String = GetSetting(App2.AttributeKeys.ML(), App2.AttributeKeys.sm(), App2.AttributeKeys.sN(), App2.AttributeKeys.ai())
            If cizimAyriAl = App2.AttributeKeys.ai() Then
                If IO.File.Exists(Application.StartupPath & App2.AttributeKeys.sn()) = True Then
                    cizimAyriAl = Application.StartupPath & App2.AttributeKeys.sn()
                End If
            End If
            ' Conversion needs a set path containing the sO() text. Otherwise the user is shown a
            ' message and the method returns without loading anything.
            If cizimAyriAl <> App2.AttributeKeys.ai() And cizimAyriAl.Contains(App2.AttributeKeys.sO()) Then
                If IO.File.Exists(cizimAyriAl) = True Then
                    Dim filename As String = IO.Path.GetFileName(str1)
                    Dim directoryname As String = IO.Path.GetDirectoryName(str1)
                    Dim sePath As String = Application.StartupPath & App2.AttributeKeys.so()
                    Dim defpATH As String = Application.StartupPath & App2.AttributeKeys.sP()
                    Dim hedafZ As String = sePath & App2.AttributeKeys.sp()
                    ' Files left at the copy target and at the output path are deleted first,
                    ' since IO.File.Copy without overwrite throws when the target already exists.
                    If IO.File.Exists(sePath & App2.AttributeKeys.sp()) = True Then
                        IO.File.Delete(sePath & App2.AttributeKeys.sp())
                    End If
                    If IO.File.Exists(defpATH & App2.AttributeKeys.sQ()) = True Then
                        IO.File.Delete(defpATH & App2.AttributeKeys.sQ())
                    End If
                    IO.File.Copy(str1, hedafZ)
                    ' Shell waits for the hidden converter process to exit, so its output file
                    ' exists before str1 is pointed at it.
                    Shell(cizimAyriAl & App2.AttributeKeys.CO() & sePath & App2.AttributeKeys.CO() & defpATH & App2.AttributeKeys.sq(), AppWinStyle.Hide, True)
                    ' The expected output is the default folder plus the copied file's base name
                    ' plus the sR() extension. The temporary copy is removed afterwards.
                    str1 = defpATH & (IO.Path.GetFileNameWithoutExtension(hedafZ)) & App2.AttributeKeys.sR()
                    IO.File.Delete(hedafZ)
                Else
                    MsgBox(ActiveDocumentHost.GetStr(App2.AttributeKeys.sr()), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            Else
                MsgBox(ActiveDocumentHost.GetStr(App2.AttributeKeys.sr()), MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If


        ' This check covers both the converted and the unconverted path, and a missing file ends
        ' the method with a message.
        If IO.File.Exists(str1) = False Then
            MsgBox(ActiveDocumentHost.GetStr(App2.AttributeKeys.sS()), MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        ' Only files with the sR() extension are handed to the loaded object, along with the main
        ' form and the prepared TS. i is still 0 at this point.
        If LCase(Right(str1, 4)) = App2.AttributeKeys.sR() Then
            TS = CType(CallByName(hdrlk1, App2.AttributeKeys.ss(), CallType.Get, str1, ActiveDocumentHost.ActiveMainform1, TS, CallByName(ActiveDocumentHost.ActiveMainform1, App2.AttributeKeys.sT(), CallType.Get), i, False, 0, 0), TaslakForm1)
            TS = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Runs the same three steps for each of ten keys: create a fresh template object and default
    ''' form, run ExecuteEmbeddedScript, and then store the form under the key. A key already
    ''' present keeps its earlier form, and the newly prepared form is not stored.
    ''' </summary>
    Public Sub RegisterSourceFiles()
        Dim aa = CreateTemplateInstance()
        Dim cdod As TaslakForm1 = CreateDefaultForm()
        Dim key1 As String = App2.AttributeKeys.rN()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = Nothing
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.st()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.sU()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.su()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.rn()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.Ry()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.Rz()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.ra()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.rb()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
        aa = CreateTemplateInstance()
        cdod = CreateDefaultForm()
        key1 = App2.AttributeKeys.rg()
        ExecuteEmbeddedScript(key1, aa, cdod)
        If Not edsClass.TekHatKaynakDosyalari.ContainsKey(key1) Then edsClass.TekHatKaynakDosyalari.Add(key1, cdod)
    End Sub
    ''' <summary>
    ''' Each call returns a new instance, so every key is processed with its own object.
    ''' </summary>
    Private Function CreateTemplateInstance() As Object
        Return Activator.CreateInstance(Assembly.LoadFrom(Application.StartupPath & App2.AttributeKeys.sK()).GetType(App2.AttributeKeys.sk()))
    End Function
End Module
End Namespace
