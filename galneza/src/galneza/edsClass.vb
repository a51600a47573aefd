Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Tao.OpenGl
Imports App.Drawing
Imports AttributeKeys = App2.AttributeKeys

Namespace galneza
''' <summary>
''' Shared state and UI glue for the distribution-network tools. Shared fields carry selections,
''' forms and display-list numbers from one call to the next. The methods draw the planning overlay
''' with OpenGL, build single-line drawings from selected blocks, run the feeder load and
''' voltage-drop pass, and write block attribute texts chosen by drawing mode.
''' </summary>
Public Class edsClass
    ''' <summary>
    ''' Recreated on every TabPageAdd call. The page and toolstrips wired up there come from this
    ''' instance, so references taken before a second call point at the older form.
    ''' </summary>
    Public Shared tabedasformNew As tabedasform
    Public Shared islemyapma As Boolean
    Public Shared PowerFlowObj As Object
    Public Shared formYuk As FormTopluYuk
    Public Shared formjj As FormJ
    Public Shared FormSaltYeni As FormSalt
    Public Shared planlamaTipProje As String
    ''' <summary>
    ''' Holds the document that was active before EdsBoxTekHatYap or EdsAgTekHatYap issue their
    ''' document switch. Those methods read its Lt value for the new title and pass it as the
    ''' drawing source, so it must be set before the jD call that follows it.
    ''' </summary>
    Public Shared mevcut_Class1_ActiveDoc1 As Object
    Public Shared NumaraBaslangic As String
    ''' <summary>
    ''' This flag and the next are loaded in TabPageAdd from saved settings, defaulting to True when
    ''' nothing has been saved.
    ''' </summary>
    Public Shared Numaralandir_mevcut_direk As Boolean
    Public Shared Numaralandir_kilitli_direk As Boolean
    Public Shared BackGroundMevcut As ObjLib.Vector
    Public Shared MapOpacityMevcut As Double
    Public Shared MapOpacityYeni As Double
    Public Shared TesisPlanlamaGoster As Boolean
    Public Shared TesisYeniGoster As Boolean
    Public Shared TesisMontajGoster As Boolean
    Public Shared TesisDemontajGoster As Boolean
    Public Shared TesisDemontajMontajGoster As Boolean
    ''' <summary>
    ''' Planlama_cizgi_goster reads this together with SecilenTrafoAdi. An empty feeder name with a
    ''' non-empty transformer name sends drawing to the selected-path highlight; otherwise this name
    ''' is matched against the df attribute of feeder polylines.
    ''' </summary>
    Public Shared SecilenFiderAdi As String
    Public Shared SecilenTrafoAdi As String
    Public Shared SecilenFiderGoster As Boolean
    Public Shared secilenID As String
    Public Shared SecilenTrafoAdi_noConnect As String
    Public Shared HesaplanacakFiderBasiNode As ObjLib.PlanlamaNodes
    Public Shared VectorSeciliNesneler As Boolean
    Public Shared VectorOlcek As String
    ''' <summary>
    ''' Set in RealTimeCalculation from a late-bound main-form flag before poles are renumbered and
    ''' networks loaded. It is cleared again once the per-block network pass there has finished.
    ''' </summary>
    Public Shared direk_no_guncelle As Boolean
    Public Shared form_NumaralandırManuel As NumaralandırManuel
    Public Shared TekHatKaynakDosyalari As New Dictionary(Of String, TaslakForm1)
    Public Shared gecici_enerji As Boolean = False
    ''' <summary>
    ''' Fixed OpenGL display-list numbers. RealTimeCalculation deletes and recompiles each list when
    ''' its colouring flag is set, and RenklendirGerilim and RenklendirAkim replay them with
    ''' glCallList. Because both sides read these fields, changing a number here moves producer and
    ''' consumer together.
    ''' </summary>
    Public Shared GerilimRenklendirGLno As Integer = -444014
    Public Shared AkimRenklendirGLno As Integer = -444015
    Public Shared BackGroundYeni As Object = Nothing
    Public Shared LeaderEtiketiOk As String = ""
    ''' <summary>
    ''' Created once with the class. TabPageAdd sizes the three panels around their toolstrips and
    ''' adds them to the tab page after clearing its controls.
    ''' </summary>
    Public Shared PanelEdsSettings As New ObjLib.CustomPanel
    Public Shared PanelEdsDraw As New ObjLib.CustomPanel
    Public Shared PanelEdsMetraj As New ObjLib.CustomPanel
    ''' <summary>
    ''' Cleared by ResetNodeHatlar together with the planner's nodes and branches, Baraisaretleri
    ''' and YenibaraArasiHatCollection.
    ''' </summary>
    Public Shared TrafoBeslemeYollari As New Dictionary(Of String, List(Of Integer))
    Public Shared Baraisaretleri As New List(Of ObjLib.PlanlamaNodes)
    ''' <summary>
    ''' These two dictionaries are separate from the shared fields of the same names on PowerAnaliz.
    ''' These start empty, those start as Nothing, and filling one does not fill the other.
    ''' </summary>
    Public Shared TrafoYukProfili As New Dictionary(Of String, ObjLib.YukProfili)
    Public Shared AnalizorYukProfili As New Dictionary(Of String, ObjLib.YukProfili)
    Public Shared YenibaraArasiHatCollection As New List(Of List(Of ObjLib.PlanlamaNodes))
    Public Shared KesitDirencBilgileri As New Dictionary(Of String, KabloKesitBilgisi)
    ''' <summary>
    ''' Fixed list of attribute keys, built once when the class is first used. The entries keep the
    ''' order of the key calls.
    ''' </summary>
    Public Shared primerMalz As String() = {
        AttributeKeys.jE(), AttributeKeys.je(), AttributeKeys.jF(), AttributeKeys.jf(), AttributeKeys.jG(), AttributeKeys.jg(),
        AttributeKeys.jH(), AttributeKeys.jh(), AttributeKeys.jI(), AttributeKeys.ji(), AttributeKeys.jJ(), AttributeKeys.jj(),
        AttributeKeys.jK(), AttributeKeys.jk(), AttributeKeys.jL(), AttributeKeys.jl(), AttributeKeys.jM(), AttributeKeys.jm(),
        AttributeKeys.jN(), AttributeKeys.jn(), AttributeKeys.jO(), AttributeKeys.jo(), AttributeKeys.jP(), AttributeKeys.jp(),
        AttributeKeys.jQ(), AttributeKeys.jq(), AttributeKeys.jR(), AttributeKeys.jr(), AttributeKeys.jS(), AttributeKeys.js(),
        AttributeKeys.jT(), AttributeKeys.jt(), AttributeKeys.jU(), AttributeKeys.ju(), AttributeKeys.jV(), AttributeKeys.jv(),
        AttributeKeys.jW(), AttributeKeys.jw(), AttributeKeys.jX(), AttributeKeys.jx(), AttributeKeys.jY(), AttributeKeys.jy(),
        AttributeKeys.jZ(), AttributeKeys.jz(), AttributeKeys.KA(), AttributeKeys.Ka(), AttributeKeys.KB(), AttributeKeys.Kb(),
        AttributeKeys.KC(), AttributeKeys.Kc(), AttributeKeys.KD(), AttributeKeys.Kd(), AttributeKeys.KE(), AttributeKeys.Ke(),
        AttributeKeys.KF(), AttributeKeys.Kf(), AttributeKeys.KG(), AttributeKeys.Kg(), AttributeKeys.KH(), AttributeKeys.Kh(),
        AttributeKeys.KI(), AttributeKeys.Ki(), AttributeKeys.KJ(), AttributeKeys.Kj(), AttributeKeys.KK(), AttributeKeys.Kk(),
        AttributeKeys.KL(), AttributeKeys.Kl(), AttributeKeys.KM(), AttributeKeys.Km(), AttributeKeys.KN(), AttributeKeys.Kn(),
        AttributeKeys.KO(), AttributeKeys.Ko(), AttributeKeys.KP(), AttributeKeys.Kp(), AttributeKeys.KQ(), AttributeKeys.Kq(),
        AttributeKeys.KR(), AttributeKeys.Kr(), AttributeKeys.KS(), AttributeKeys.Ks(), AttributeKeys.KT(), AttributeKeys.Kt(),
        AttributeKeys.KU(), AttributeKeys.Ku(), AttributeKeys.KV(), AttributeKeys.Kv(), AttributeKeys.KW(), AttributeKeys.Kw(),
        AttributeKeys.KX(), AttributeKeys.Kx(), AttributeKeys.KY(), AttributeKeys.Ky(), AttributeKeys.KZ(), AttributeKeys.Kz(),
        AttributeKeys.kA(), AttributeKeys.ka(), AttributeKeys.kB(), AttributeKeys.kb(), AttributeKeys.kC(), AttributeKeys.kc(),
        AttributeKeys.kD(), AttributeKeys.kd(), AttributeKeys.kE(), AttributeKeys.ke(), AttributeKeys.kF(), AttributeKeys.kf(),
        AttributeKeys.kG(), AttributeKeys.kg(), AttributeKeys.kH(), AttributeKeys.kh(), AttributeKeys.kI(), AttributeKeys.ki(),
        AttributeKeys.kJ(), AttributeKeys.kj()}
    ''' <summary>
    ''' A second key list that repeats many of primerMalz's keys in another arrangement, with
    ''' further keys inserted. Edits to one list do not carry over to the other.
    ''' </summary>
    Public Shared primerMalz_______ As String() = {
        AttributeKeys.kK(), AttributeKeys.kk(), AttributeKeys.jf(), AttributeKeys.jG(), AttributeKeys.jg(), AttributeKeys.jH(),
        AttributeKeys.jh(), AttributeKeys.jI(), AttributeKeys.ji(), AttributeKeys.jJ(), AttributeKeys.jj(), AttributeKeys.jK(),
        AttributeKeys.kL(), AttributeKeys.kl(), AttributeKeys.kM(), AttributeKeys.km(), AttributeKeys.kN(), AttributeKeys.kn(),
        AttributeKeys.kO(), AttributeKeys.ko(), AttributeKeys.kP(), AttributeKeys.kp(), AttributeKeys.kQ(), AttributeKeys.kq(),
        AttributeKeys.jN(), AttributeKeys.jn(), AttributeKeys.jO(), AttributeKeys.jo(), AttributeKeys.jP(), AttributeKeys.jp(),
        AttributeKeys.jQ(), AttributeKeys.jq(), AttributeKeys.jR(), AttributeKeys.jr(), AttributeKeys.jS(), AttributeKeys.js(),
        AttributeKeys.jT(), AttributeKeys.jt(), AttributeKeys.jU(), AttributeKeys.ju(), AttributeKeys.jV(), AttributeKeys.jv(),
        AttributeKeys.jW(), AttributeKeys.jw(), AttributeKeys.jX(), AttributeKeys.jx(), AttributeKeys.jY(), AttributeKeys.jy(),
        AttributeKeys.jZ(), AttributeKeys.jz(), AttributeKeys.KA(), AttributeKeys.Ka(), AttributeKeys.KB(), AttributeKeys.Kb(),
        AttributeKeys.KC(), AttributeKeys.Kc(), AttributeKeys.KD(), AttributeKeys.Kd(), AttributeKeys.KE(), AttributeKeys.kR(),
        AttributeKeys.kr(), AttributeKeys.kS(), AttributeKeys.ks(), AttributeKeys.kT(), AttributeKeys.kt(), AttributeKeys.kU(),
        AttributeKeys.ku(), AttributeKeys.kV(), AttributeKeys.Ke(), AttributeKeys.KF(), AttributeKeys.Kf(), AttributeKeys.KG(),
        AttributeKeys.Kg(), AttributeKeys.KH(), AttributeKeys.Kh(), AttributeKeys.KI(), AttributeKeys.Ki(), AttributeKeys.KJ(),
        AttributeKeys.Kj(), AttributeKeys.KK(), AttributeKeys.Kk(), AttributeKeys.KL(), AttributeKeys.Kl(), AttributeKeys.KM(),
        AttributeKeys.Km(), AttributeKeys.KN(), AttributeKeys.Kn(), AttributeKeys.KO(), AttributeKeys.Ko(), AttributeKeys.KP(),
        AttributeKeys.Kp(), AttributeKeys.KQ(), AttributeKeys.Kq(), AttributeKeys.KR(), AttributeKeys.Kr(), AttributeKeys.KS(),
        AttributeKeys.Ks(), AttributeKeys.KT(), AttributeKeys.Kt(), AttributeKeys.KU(), AttributeKeys.kv(), AttributeKeys.Ku(),
        AttributeKeys.KV(), AttributeKeys.Kv(), AttributeKeys.KW(), AttributeKeys.Kw(), AttributeKeys.KX(), AttributeKeys.Kx(),
        AttributeKeys.KY(), AttributeKeys.Ky(), AttributeKeys.KZ(), AttributeKeys.Kz(), AttributeKeys.kA(), AttributeKeys.ka(),
        AttributeKeys.kB(), AttributeKeys.kb(), AttributeKeys.kC(), AttributeKeys.kc(), AttributeKeys.kW(), AttributeKeys.kw(),
        AttributeKeys.kX(), AttributeKeys.kx(), AttributeKeys.kY(), AttributeKeys.ky(), AttributeKeys.kZ(), AttributeKeys.kz(),
        AttributeKeys.LA(), AttributeKeys.La(), AttributeKeys.LB(), AttributeKeys.Lb(), AttributeKeys.LC(), AttributeKeys.Lc(),
        AttributeKeys.LD(), AttributeKeys.Ld(), AttributeKeys.LE(), AttributeKeys.Le(), AttributeKeys.LF(), AttributeKeys.Lf(),
        AttributeKeys.LG(), AttributeKeys.Lg(), AttributeKeys.LH(), AttributeKeys.Lh(), AttributeKeys.LI(), AttributeKeys.Li(),
        AttributeKeys.LJ(), AttributeKeys.Lj(), AttributeKeys.LK(), AttributeKeys.Lk(), AttributeKeys.LL(), AttributeKeys.Ll(),
        AttributeKeys.LM(), AttributeKeys.Lm(), AttributeKeys.LN(), AttributeKeys.Ln(), AttributeKeys.kD(), AttributeKeys.kd(),
        AttributeKeys.kE(), AttributeKeys.ke(), AttributeKeys.kF(), AttributeKeys.kf(), AttributeKeys.kG(), AttributeKeys.kg(),
        AttributeKeys.kH(), AttributeKeys.kh(), AttributeKeys.kI(), AttributeKeys.ki(), AttributeKeys.kJ(), AttributeKeys.kj()}

    ''' <summary>
    ''' Sets a pole's number to the given text. RealTimeCalculation calls the same ApplyPoleNumber
    ''' with an empty string during automatic renumbering.
    ''' </summary>
    Public Sub DirekNumaraManuel(direk1 As ObjLib.BlockInsert, no As String)
        CableCalculator.ApplyPoleNumber(direk1, no)
    End Sub

    ''' <summary>
    ''' Draws the planning overlay into the current OpenGL context in this order: node ID labels,
    ''' energized conductors from one layer, every planner branch, then one highlight pass (the
    ''' selected feeder, or the selected path when only a transformer is chosen). It issues
    ''' immediate-mode GL calls, so it must run inside a frame whose projection has already been set
    ''' up.
    ''' </summary>
    Public Sub Planlama_cizgi_goster()
        For Each node As ObjLib.PlanlamaNodes In NetworkPlanner.Nodes
            With ObjLib.ActiveDocumentHost.TextObj
                .textStr = CStr(node.ID)
                .BBoxupdate()
                ' Offset and font size are both divided by scaleFactor, so labels keep the same
                ' on-screen size at any zoom. At scaleFactor 2 the label sits 7.5 drawing units
                ' right of the node with a font size of 8.5.
                .Origin = New ObjLib.Vector(node.ScreenCoord.X + 15 / ObjLib.ActiveDocumentHost.scaleFactor, node.ScreenCoord.Y, 0)
                .FontSize = CSng(17 / ObjLib.ActiveDocumentHost.scaleFactor)
                .Angle.X = 0
                .Angle.Y = 0
                .Angle.Z = 0
                ' The colour is set just before drawalt, so every node label draws white whatever
                ' its layer.
                Gl.glColor3f(1, 1, 1)
                ObjLib.ActiveDocumentHost.TextObj.drawalt()
            End With
        Next
        ' Blending is turned on for the translucent colours used below (alpha 0.7 and less), and
        ' stipple is turned off so every strip draws solid.
        Gl.glEnable(Gl.GL_BLEND)
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
        ' The layer collection is reached through a chain of late-bound CallByName lookups. When
        ' the intermediate member is Nothing, nothing below is drawn, including the branches and
        ' the highlights.
        If CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get) IsNot Nothing Then
            For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
                If lay.Name.ToUpper = AttributeKeys.LO() Then
                    ' Each entity pointer is a GCHandle IntPtr. GCHandle.FromIntPtr throws on a
                    ' zero or freed handle, so the layer must hold only live handles.
                    For Each ptr As IntPtr In lay.CollectionEntities
                        Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                        Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                        If ent.Type = EntityType.PolyLine AndAlso ent.TypeAlt = EntityType.iletken Then
                            Dim poly As ObjLib.PolyLineObj = CType(ent, ObjLib.PolyLineObj)
                            ' Only conductor polylines that carry the Cp attribute are drawn, with
                            ' its value cast to EdsHatBagliBilgi, and only when that value is
                            ' marked energized.
                            If poly.Attributes.ContainsKey(AttributeKeys.Cp()) Then
                                Dim info As ObjLib.EdsHatBagliBilgi = CType(poly.Attributes(AttributeKeys.Cp()).DefaultValue, ObjLib.EdsHatBagliBilgi)
                                If info.Enerjili Then
                                    Gl.glLineWidth(1)
                                    ' Colour choice: a true colour wins; colour index 256 or 0
                                    ' takes the layer's colour; any other index uses the entity's
                                    ' own gl components.
                                    If ent._Color.UseTrueColor Then
                                        Gl.glColor3f(ent._Color.gl_r, ent._Color.gl_g, ent._Color.gl_b)
                                    ElseIf ent._Color.Index = 256 Or ent._Color.Index = 0 Then
                                        Gl.glColor3f(ent._Layer.color.gl_r, ent._Layer.color.gl_g, ent._Layer.color.gl_b)
                                    Else
                                        Gl.glColor3f(ent._Color.gl_r, ent._Color.gl_g, ent._Color.gl_b)
                                    End If
                                    ' A line strip joins the points in order without closing the
                                    ' shape, so an outline only closes if its last point repeats
                                    ' its first.
                                    Gl.glBegin(Gl.GL_LINE_STRIP)
                                    For i As Integer = 0 To poly.Points.Count - 1
                                        Gl.glVertex2f(CSng(poly.Points(i).Location.X), CSng(poly.Points(i).Location.Y))
                                    Next
                                    Gl.glEnd()
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' Every planner branch is drawn, energized or not. A branch ID is a GCHandle IntPtr to
            ' its polyline, and it is resolved before the Try, so a bad handle here is not caught
            ' by the per-branch handler.
            For Each branch As ObjLib.PlanlamaOgHat In NetworkPlanner.Branches
                Dim branchHandle As GCHandle = GCHandle.FromIntPtr(branch.ID)
                Dim line As ObjLib.PolyLineObj = CType(branchHandle.Target, ObjLib.PolyLineObj)
                Try
                    ' A cizilebilir value of 0 skips the branch entirely; such a branch gets
                    ' neither the normal colour nor the grey.
                    If line IsNot Nothing AndAlso line.cizilebilir <> 0 Then
                        If branch.Enerjili Then
                            Gl.glLineWidth(1)
                            Dim kesit As String = branch.Kesit
                            ' A branch whose Kesit equals the Lo key draws in translucent green
                            ' (alpha 0.7) instead of its entity colour.
                            If kesit = AttributeKeys.Lo() Then
                                Gl.glColor4f(0, 1, 0, 0.7F)
                            ElseIf line._Color.UseTrueColor Then
                                Gl.glColor3f(line._Color.gl_r, line._Color.gl_g, line._Color.gl_b)
                            ElseIf line._Color.Index = 256 Or line._Color.Index = 0 Then
                                Gl.glColor3f(line._Layer.color.gl_r, line._Layer.color.gl_g, line._Layer.color.gl_b)
                            Else
                                Gl.glColor3f(line._Color.gl_r, line._Color.gl_g, line._Color.gl_b)
                            End If
                        Else
                            ' De-energized branches draw in near-black grey (0.1, 0.1, 0.1)
                            ' whatever their own colour.
                            Gl.glColor3f(0.1F, 0.1F, 0.1F)
                        End If
                        Gl.glBegin(Gl.GL_LINE_STRIP)
                        For i As Integer = 0 To line.Points.Count - 1
                            Gl.glVertex2f(CSng(line.Points(i).Location.X), CSng(line.Points(i).Location.Y))
                        Next
                        Gl.glEnd()
                    End If
                Catch ex As Exception
                    ' An exception while drawing one branch shows a message box, and the loop then
                    ' moves to the next branch. This runs during drawing, so a persistent failure
                    ' shows one box per failing branch on every redraw.
                    MsgBox(ex.Message)
                End Try
            Next
            ' With no feeder name but a transformer name set, the path highlight replaces the
            ' feeder highlight and the method ends here.
            If SecilenFiderAdi = "" AndAlso SecilenTrafoAdi <> "" Then
                NetworkPlanner.HighlightSelectedPath()
                Return
            End If
            ' Finds the feeder handle: the first branch whose FIDER_ID resolves to a polyline
            ' whose df attribute equals SecilenFiderAdi. All branches sharing that handle make up
            ' the feeder drawn below.
            Dim fiderId As IntPtr = IntPtr.Zero
            For Each branch As ObjLib.PlanlamaOgHat In NetworkPlanner.Branches
                If branch.FIDER_ID <> IntPtr.Zero Then
                    Dim fiderHandle As GCHandle = GCHandle.FromIntPtr(branch.FIDER_ID)
                    Dim fiderObj As Object = fiderHandle.Target
                    If fiderObj IsNot Nothing Then
                        Try
                            ' The entity type is read late-bound through the LP member. A polyline
                            ' without the df attribute throws KeyNotFoundException, which the
                            ' Catch turns into a message box before the search continues.
                            If CallByName(fiderObj, AttributeKeys.LP(), CallType.Get) = ObjLib.EntityType.Polyline AndAlso CType(fiderObj, ObjLib.PolyLineObj).Attributes(AttributeKeys.df()).DefaultValue = SecilenFiderAdi Then
                                fiderId = branch.FIDER_ID
                                Exit For
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                End If
            Next
            ' A handle of IntPtr.Zero means no branch matched, and nothing is highlighted.
            If Not fiderId = IntPtr.Zero Then
                Gl.glEnable(Gl.GL_BLEND)
                ' The feeder is drawn a second time over the normal pass, 9 pixels wide in
                ' translucent red, so it shows above the branch colours drawn earlier.
                Gl.glLineWidth(9)
                Gl.glColor4f(1, 0, 0, 0.7F)
                For Each branch As ObjLib.PlanlamaOgHat In NetworkPlanner.Branches
                    If branch.FIDER_ID = fiderId Then
                        Try
                            Dim lineHandle As GCHandle = GCHandle.FromIntPtr(branch.ID)
                            Dim fiderLine As ObjLib.PolyLineObj = CType(lineHandle.Target, ObjLib.PolyLineObj)
                            If fiderLine IsNot Nothing Then
                                Gl.glBegin(Gl.GL_LINE_STRIP)
                                For i As Integer = 0 To fiderLine.Points.Count - 1
                                    Gl.glVertex2f(CSng(fiderLine.Points(i).Location.X), CSng(fiderLine.Points(i).Location.Y))
                                Next
                                Gl.glEnd()
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the EDS tab. A new tabedasform supplies the page and toolstrips. The three shared
    ''' panels are sized around their toolstrips and placed on the page, and four toolstrips are
    ''' widened and given backgrounds. The page is then handed to MainTab through late binding, and
    ''' the saved numbering options are loaded.
    ''' </summary>
    Public Shared Sub TabPageAdd(MainTab As Object)
        tabedasformNew = New tabedasform
        PanelEdsSettings.initialSize(tabedasformNew.ToolStripSetting, 0, 97, AttributeKeys.Lp(), AttributeKeys.LQ(), ImageResources.J())
        PanelEdsMetraj.initialSize(tabedasformNew.ToolStripEdsMetraj, 0, 97, AttributeKeys.Lq(), AttributeKeys.LR(), ImageResources.J())
        PanelEdsDraw.initialSize(tabedasformNew.ToolStripDraw, 0, 97, AttributeKeys.Lr(), AttributeKeys.DY(), ImageResources.J())
        Dim page As TabPage = tabedasformNew.EdsTabPage
        ' Clearing first keeps a repeated call from stacking duplicate controls; the shared panels
        ' are moved onto the new page.
        page.Controls.Clear()
        With page.Controls
            .Add(PanelEdsSettings)
            .Add(PanelEdsMetraj)
            .Add(PanelEdsDraw)
        End With
        tabedasformNew.ToolStripSetting.Renderer = ObjLib.ActiveDocumentHost.ColorClass
        ' Each width grows by 200 before its background is made, so the bitmap matches the widened
        ' strip. Swapping the two lines would leave a bitmap 200 pixels narrower than the strip.
        tabedasformNew.ToolStripSetting.Width = tabedasformNew.ToolStripSetting.Width + 200
        tabedasformNew.ToolStripSetting.BackgroundImage = GetToolStripImage(tabedasformNew.ToolStripSetting.Width, tabedasformNew.ToolStripSetting.Height)
        tabedasformNew.ToolStripEdsMetraj.Renderer = ObjLib.ActiveDocumentHost.ColorClass
        tabedasformNew.ToolStripEdsMetraj.Width = tabedasformNew.ToolStripEdsMetraj.Width + 200
        tabedasformNew.ToolStripEdsMetraj.BackgroundImage = GetToolStripImage(tabedasformNew.ToolStripEdsMetraj.Width, tabedasformNew.ToolStripEdsMetraj.Height)
        tabedasformNew.ToolStripDraw.Renderer = ObjLib.ActiveDocumentHost.ColorClass
        tabedasformNew.ToolStripDraw.Width = tabedasformNew.ToolStripDraw.Width + 200
        tabedasformNew.ToolStripDraw.BackgroundImage = GetToolStripImage(tabedasformNew.ToolStripDraw.Width, tabedasformNew.ToolStripDraw.Height)
        tabedasformNew.ToolStripCalc.Renderer = ObjLib.ActiveDocumentHost.ColorClass
        tabedasformNew.ToolStripCalc.Width = tabedasformNew.ToolStripCalc.Width + 200
        tabedasformNew.ToolStripCalc.BackgroundImage = GetToolStripImage(tabedasformNew.ToolStripCalc.Width, tabedasformNew.ToolStripCalc.Height)
        ' MainTab is untyped: its collection is read through the LS member, and the bb method is
        ' called on it with the page.
        CallByName(CallByName(MainTab, AttributeKeys.LS(), CallType.Get), AttributeKeys.bb(), CallType.Method, page)
        ObjLib.ActiveDocumentHost.panellerResize(page)
        PaletteLoader.Load()
        ' GetSetting returns the default CStr(True), the text "True", when nothing is saved, and
        ' CBool turns it back into True. A saved text that is not a Boolean makes CBool throw.
        Numaralandir_mevcut_direk = CBool(GetSetting(AttributeKeys.cF(), AttributeKeys.cf(), AttributeKeys.cG(), CStr(True)))
        Numaralandir_kilitli_direk = CBool(GetSetting(AttributeKeys.cF(), AttributeKeys.cf(), AttributeKeys.Dn(), CStr(True)))
        CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.CH(), CallType.Get), AttributeKeys.Ls(), CallType.Method)
    End Sub

    ''' <summary>
    ''' Returns a new w×h ARGB bitmap in one flat colour (240, 240, 240); the brush's start and end
    ''' colours are equal, so no gradient shows. Every call allocates a new bitmap that the caller
    ''' keeps. A width or height of 0 makes the Bitmap constructor throw.
    ''' </summary>
    Public Shared Function GetToolStripImage(w As Integer, h As Integer) As Image
        Dim bmp As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Dim rect As New Rectangle(0, 0, w, h)
        Using brush As New LinearGradientBrush(rect, Color.FromArgb(240, 240, 240), Color.FromArgb(240, 240, 240), LinearGradientMode.Vertical)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.FillRectangle(brush, rect)
            End Using
        End Using
        Return bmp
    End Function

    ''' <summary>
    ''' Linear search over the planner branches for the one whose ID equals the handle, returning
    ''' its P. With duplicate IDs the first match wins. An unknown handle returns 0, which looks the
    ''' same as a branch whose P is 0.
    ''' </summary>
    Public Function GetHatLoad(handle As IntPtr) As Double
        For Each branch As ObjLib.PlanlamaOgHat In NetworkPlanner.Branches
            If branch.ID = handle Then
                Return branch.P
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Empties the planner's nodes and branches and the three shared route and bar collections
    ''' together, so none is left describing another network. The collection objects themselves
    ''' stay, so anyone holding a reference sees them empty.
    ''' </summary>
    Public Shared Sub ResetNodeHatlar()
        NetworkPlanner.Nodes.Clear()
        NetworkPlanner.Branches.Clear()
        TrafoBeslemeYollari.Clear()
        Baraisaretleri.Clear()
        YenibaraArasiHatCollection.Clear()
    End Sub

    ''' <summary>
    ''' The form is filled from the chosen polyline by degerisle before ShowDialog, which blocks
    ''' until the user closes it. The form is not stored in formYuk.
    ''' </summary>
    Public Shared Sub showLoadForm(poly1 As ObjLib.PolyLineObj)
        Dim loadForm As New FormTopluYuk With {.secilenEnt = poly1, .StartPosition = FormStartPosition.CenterScreen}
        loadForm.degerisle()
        loadForm.ShowDialog()
    End Sub

    Public Shared Sub Showjjform()
        ' Each call replaces formjj with a fresh non-modal form owned by the main window.
        ' Degerisle writes into whatever formjj holds, so Showjjform must run first or Degerisle
        ' meets Nothing.
        formjj = New FormJ
        formjj.Show(ObjLib.ActiveDocumentHost.ActiveMainform1)
    End Sub

    Public Sub Degerisle(poly As ObjLib.PolyLineObj)
        formjj.j_prop_isle(poly)
    End Sub

    Public Shared Sub VectorDiyagramForm()
        ' Modal; the dialog is not kept anywhere once it closes.
        Dim vectorDialog As New VectorForm With {.StartPosition = FormStartPosition.CenterScreen}
        vectorDialog.ShowDialog()
    End Sub

    Public Sub VectorDiyagramGonder(Pt As ObjLib.Vector)
        AngleDimensionTools.ExportSelectedBlocks(Pt)
    End Sub

    ''' <summary>
    ''' Builds single-line drawings for selected box blocks. Hatch blocks are processed first, and
    ''' the matching selected inserts are gathered. The current document is saved and a document
    ''' switch is issued. One drawing per box is then laid out in a row, and the window list is
    ''' brought in line with the new document title.
    ''' </summary>
    Public Shared Sub EdsBoxTekHatYap(pt As ObjLib.Vector)
        CableCalculator.ProcessHatchBlocks()
        Dim boxes As New List(Of ObjLib.BlockInsert)
        Dim index As Integer
        ' Only layers whose upper-case name contains the BU key are scanned. Selected
        ' planlama_direk inserts whose block name also contains BU are kept, in layer and entity
        ' order.
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
            If lay.Name.ToUpper.Contains(AttributeKeys.BU()) Then
                For Each ptr As IntPtr In lay.CollectionEntities
                    Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                    Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                    If ent.Type = EntityType.Insert AndAlso ent.TypeAlt = EntityType.planlama_direk AndAlso ent.Selected Then
                        Dim box As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                        If box.blok1.Name.Contains(AttributeKeys.BU()) Then
                            boxes.Add(box)
                        End If
                    End If
                Next
            End If
        Next
        ' The reference must be saved before the jD call below, because the title and the drawing
        ' source are read from it afterwards.
        mevcut_Class1_ActiveDoc1 = ObjLib.ActiveDocumentHost.ActiveDoc1
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.jD(), CallType.Method, AttributeKeys.LT())
        ' The active document's Lt is set to the saved document's Lt with the LU key appended, and
        ' df is then set to 0.
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Let, CallByName(mevcut_Class1_ActiveDoc1, AttributeKeys.Lt(), CallType.Get) & AttributeKeys.LU())
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.df(), CallType.Let, 0)
        index = 0
        For Each box As ObjLib.BlockInsert In boxes
            ' Boxes are spaced 3000 units apart along X from the picked point, all at pt.Y; the
            ' third box (index 2) starts at pt.X + 6000.
            BlockAttributeUpdater.CreateCircuitDrawing(New ObjLib.Vector(pt.X + index * 3000, pt.Y, 0), box, mevcut_Class1_ActiveDoc1)
            index = index + 1
        Next
        ' With no selected box a message appears, but the document switch above has already
        ' happened and the window updates below still run.
        If boxes.Count = 0 Then
            MsgBox(AttributeKeys.Lu())
        End If
        boxes = Nothing
        ' Looks for the open form whose caption equals the active document's Lt. The first match
        ' is activated, and the late-bound LW item of the Lv member is set to the entry at index
        ' LX − 2. Its Lt and Lx are then set to the document title, and two document methods run
        ' before the loop exits.
        For Each frm As Form In CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.LV(), CallType.Get)
            If frm.Text = CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Get) Then
                frm.Activate()
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LW(), CallType.Set,
                           CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LS(), CallType.Get,
                                      CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.Lw(), CallType.Get), AttributeKeys.LX(), CallType.Get) - 2))
                CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LW(), CallType.Get), AttributeKeys.Lt(), CallType.Let, CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Get))
                CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LW(), CallType.Get), AttributeKeys.Lx(), CallType.Let, CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Get))
                CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.LY(), CallType.Method)
                CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.jD(), CallType.Method, AttributeKeys.Ly())
                Exit For
            End If
        Next
        ' These three document calls run whether or not a matching form was found.
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.LZ(), CallType.Method, False)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lz(), CallType.Method)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.BY(), CallType.Method)
    End Sub

    ''' <summary>
    ''' Same flow as EdsBoxTekHatYap, for selected planlama_direk inserts on the Br or BS layers
    ''' whose block name contains Ci or lA. Each one is laid out with CreateTransformerDrawing.
    ''' </summary>
    Public Shared Sub EdsAgTekHatYap(pt As ObjLib.Vector)
        Dim trafos As New List(Of ObjLib.BlockInsert)
        Dim index As Integer
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
            If lay.Name.ToUpper = AttributeKeys.Br() Or lay.Name.ToUpper = AttributeKeys.BS() Then
                For Each ptr As IntPtr In lay.CollectionEntities
                    Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                    Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                    If ent.Type = EntityType.Insert AndAlso ent.TypeAlt = EntityType.planlama_direk AndAlso ent.Selected Then
                        Dim trafo As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                        ' Or evaluates both Contains calls, but a block matching both keys is
                        ' still added only once.
                        If trafo.blok1.Name.Contains(AttributeKeys.Ci()) Or trafo.blok1.Name.Contains(AttributeKeys.lA()) Then
                            trafos.Add(trafo)
                        End If
                    End If
                Next
            End If
        Next
        mevcut_Class1_ActiveDoc1 = ObjLib.ActiveDocumentHost.ActiveDoc1
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.jD(), CallType.Method, AttributeKeys.LT())
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Let, CallByName(mevcut_Class1_ActiveDoc1, AttributeKeys.Lt(), CallType.Get) & AttributeKeys.la())
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.df(), CallType.Let, 0)
        index = 0
        ' The step depends on each block's own key, multiplied by its position in the list. Index
        ' 1 with Ci lands at pt.X + 25, index 1 with lA at pt.X + 35, and index 2 with lA at pt.X
        ' + 70.
        For Each trafo As ObjLib.BlockInsert In trafos
            If trafo.blok1.Name.Contains(AttributeKeys.Ci()) Then
                BlockAttributeUpdater.CreateTransformerDrawing(New ObjLib.Vector(pt.X + index * 25, pt.Y, 0), trafo)
            Else
                BlockAttributeUpdater.CreateTransformerDrawing(New ObjLib.Vector(pt.X + index * 35, pt.Y, 0), trafo)
            End If
            index = index + 1
        Next
        If trafos.Count = 0 Then
            MsgBox(AttributeKeys.lB())
        End If
        trafos = Nothing
        For Each frm As Form In CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.LV(), CallType.Get)
            If frm.Text = CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Get) Then
                frm.Activate()
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LW(), CallType.Set,
                           CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LS(), CallType.Get,
                                      CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.Lw(), CallType.Get), AttributeKeys.LX(), CallType.Get) - 2))
                CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LW(), CallType.Get), AttributeKeys.Lt(), CallType.Let, CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Get))
                CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.Lv(), CallType.Get), AttributeKeys.LW(), CallType.Get), AttributeKeys.Lx(), CallType.Let, CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lt(), CallType.Get))
                CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.LY(), CallType.Method)
                CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.jD(), CallType.Method, AttributeKeys.Ly())
                Exit For
            End If
        Next
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.LZ(), CallType.Method, False)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.Lz(), CallType.Method)
        CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.BY(), CallType.Method)
    End Sub

    ''' <summary>
    ''' Older form of EdsAgTekHatYap. It keeps only Ci blocks, spaces them 170 units apart, and
    ''' draws into the current document without saving it or switching documents.
    ''' </summary>
    Public Sub EdsAgTekHatYap_eski(pt As ObjLib.Vector)
        Dim trafos As New List(Of ObjLib.BlockInsert)
        Dim index As Integer
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
            If lay.Name.ToUpper = AttributeKeys.Br() Or lay.Name.ToUpper = AttributeKeys.BS() Then
                For Each ptr As IntPtr In lay.CollectionEntities
                    Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                    Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                    If ent.Type = EntityType.Insert AndAlso ent.TypeAlt = EntityType.planlama_direk AndAlso ent.Selected Then
                        Dim trafo As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                        If trafo.blok1.Name.Contains(AttributeKeys.Ci()) Then
                            trafos.Add(trafo)
                        End If
                    End If
                Next
            End If
        Next
        index = 0
        For Each trafo As ObjLib.BlockInsert In trafos
            BlockAttributeUpdater.CreateTransformerDrawing(New ObjLib.Vector(pt.X + index * 170, pt.Y, 0), trafo)
            index = index + 1
        Next
        If trafos.Count = 0 Then
            MsgBox(AttributeKeys.lB())
        End If
        trafos = Nothing
    End Sub

    ''' <summary>
    ''' Same selection scan, limited to lA blocks. Each one goes to DrawTableAt at 170-unit steps in
    ''' the current document, with no document switch.
    ''' </summary>
    Public Sub EdsOGTekHatYap(pt As ObjLib.Vector)
        Dim trafos As New List(Of ObjLib.BlockInsert)
        Dim index As Integer
        For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
            If lay.Name.ToUpper = AttributeKeys.Br() Or lay.Name.ToUpper = AttributeKeys.BS() Then
                For Each ptr As IntPtr In lay.CollectionEntities
                    Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                    Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                    If ent.Type = EntityType.Insert AndAlso ent.TypeAlt = EntityType.planlama_direk AndAlso ent.Selected Then
                        Dim trafo As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                        If trafo.blok1.Name.Contains(AttributeKeys.lA()) Then
                            trafos.Add(trafo)
                        End If
                    End If
                Next
            End If
        Next
        index = 0
        For Each trafo As ObjLib.BlockInsert In trafos
            BlockAttributeUpdater.DrawTableAt(New ObjLib.Vector(pt.X + index * 170, pt.Y, 0), trafo)
            index = index + 1
        Next
        If trafos.Count = 0 Then
            MsgBox(AttributeKeys.lB())
        End If
        trafos = Nothing
    End Sub

    ''' <summary>
    ''' Replays the voltage-colouring display list only while the Gerilim flag is set. The list
    ''' holds whatever the last RealTimeCalculation with that flag recorded. Calling a list number
    ''' that was never defined does nothing in OpenGL, so nothing appears before the first
    ''' calculation.
    ''' </summary>
    Public Shared Sub RenklendirGerilim()
        If ObjLib.ActiveDocumentHost.eds_renk_enum.HasFlag(ObjLib.eds_renk.Gerilim) Then
            Gl.glCallList(GerilimRenklendirGLno)
        End If
    End Sub

    ''' <summary>
    ''' Replays the current-colouring list only while the Akim flag is set; its contents also come
    ''' from RealTimeCalculation.
    ''' </summary>
    Public Shared Sub RenklendirAkim()
        If ObjLib.ActiveDocumentHost.eds_renk_enum.HasFlag(ObjLib.eds_renk.Akim) Then
            Gl.glCallList(AkimRenklendirGLno)
        End If
    End Sub

    ''' <summary>
    ''' Only Insert entities cause work, by moving the lines connected to the block. The PolyLine
    ''' case is empty, and other entity types fall through doing nothing.
    ''' </summary>
    Public Shared Sub Renklendir(Ent As ObjLib.Entity)
        Select Case Ent.Type
            Case EntityType.PolyLine
            Case EntityType.Insert
                BlockAttributeUpdater.MoveConnectedLines(Ent)
        End Select
    End Sub

    ''' <summary>
    ''' Recomputes loads, currents and voltage drops for the network fed by the selected transformer
    ''' block. Steps: read its layer entries and load factor, renumber poles, load the network,
    ''' build the main block's drop table, load every other block's network, find leaf chains, zero
    ''' and then accumulate line values, write block totals, compile the colouring lists, and
    ''' regenerate entities. A Nothing block, or one whose BR number is 0 or missing, does nothing.
    ''' </summary>
    Public Shared Sub RealTimeCalculation(secilen_trafo As ObjLib.BlockInsert)
        If secilen_trafo IsNot Nothing Then
            ' GR is forced to 10000 only while it reads 0, and it is set back to 0 at the end only
            ' if it still reads 10000, so a non-zero value set elsewhere survives. The early
            ' Returns below skip that restore and leave 10000 in place.
            If CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.GR(), CallType.Get) = 0 Then
                CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.GR(), CallType.Let, 10000)
            End If
            Dim trafoId As Integer = 0
            trafoId = secilen_trafo.ID
            Dim trafoNo As Integer = 0
            If secilen_trafo.Attributes.ContainsKey(AttributeKeys.BR()) Then
                ' CInt on the attribute text throws for non-numeric text. The owner number below
                ' goes through Val instead, which yields 0 for such text.
                trafoNo = CInt(secilen_trafo.Attributes(AttributeKeys.BR()).DefaultValue)
            End If
            Dim ownerNo As Integer = 0
            If secilen_trafo.Attributes.ContainsKey(AttributeKeys.Bw()) Then
                ownerNo = CInt(Val(secilen_trafo.Attributes(AttributeKeys.Bw()).DefaultValue))
            End If
            If trafoNo <> 0 Then
                Dim sourceNo As Integer = 0
                direk_no_guncelle = False
                ' The flag is read late-bound from the main form. direk_no_guncelle mirrors it
                ' until it is cleared after the per-block network pass.
                If CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveMainform1, AttributeKeys.CH(), CallType.Get), AttributeKeys.lb(), CallType.Get) = True Then
                    direk_no_guncelle = True
                End If
                Dim loadFactor As Double = 1
                ' First layer pass. On the Br or BS layers, the planlama_direk insert with the
                ' transformer's ID goes into SpareBlocks, and its BR number becomes sourceNo. On
                ' the Bs or BT layers, any planlama_direk entity with that ID is collected too.
                ' Exit For leaves only the entity loop, so every layer is still visited and one ID
                ' can be collected more than once.
                CableCalculator.SpareBlocks.Clear()
                For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
                    If lay.Name.ToUpper = AttributeKeys.Br() Or lay.Name.ToUpper = AttributeKeys.BS() Then
                        For Each ptr As IntPtr In lay.CollectionEntities
                            Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                            Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                            If ent.Type = EntityType.Insert AndAlso ent.TypeAlt = EntityType.planlama_direk AndAlso ent.ID = trafoId Then
                                Dim trafo As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                                CableCalculator.SpareBlocks.Add(trafo)
                                ' CInt throws for a non-numeric BR. When several layers match, the
                                ' last match sets sourceNo.
                                sourceNo = CInt(trafo.Attributes(AttributeKeys.BR()).DefaultValue)
                                If trafo.Attributes.ContainsKey(AttributeKeys.Cf()) Then
                                    Dim loadText As String = CStr(trafo.Attributes(AttributeKeys.Cf()).DefaultValue)
                                    ' The Ie or aJ key values, or an empty value, are all replaced
                                    ' by the DN key's value before parsing.
                                    If loadText = AttributeKeys.Ie() Or loadText = AttributeKeys.aJ() Or loadText = "" Then
                                        loadText = AttributeKeys.DN()
                                    End If
                                    If loadText = "" Then
                                        loadText = AttributeKeys.aJ()
                                    End If
                                    ' The value is a percentage: "80" gives Val 80 and a load
                                    ' factor of 0.8. Zero, negative or non-numeric text shows a
                                    ' message and leaves the factor at 1.
                                    If Val(loadText) > 0 Then
                                        loadFactor = Val(loadText)
                                        loadFactor = loadFactor / 100
                                        If loadFactor < 0 Then
                                            loadFactor = 1
                                            MsgBox(AttributeKeys.CG())
                                        End If
                                    Else
                                        MsgBox(AttributeKeys.Cg())
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                    If lay.Name.ToUpper = AttributeKeys.Bs() Or lay.Name.ToUpper = AttributeKeys.BT() Then
                        For Each ptr As IntPtr In lay.CollectionEntities
                            Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                            Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                            If ent.ID = trafoId AndAlso ent.TypeAlt = EntityType.planlama_direk Then
                                Dim trafo As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                                CableCalculator.SpareBlocks.Add(trafo)
                                sourceNo = CInt(trafo.Attributes(AttributeKeys.BR()).DefaultValue)
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Second pass renumbers poles with an empty number. It covers layers whose
                ' upper-case name contains any of the five keys but not BW. An insert with
                ' attributes is renumbered when it has no Bw owner, or when its owner is 0 or
                ' equals sourceNo. With sourceNo 12, poles owned by 12 or 0 are renumbered and a
                ' pole owned by 7 is left alone.
                For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
                    If (lay.Name.ToUpper.Contains(AttributeKeys.Bt()) Or lay.Name.ToUpper.Contains(AttributeKeys.BU()) Or lay.Name.ToUpper.Contains(AttributeKeys.Bu()) Or lay.Name.ToUpper.Contains(AttributeKeys.BV()) Or lay.Name.ToUpper.Contains(AttributeKeys.Bv())) AndAlso Not lay.Name.ToUpper.Contains(AttributeKeys.BW()) Then
                        For Each ptr As IntPtr In lay.CollectionEntities
                            Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                            Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                            If ent.Type = EntityType.Insert Then
                                Dim pole As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                                If pole.Attributes IsNot Nothing Then
                                    If pole.Attributes.ContainsKey(AttributeKeys.Bw()) Then
                                        Dim poleOwnerNo As Integer = CInt(Val(pole.Attributes(AttributeKeys.Bw()).DefaultValue))
                                        If sourceNo = poleOwnerNo Or poleOwnerNo = 0 Then
                                            CableCalculator.ApplyPoleNumber(pole, "")
                                        End If
                                    Else
                                        CableCalculator.ApplyPoleNumber(pole, "")
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                ' The three calculator lists are cleared before LoadNetwork refills them;
                ' otherwise lines and blocks from an earlier run would mix in.
                CableCalculator.Blocks.Clear()
                CableCalculator.PrimaryLines.Clear()
                CableCalculator.SecondaryLines.Clear()
                ' Only a transformer block without an owner number has its values reset and its
                ' network loaded and regenerated here. Owned blocks are handled in the per-block
                ' loop further down.
                If ownerNo = 0 Then
                    BlockAttributeUpdater.ResetBlockValues(trafoNo)
                    CableCalculator.LoadNetwork(trafoNo)
                    For Each line As ObjLib.PolyLineObj In CableCalculator.PrimaryLines
                        line.regen()
                    Next
                    For Each blk As ObjLib.BlockInsert In CableCalculator.Blocks
                        blk.regen()
                    Next
                End If
                NetworkPlanner.CollectAllDistributionBlocks(AttributeKeys.lC())
                Dim otherBlocks As New List(Of ObjLib.BlockInsert)
                Dim mainBlock As ObjLib.BlockInsert = Nothing
                Dim found As Integer
                ' SpareBlocks is split in two. Any block whose name contains bF becomes the main
                ' block (the last such block wins), and its ID replaces trafoId. All other blocks
                ' go to otherBlocks.
                For Each blk As ObjLib.BlockInsert In CableCalculator.SpareBlocks
                    If blk.blok1.Name.Contains(AttributeKeys.bF()) Then
                        trafoId = blk.ID
                        mainBlock = blk
                    Else
                        otherBlocks.Add(blk)
                    End If
                Next
                found = 0
                ' Without a main block a message is shown and the drop-table work is skipped. The
                ' calculation still continues, with loadFactor at the value read from the
                ' attribute.
                If mainBlock IsNot Nothing Then
                    If mainBlock.Attributes.ContainsKey(AttributeKeys.BR()) Then
                        BlockAttributeUpdater.ResetConnectionData(CInt(mainBlock.Attributes(AttributeKeys.BR()).DefaultValue))
                    End If
                    BlockAttributeUpdater.ResetBlockValues(0)
                    ' With a main block, the load factor read earlier is reset to 1, so the later
                    ' line-load scaling multiplies by 1000 × 1.
                    loadFactor = 1
                    CableCalculator.Grids.Clear()
                    CableCalculator.Notes.Clear()
                    For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
                        For Each ptr As IntPtr In lay.CollectionEntities
                            Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                            Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                            ' This search runs over every layer, not only the layers scanned
                            ' above, and stops at the first insert with the main ID that has BR.
                            If ent.Type = EntityType.Insert AndAlso ent.ID = trafoId Then
                                Dim trafo As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                                If trafo.Attributes.ContainsKey(AttributeKeys.BR()) Then
                                    ' CInt(True) is -1 in Visual Basic, so a match sets found to
                                    ' -1; only the fact that it is non-zero is used.
                                    found = CInt(trafo.Attributes.ContainsKey(AttributeKeys.BR()))
                                    Exit For
                                End If
                            End If
                        Next
                        If found <> 0 Then
                            Exit For
                        End If
                    Next
                    ' A main-block ID that no longer resolves to an insert with BR ends the whole
                    ' calculation with a message.
                    If found = 0 Then
                        MsgBox(CStr(trafoId) & AttributeKeys.CF())
                        Return
                    End If
                    ' Before the drop table is built, SpareBlocks is refilled with only the main
                    ' block's planlama_direk inserts, taken from the layers whose upper-case name
                    ' contains the an key.
                    CableCalculator.SpareBlocks.Clear()
                    For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.aN(), CallType.Get)
                        If lay.Name.ToUpper.Contains(AttributeKeys.an()) Then
                            For Each ptr As IntPtr In lay.CollectionEntities
                                Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                                Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                                If ent.Type = EntityType.Insert AndAlso ent.ID = trafoId AndAlso ent.TypeAlt = EntityType.planlama_direk Then
                                    Dim trafo As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                                    CableCalculator.SpareBlocks.Add(trafo)
                                End If
                            Next
                        End If
                    Next
                    CableCalculator.RefreshActiveDoc()
                    CableCalculator.BuildDropTable(trafoId)
                    For Each other As ObjLib.BlockInsert In otherBlocks
                        other.regen()
                        ' Label refresh runs only for blocks that have BR and more than five
                        ' attributes. The BR value is the uniqid matched against text labels and
                        ' label blocks.
                        If other.Attributes IsNot Nothing AndAlso (other.Attributes.ContainsKey(AttributeKeys.BR()) And other.Attributes.Count > 5) Then
                            Dim uniqId As Long = CLng(other.Attributes(AttributeKeys.BR()).DefaultValue)
                            ' This lookup reads the layers through the ci member rather than aN.
                            ' Only visible, unfrozen, unlocked layers named like the block's own
                            ' layer are searched.
                            For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.ci(), CallType.Get)
                                If lay.IsVisible And Not lay.isFrozen And Not lay.IsLocked AndAlso lay.Name = other._Layer.Name Then
                                    For Each ptr As IntPtr In lay.CollectionEntities
                                        Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                                        Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                                        Select Case ent.Type
                                            Case EntityType.Text
                                                If ent.TypeAlt = EntityType.planlama_text_etiket Then
                                                    Dim txt As ObjLib.TextObj = CType(ent, ObjLib.TextObj)
                                                    If txt.Uniqid = uniqId Then
                                                        txt.regen()
                                                    End If
                                                End If
                                            Case EntityType.Insert
                                                If ent.TypeAlt = EntityType.planlama_text_etiket Then
                                                    Dim labelBlock As ObjLib.BlockInsert = CType(ent, ObjLib.BlockInsert)
                                                    ' CInt on a label block's BR text throws for
                                                    ' non-numeric text; the result is compared with the
                                                    ' Long uniqid.
                                                    If labelBlock.Attributes.ContainsKey(AttributeKeys.BR()) AndAlso CInt(labelBlock.Attributes(AttributeKeys.BR()).DefaultValue) = uniqId Then
                                                        labelBlock.regen()
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                            Next
                        End If
                    Next
                Else
                    MsgBox(AttributeKeys.lc())
                End If
                ' SpareBlocks now refers to the otherBlocks list itself, not to a copy.
                CableCalculator.SpareBlocks = otherBlocks
                ' Each other block has its network loaded when it has an owner number, or its
                ' values reset when it has none. The calculator lists are cleared on every pass,
                ' so afterwards they hold only what the last pass left, and the current colouring
                ' below iterates that.
                For Each other As ObjLib.BlockInsert In otherBlocks
                    trafoNo = 0
                    If other.Attributes.ContainsKey(AttributeKeys.BR()) Then
                        trafoNo = CInt(other.Attributes(AttributeKeys.BR()).DefaultValue)
                    End If
                    ownerNo = 0
                    If other.Attributes.ContainsKey(AttributeKeys.Bw()) Then
                        ownerNo = CInt(Val(other.Attributes(AttributeKeys.Bw()).DefaultValue))
                    End If
                    CableCalculator.Blocks.Clear()
                    CableCalculator.PrimaryLines.Clear()
                    CableCalculator.SecondaryLines.Clear()
                    If ownerNo <> 0 Then
                        Try
                            ' Exceptions from loading or linking are discarded, and that block
                            ' simply contributes nothing.
                            CableCalculator.LoadNetwork(trafoNo)
                            CableCalculator.LinkPolyLinesToBlocks()
                        Catch ex As Exception
                        End Try
                    Else
                        BlockAttributeUpdater.ResetBlockValues(trafoNo)
                    End If
                Next
                direk_no_guncelle = False
                ' A chain record is a pipe-separated list whose first field is the head. A head
                ' that appears in no other record is a leaf. With records "5|3|1" and "3|1", 5 is
                ' a leaf, but 3 is not, because "5|3|1" contains it. Identical duplicate records
                ' compare equal, so they are never checked against each other.
                Dim leafIds As New List(Of String)
                For Each chain As String In CableCalculator.ChainRecords
                    Dim head As String = chain.Split("|"c)(0)
                    Dim referenced As Boolean = False
                    For Each otherChain As String In CableCalculator.ChainRecords
                        If chain <> otherChain Then
                            Dim parts As String() = otherChain.Split("|"c)
                            For Each part As String In parts
                                If part = head Then
                                    referenced = True
                                    Exit For
                                End If
                            Next
                        End If
                        If referenced Then
                            Exit For
                        End If
                    Next
                    If Not referenced Then
                        leafIds.Add(head)
                    End If
                Next
                ' First leaf pass. In a connection record, field 0 is the block ID and field 2 is
                ' the number compared with the leaf. Every line in the primary label of each such
                ' block has its TopluYuk, Gerilim and Akim zeroed, so the accumulation below
                ' starts from zero.
                For Each leaf As String In leafIds
                    Dim leafNo As Integer = CInt(leaf)
                    For Each conn As String In CableCalculator.ConnectionRecords
                        Dim blockId As Integer = CInt(conn.Split("|"c)(0))
                        If CInt(conn.Split("|"c)(2)) = leafNo Then
                            Dim blk As ObjLib.BlockInsert = CableCalculator.FindBlockInsert(blockId)
                            If blk IsNot Nothing Then
                                Dim label As String = CableCalculator.ReadPrimaryLabel(blk)
                                ' Labels not containing the bC key are skipped. Otherwise the
                                ' label is split on "|", and every field must be an integer line
                                ' ID, since CInt throws on anything else.
                                If label.Contains(AttributeKeys.bC()) Then
                                    Dim lineIds As String() = label.Split("|"c)
                                    For Each lineId As String In lineIds
                                        Dim line As ObjLib.PolyLineObj = CableCalculator.FindPolyLine(CInt(lineId))
                                        If line IsNot Nothing AndAlso line.Attributes.ContainsKey(AttributeKeys.Cp()) Then
                                            Dim attr As ObjLib.AttributeStructureShort = line.Attributes(AttributeKeys.Cp())
                                            Dim info As ObjLib.EdsHatBagliBilgi = CType(attr.DefaultValue, ObjLib.EdsHatBagliBilgi)
                                            info.TopluYuk.X = 0
                                            info.TopluYuk.Y = 0
                                            info.TopluYuk.Z = 0
                                            info.Gerilim = 0
                                            info.Akim = 0
                                            ' The info value is stored back in the attribute, and
                                            ' the attribute back in the dictionary, so the change
                                            ' lands whether these types are structures or classes.
                                            attr.DefaultValue = info
                                            line.Attributes(AttributeKeys.Cp()) = attr
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                Next
                ' phaseCount carries over from block to block: it starts at 1, and a block without
                ' Cr keeps the previous block's value.
                Dim phaseCount As Integer = 1
                Dim visitedLines As New List(Of Integer)
                For Each leaf As String In leafIds
                    Dim leafNo As Integer = CInt(leaf)
                    For Each conn As String In CableCalculator.ConnectionRecords
                        Dim blockId As Integer = CInt(conn.Split("|"c)(0))
                        If CInt(conn.Split("|"c)(2)) = leafNo Then
                            Dim blk As ObjLib.BlockInsert = CableCalculator.FindBlockInsert(blockId)
                            If blk IsNot Nothing Then
                                If blk.Attributes.ContainsKey(AttributeKeys.Cr()) Then
                                    phaseCount = CInt(blk.Attributes(AttributeKeys.Cr()).DefaultValue)
                                End If
                                Dim label As String = CableCalculator.ReadPrimaryLabel(blk)
                                If label.Contains(AttributeKeys.bC()) Then
                                    Dim lineIds As String() = label.Split("|"c)
                                    For i As Integer = 0 To lineIds.Count - 1
                                        Dim line As ObjLib.PolyLineObj = CableCalculator.FindPolyLine(CInt(lineIds(i)))
                                        ' visitedLines keeps a line from being used as the source
                                        ' twice across leaves. A line can still receive additions
                                        ' as a later entry in several labels.
                                        If line IsNot Nothing AndAlso line.Attributes.ContainsKey(AttributeKeys.Cp()) AndAlso Not visitedLines.Contains(CInt(lineIds(i))) Then
                                            visitedLines.Add(CInt(lineIds(i)))
                                            Dim loads As CableCalculator.Bounds = CableCalculator.SumLoadsAtPoint(line.Points(line.Points.Count - 1).Location)
                                            ' The four summed loads are scaled by 1000 ×
                                            ' loadFactor, so a MinX of 2.5 at factor 1 becomes
                                            ' 2500.
                                            loads.MinX = loads.MinX * (1000 * loadFactor)
                                            loads.MinY = loads.MinY * (1000 * loadFactor)
                                            loads.MaxX = loads.MaxX * (1000 * loadFactor)
                                            loads.MaxY = loads.MaxY * (1000 * loadFactor)
                                            Dim info As ObjLib.EdsHatBagliBilgi = CType(line.Attributes(AttributeKeys.Cp()).DefaultValue, ObjLib.EdsHatBagliBilgi)
                                            Dim lineLoad As Double = 0
                                            ' A line's own distributed load is jfaktoru_toplam ×
                                            ' length × loadFactor; 0.02 over 150 units at factor 1
                                            ' gives 3. A zero jfaktoru_toplam adds nothing.
                                            If info.jfaktoru_toplam <> 0 Then
                                                lineLoad = info.jfaktoru_toplam * line.Lenght * loadFactor
                                            End If
                                            For j As Integer = i To lineIds.Count - 1
                                                Dim downLine As ObjLib.PolyLineObj = CableCalculator.FindPolyLine(CInt(lineIds(j)))
                                                If downLine IsNot Nothing Then
                                                    Dim downAttr As ObjLib.AttributeStructureShort = downLine.Attributes(AttributeKeys.Cp())
                                                    Dim downInfo As ObjLib.EdsHatBagliBilgi = CType(downAttr.DefaultValue, ObjLib.EdsHatBagliBilgi)
                                                    ' MinX, MaxY, MaxX and the line's own load all add
                                                    ' to TopluYuk.X, while MinY goes to TopluYuk.Y
                                                    ' alone. The same four-term sum is used as loadSum
                                                    ' below.
                                                    downInfo.TopluYuk.X = downInfo.TopluYuk.X + (loads.MinX + loads.MaxY + loads.MaxX + lineLoad)
                                                    downInfo.TopluYuk.Y = downInfo.TopluYuk.Y + loads.MinY
                                                    ' Each text is the first element of the result of
                                                    ' the late-bound hC member, called on the attribute
                                                    ' value with the bC key.
                                                    Dim sizeText As String = CStr(CallByName(downLine.Attributes(AttributeKeys.CQ()).DefaultValue, AttributeKeys.hC(), CallType.Get, AttributeKeys.bC())(0))
                                                    Dim typeText As String = CStr(CallByName(downLine.Attributes(AttributeKeys.Cq()).DefaultValue, AttributeKeys.hC(), CallType.Get, AttributeKeys.bC())(0))
                                                    Dim cableText As String = CStr(CallByName(downLine.Attributes(AttributeKeys.CR()).DefaultValue, AttributeKeys.hC(), CallType.Get, AttributeKeys.bC())(0))
                                                    ' A downstream line without CT stops the whole
                                                    ' calculation. The message carries the ID of source
                                                    ' line i, not of the downstream line.
                                                    If Not downLine.Attributes.ContainsKey(AttributeKeys.CT()) Then
                                                        MsgBox(CStr(line.ID) & AttributeKeys.lD())
                                                        Return
                                                    End If
                                                    Dim cableType As ObjLib.kablotipleri = CType(downLine.Attributes(AttributeKeys.CT()).DefaultValue, ObjLib.kablotipleri)
                                                    Dim loadSum As Double = loads.MinX + loads.MaxY + loads.MaxX + lineLoad
                                                    Dim lineLength As Double = downLine.Lenght
                                                    ' The 1e-7 in the moment and the 1e7 on the
                                                    ' impedance cancel, so the drop equals impedance.X ×
                                                    ' loadSum × length. With 0.0005, 20000 and 100, the
                                                    ' moment is 0.2, the resistance 5000 and the drop
                                                    ' 1000.
                                                    Dim moment As Double = loadSum * lineLength * 0.0000001
                                                    Dim impedance As ObjLib.Vector
                                                    ' The cable text chooses where the impedance comes
                                                    ' from. The hp key value uses the table lookup;
                                                    ' anything else is computed, with 3 as a fixed
                                                    ' argument and the block's phase count.
                                                    If cableText <> AttributeKeys.hp() Then
                                                        impedance = CableCalculator.ComputeImpedance(cableType, sizeText, 3, False, typeText, cableText, lineLength, phaseCount)
                                                    Else
                                                        impedance = CableCalculator.LookupCableVector(sizeText, 3, CBool(cableType.CuAl), typeText, cableText, lineLength)
                                                    End If
                                                    Dim resistance As Double = impedance.X * 10000000.0
                                                    Dim drop As Double = resistance * moment
                                                    ' Current is the accumulated TopluYuk.X divided by
                                                    ' √3 × 400 × 0.95 ≈ 658.2, so 10000 gives about
                                                    ' 15.19. Akim is overwritten on every addition,
                                                    ' while Gerilim keeps adding drops.
                                                    Dim current As Double = downInfo.TopluYuk.X / (Math.Sqrt(3) * 400 * 0.95)
                                                    downInfo.Gerilim = downInfo.Gerilim + drop
                                                    downInfo.Akim = current
                                                    ' CarryingCurrent is read from the calculator right
                                                    ' after the impedance call for this downstream line.
                                                    downInfo.AkimTasima = CableCalculator.CarryingCurrent
                                                    downAttr.DefaultValue = downInfo
                                                    downLine.Attributes(AttributeKeys.Cp()) = downAttr
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                Next
                ' For every connection record, the drops of all lines in the block's primary label
                ' are summed into the block's ld attribute, which is added if missing. Drops of
                ' 4.2 and 1.8 give 6.0; an empty label gives 0.
                For Each conn As String In CableCalculator.ConnectionRecords
                    Dim blockId As Integer = CInt(conn.Split("|"c)(0))
                    Dim feederNo As Integer = CInt(conn.Split("|"c)(2))
                    Dim blk As ObjLib.BlockInsert = CableCalculator.FindBlockInsert(blockId)
                    If blk IsNot Nothing Then
                        Dim label As String = CableCalculator.ReadPrimaryLabel(blk)
                        Dim totalDrop As Double = 0
                        Dim lineIds As String() = label.Split("|"c)
                        If lineIds(0) <> "" Then
                            For Each lineId As String In lineIds
                                Dim line As ObjLib.PolyLineObj = CableCalculator.FindPolyLine(CInt(lineId))
                                If line IsNot Nothing AndAlso line.Attributes.ContainsKey(AttributeKeys.Cp()) Then
                                    Dim info As ObjLib.EdsHatBagliBilgi = CType(line.Attributes(AttributeKeys.Cp()).DefaultValue, ObjLib.EdsHatBagliBilgi)
                                    totalDrop += info.Gerilim
                                End If
                            Next
                        End If
                        If Not blk.Attributes.ContainsKey(AttributeKeys.ld()) Then
                            Dim newAttr As New ObjLib.AttributeStructureShort
                            newAttr.Name = AttributeKeys.ld()
                            newAttr.DefaultValue = totalDrop
                            blk.Attributes.Add(AttributeKeys.ld(), newAttr)
                        Else
                            Dim dropAttr As ObjLib.AttributeStructureShort = blk.Attributes(AttributeKeys.ld())
                            dropAttr.DefaultValue = totalDrop
                            blk.Attributes(AttributeKeys.ld()) = dropAttr
                        End If
                    End If
                Next
                ' The voltage list is deleted and recompiled only while the Gerilim flag is set.
                ' GL calls issued by ColorByCurrentLoad for leaf blocks between glNewList and
                ' glEndList are recorded rather than drawn, and RenklendirGerilim replays them.
                If ObjLib.ActiveDocumentHost.eds_renk_enum.HasFlag(ObjLib.eds_renk.Gerilim) Then
                    Gl.glDeleteLists(GerilimRenklendirGLno, 1)
                    Gl.glNewList(GerilimRenklendirGLno, Gl.GL_COMPILE)
                    For Each leaf As String In leafIds
                        Dim leafNo As Integer = CInt(leaf)
                        For Each conn As String In CableCalculator.ConnectionRecords
                            Dim blockId As Integer = CInt(conn.Split("|"c)(0))
                            If CInt(conn.Split("|"c)(2)) = leafNo Then
                                Dim blk As ObjLib.BlockInsert = CableCalculator.FindBlockInsert(blockId)
                                If blk IsNot Nothing Then
                                    BlockAttributeUpdater.ColorByCurrentLoad(blk)
                                End If
                            End If
                        Next
                    Next
                    Gl.glEndList()
                End If
                If ObjLib.ActiveDocumentHost.eds_renk_enum.HasFlag(ObjLib.eds_renk.Akim) Then
                    Gl.glDeleteLists(AkimRenklendirGLno, 1)
                    Gl.glNewList(AkimRenklendirGLno, Gl.GL_COMPILE)
                    ' Magenta at alpha 0.6 is the current colour while the list records. Move(0,
                    ' 0, 0) is called for each primary line whose current is at or above its
                    ' carrying current, and the colour is set back to white before the list ends.
                    Gl.glColor4f(1, 0, 1, 0.6F)
                    For Each line As ObjLib.PolyLineObj In CableCalculator.PrimaryLines
                        If line.Attributes.ContainsKey(AttributeKeys.Cp()) Then
                            Dim info As ObjLib.EdsHatBagliBilgi = CType(line.Attributes(AttributeKeys.Cp()).DefaultValue, ObjLib.EdsHatBagliBilgi)
                            If info.Akim >= info.AkimTasima Then
                                line.Move(0, 0, 0)
                            End If
                        End If
                    Next
                    Gl.glColor3f(1, 1, 1)
                    Gl.glEndList()
                End If
                ' Final refresh on every visible, unfrozen, unlocked layer: label texts, label
                ' inserts, conductor polylines and planlama_direk inserts are regenerated so the
                ' new attribute values show.
                For Each lay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.aM(), CallType.Get), AttributeKeys.am(), CallType.Get), AttributeKeys.ci(), CallType.Get)
                    If lay.IsVisible And Not lay.isFrozen And Not lay.IsLocked Then
                        For Each ptr As IntPtr In lay.CollectionEntities
                            Dim entHandle As GCHandle = GCHandle.FromIntPtr(ptr)
                            Dim ent As ObjLib.Entity = CType(entHandle.Target, ObjLib.Entity)
                            Select Case ent.Type
                                Case EntityType.Text
                                    If ent.TypeAlt = EntityType.planlama_text_etiket Then
                                        ent.regen()
                                    End If
                                Case EntityType.PolyLine
                                    If ent.TypeAlt = EntityType.iletken Then
                                        ent.regen()
                                    End If
                                Case EntityType.Insert
                                    If ent.TypeAlt = EntityType.planlama_text_etiket Then
                                        ent.regen()
                                    End If
                                    If ent.TypeAlt = EntityType.planlama_direk Then
                                        ent.regen()
                                    End If
                            End Select
                        Next
                    End If
                Next
                ' Only the 10000 set at the start is put back to 0; any other value is left as
                ' found.
                If CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.GR(), CallType.Get) = 10000 Then
                    CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.GR(), CallType.Let, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds selection grips for known block names to the document's grip collection (the late-bound
    ''' lE member and its bb method). Each grip stores the insert's Handle, grip number 1 or 2, and
    ''' a point at a fixed offset from Origin. The offset is added as-is, with no rotation or scale.
    ''' Unlisted names get no grip. The offsets are kept in step with OnlineSecimNokEkle.
    ''' </summary>
    Public Sub GripPtEkle(Insert1 As ObjLib.BlockInsert)
        Select Case Insert1.blok1.Name
            Case AttributeKeys.GP()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                ' For GP the single grip sits 10 units below the insert origin.
                grip.Pt = Insert1.Origin + New ObjLib.Vector(0, -10, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.GH()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                ' GH gets two grips on the same vertical line: an insert at (0, 0) yields (19, 0)
                ' and (19, -30).
                grip.Pt = Insert1.Origin + New ObjLib.Vector(19, 0, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
                grip = New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 2
                grip.Pt = Insert1.Origin + New ObjLib.Vector(19, -30, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.GN()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(0, -8.5, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.GL()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(0, -8.5, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.Gl()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(0, -11.5, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.GM(), AttributeKeys.Gm()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(0, -17.5, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            ' These four block names share a single grip 20 units below the origin.
            Case AttributeKeys.GI(), AttributeKeys.GQ(), AttributeKeys.Gp(), AttributeKeys.Go()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(0, -20, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.Gd(), AttributeKeys.GF()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(25, 0, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.Gg()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(19, 0, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.Gf(), AttributeKeys.GG()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(19, 0, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
                grip = New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 2
                grip.Pt = Insert1.Origin + New ObjLib.Vector(0, -30, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            ' These six names get grip 1 at (19, 0) and grip 2 at (9.5, -35) from the origin. An
            ' insert at (100, 200) gets grips at (119, 200) and (109.5, 165).
            Case AttributeKeys.Gb(), AttributeKeys.GC(), AttributeKeys.GD(), AttributeKeys.GE(), AttributeKeys.Gc(), AttributeKeys.Ge()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(19, 0, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
                grip = New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 2
                grip.Pt = Insert1.Origin + New ObjLib.Vector(9.5, -35, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
            Case AttributeKeys.Gh()
                Dim grip As New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 1
                grip.Pt = Insert1.Origin + New ObjLib.Vector(19, 0, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
                grip = New ObjLib.SecimInfo
                grip.Pt = New ObjLib.Vector
                grip.ObjeNo = Insert1.Handle
                grip.GripNo = 2
                grip.Pt = Insert1.Origin + New ObjLib.Vector(19, -30, 0)
                CallByName(CallByName(ObjLib.ActiveDocumentHost.ActiveDoc1, AttributeKeys.lE(), CallType.Get), AttributeKeys.bb(), CallType.Method, grip)
                grip = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Appends snap points for the same block names and offsets as GripPtEkle, each as a four-value
    ''' array {X, Y, 0, 0}. GK and Gk get a point 2 units below the origin here but no grip there.
    ''' Unknown names add nothing, and the list passed in must not be Nothing.
    ''' </summary>
    Public Sub OnlineSecimNokEkle(insert1 As ObjLib.BlockInsert, onlineSecimNoktalarList As List(Of Double()))
        Select Case insert1.blok1.Name
            Case AttributeKeys.Gb(), AttributeKeys.GC(), AttributeKeys.GD(), AttributeKeys.GE(), AttributeKeys.Gc(), AttributeKeys.Ge()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(19, 0, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
                pt = insert1.Origin + New ObjLib.Vector(9.5, -35, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.Gd(), AttributeKeys.GF()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(25, 0, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.GI(), AttributeKeys.GQ(), AttributeKeys.Gp(), AttributeKeys.Go()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(0, -20, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.GK(), AttributeKeys.Gk()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(0, -2, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.GN(), AttributeKeys.GL()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(0, -8.5, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.Gh(), AttributeKeys.GH()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(19, 0, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
                pt = insert1.Origin + New ObjLib.Vector(19, -30, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.Gg()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(19, 0, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.Gf(), AttributeKeys.GG()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(19, 0, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
                pt = insert1.Origin + New ObjLib.Vector(0, -30, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.Gl()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(0, -11.5, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.GM(), AttributeKeys.Gm()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(0, -17.5, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
            Case AttributeKeys.GP()
                Dim pt As ObjLib.Vector = insert1.Origin + New ObjLib.Vector(0, -10, 0)
                onlineSecimNoktalarList.Add(New Double() {pt.X, pt.Y, 0, 0})
        End Select
    End Sub

    ''' <summary>
    ''' Writes display texts into a block's attributes according to its block name and the drawing
    ''' mode. Most cases set le, several also set lG, and a few set size or fixed attributes. Every
    ''' edit reads the attribute, changes DefaultValue and stores it back. Block names not listed
    ''' are left unchanged.
    ''' </summary>
    Public Sub PropEkleSaltHucre(obj1 As ObjLib.BlockInsert, DrawingMode_alt As Integer)
        Select Case obj1.blok1.Name
            Case AttributeKeys.GO()
                ' fo is the fallback for both texts, so a mode other than 0 or 1 writes fo into le
                ' and lG.
                Dim symbolText As String = AttributeKeys.fo()
                Dim descText As String = AttributeKeys.fo()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Select Case DrawingMode_alt
                            Case 0
                                symbolText = AttributeKeys.ff()
                                descText = AttributeKeys.lF()
                            Case 1
                                symbolText = AttributeKeys.fG()
                                descText = AttributeKeys.lf()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                        ' lG is indexed without a check, so a block that has le but no lG throws
                        ' KeyNotFoundException here. The same holds in the GP, GJ, Gj and Gn
                        ' cases.
                        Dim descAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lG())
                        descAttr.DefaultValue = descText
                        .Attributes(AttributeKeys.lG()) = descAttr
                    End If
                End With
            Case AttributeKeys.GP()
                Dim symbolText As String = AttributeKeys.fo()
                Dim descText As String = AttributeKeys.fo()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        ' Modes 0 to 11 each pick a paired symbol and description; any other mode
                        ' writes fo into both.
                        Select Case DrawingMode_alt
                            Case 0
                                symbolText = AttributeKeys.fH()
                                descText = AttributeKeys.lg()
                            Case 1
                                symbolText = AttributeKeys.fh()
                                descText = AttributeKeys.lH()
                            Case 2
                                symbolText = AttributeKeys.fI()
                                descText = AttributeKeys.lh()
                            Case 3
                                symbolText = AttributeKeys.fi()
                                descText = AttributeKeys.lI()
                            Case 4
                                symbolText = AttributeKeys.fJ()
                                descText = AttributeKeys.li()
                            Case 5
                                symbolText = AttributeKeys.fj()
                                descText = AttributeKeys.lJ()
                            Case 6
                                symbolText = AttributeKeys.fK()
                                descText = AttributeKeys.lj()
                            Case 7
                                symbolText = AttributeKeys.fk()
                                descText = AttributeKeys.lK()
                            Case 8
                                symbolText = AttributeKeys.fL()
                                descText = AttributeKeys.lk()
                            Case 9
                                symbolText = AttributeKeys.fl()
                                descText = AttributeKeys.lL()
                            Case 10
                                symbolText = AttributeKeys.fM()
                                descText = AttributeKeys.ll()
                            Case 11
                                symbolText = AttributeKeys.fm()
                                descText = AttributeKeys.lM()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                        Dim descAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lG())
                        descAttr.DefaultValue = descText
                        .Attributes(AttributeKeys.lG()) = descAttr
                    End If
                End With
            ' Each single-text case from here through Ge sets le to a fixed value for its block
            ' name, whatever the mode.
            Case AttributeKeys.Gh()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.FJ()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GH()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.Fi()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.Gf()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.FH()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GG()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.Fh()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.Gg()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.FI()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.Gb()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.FD()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GC()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.Fd()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.Gc()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.FE()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GD()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.Fe()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.Gd()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.FF()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GE()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.Ff()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GF()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.Fg()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.Ge()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = AttributeKeys.FG()
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GJ()
                Dim symbolText As String = AttributeKeys.fo()
                Dim descText As String = AttributeKeys.fo()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        ' Modes 0 to 4 and 7 are handled here. Modes 5 and 6 belong to the Gj case
                        ' and fall back to fo for GJ.
                        Select Case DrawingMode_alt
                            Case 0
                                symbolText = AttributeKeys.FK()
                                descText = AttributeKeys.bm()
                            Case 1
                                symbolText = AttributeKeys.Fk()
                                descText = AttributeKeys.lm()
                            Case 2
                                symbolText = AttributeKeys.FL()
                                descText = AttributeKeys.lN()
                            Case 3
                                symbolText = AttributeKeys.Fl()
                                descText = AttributeKeys.ln()
                            Case 4
                                symbolText = AttributeKeys.FM()
                                descText = AttributeKeys.lO()
                            Case 7
                                symbolText = AttributeKeys.Fn()
                                descText = AttributeKeys.lo()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                        Dim descAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lG())
                        descAttr.DefaultValue = descText
                        .Attributes(AttributeKeys.lG()) = descAttr
                    End If
                End With
            Case AttributeKeys.Gj()
                Dim symbolText As String = AttributeKeys.fo()
                Dim descText As String = AttributeKeys.fo()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        ' Only modes 5 and 6 set texts; any other mode writes fo into both
                        ' attributes.
                        Select Case DrawingMode_alt
                            Case 5
                                symbolText = AttributeKeys.Fm()
                                descText = AttributeKeys.lP()
                            Case 6
                                symbolText = AttributeKeys.FN()
                                descText = AttributeKeys.lp()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                        Dim descAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lG())
                        descAttr.DefaultValue = descText
                        .Attributes(AttributeKeys.lG()) = descAttr
                    End If
                End With
            Case AttributeKeys.GN()
                Dim symbolText As String = AttributeKeys.fo()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        ' Three modes are handled; others write fo into le.
                        Select Case DrawingMode_alt
                            Case 0
                                symbolText = AttributeKeys.Fv()
                            Case 1
                                symbolText = AttributeKeys.FW()
                            Case 2
                                symbolText = AttributeKeys.Fw()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GL(), AttributeKeys.Gl(), AttributeKeys.GM(), AttributeKeys.Gm()
                Dim symbolText As String = AttributeKeys.fo()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Select Case DrawingMode_alt
                            Case 0
                                symbolText = AttributeKeys.FT()
                            Case 1
                                symbolText = AttributeKeys.Ft()
                            Case 2
                                symbolText = AttributeKeys.FU()
                            Case 3
                                symbolText = AttributeKeys.Fu()
                            Case 4
                                symbolText = AttributeKeys.FV()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            Case AttributeKeys.GK(), AttributeKeys.Gk()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        ' Modes five apart share a value: 0 and 5 give FO, 4 and 9 give FQ. Any
                        ' other mode leaves DefaultValue as it was, though it is still written
                        ' back.
                        Select Case DrawingMode_alt
                            Case 0, 5
                                symbolAttr.DefaultValue = AttributeKeys.FO()
                            Case 1, 6
                                symbolAttr.DefaultValue = AttributeKeys.Fo()
                            Case 2, 7
                                symbolAttr.DefaultValue = AttributeKeys.FP()
                            Case 3, 8
                                symbolAttr.DefaultValue = AttributeKeys.Fp()
                            Case 4, 9
                                symbolAttr.DefaultValue = AttributeKeys.FQ()
                        End Select
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            ' GI sets three fixed attributes, each only if present, and ignores the mode.
            Case AttributeKeys.GI()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.lQ()) Then
                        Dim firstAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lQ())
                        firstAttr.DefaultValue = AttributeKeys.lq()
                        .Attributes(AttributeKeys.lQ()) = firstAttr
                    End If
                    If .Attributes.ContainsKey(AttributeKeys.lR()) Then
                        Dim secondAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lR())
                        secondAttr.DefaultValue = AttributeKeys.lr()
                        .Attributes(AttributeKeys.lR()) = secondAttr
                    End If
                    If .Attributes.ContainsKey(AttributeKeys.lS()) Then
                        Dim thirdAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lS())
                        thirdAttr.DefaultValue = AttributeKeys.ls()
                        .Attributes(AttributeKeys.lS()) = thirdAttr
                    End If
                End With
            Case AttributeKeys.GQ()
                With obj1
                    Dim symbolText As String = AttributeKeys.fo()
                    Dim sizeText As String = AttributeKeys.lT()
                    ' Here the mode is resolved before the le check, and le and lY are each
                    ' written only if present. Mode 0 keeps the defaults. From mode 10 the sizes
                    ' repeat the 0 to 9 sequence, so mode 13 gives fV with mode 3's size text lu.
                    ' Modes 20 to 25 run from lu to lx.
                    Select Case DrawingMode_alt
                        Case 0
                            symbolText = AttributeKeys.fo()
                            sizeText = AttributeKeys.lT()
                        Case 1
                            symbolText = AttributeKeys.fP()
                            sizeText = AttributeKeys.lt()
                        Case 2
                            symbolText = AttributeKeys.fp()
                            sizeText = AttributeKeys.lU()
                        Case 3
                            symbolText = AttributeKeys.fQ()
                            sizeText = AttributeKeys.lu()
                        Case 4
                            symbolText = AttributeKeys.fq()
                            sizeText = AttributeKeys.lV()
                        Case 5
                            symbolText = AttributeKeys.fR()
                            sizeText = AttributeKeys.lv()
                        Case 6
                            symbolText = AttributeKeys.fr()
                            sizeText = AttributeKeys.lW()
                        Case 7
                            symbolText = AttributeKeys.fS()
                            sizeText = AttributeKeys.lw()
                        Case 8
                            symbolText = AttributeKeys.fs()
                            sizeText = AttributeKeys.lX()
                        Case 9
                            symbolText = AttributeKeys.fT()
                            sizeText = AttributeKeys.lx()
                        Case 10
                            symbolText = AttributeKeys.ft()
                            sizeText = AttributeKeys.lT()
                        Case 11
                            symbolText = AttributeKeys.fU()
                            sizeText = AttributeKeys.lt()
                        Case 12
                            symbolText = AttributeKeys.fu()
                            sizeText = AttributeKeys.lU()
                        Case 13
                            symbolText = AttributeKeys.fV()
                            sizeText = AttributeKeys.lu()
                        Case 14
                            symbolText = AttributeKeys.fv()
                            sizeText = AttributeKeys.lV()
                        Case 15
                            symbolText = AttributeKeys.fW()
                            sizeText = AttributeKeys.lv()
                        Case 16
                            symbolText = AttributeKeys.fw()
                            sizeText = AttributeKeys.lW()
                        Case 17
                            symbolText = AttributeKeys.fX()
                            sizeText = AttributeKeys.lw()
                        Case 18
                            symbolText = AttributeKeys.fx()
                            sizeText = AttributeKeys.lX()
                        Case 19
                            symbolText = AttributeKeys.fY()
                            sizeText = AttributeKeys.lx()
                        Case 20
                            symbolText = AttributeKeys.fy()
                            sizeText = AttributeKeys.lu()
                        Case 21
                            symbolText = AttributeKeys.fZ()
                            sizeText = AttributeKeys.lV()
                        Case 22
                            symbolText = AttributeKeys.fz()
                            sizeText = AttributeKeys.lv()
                        Case 23
                            symbolText = AttributeKeys.GA()
                            sizeText = AttributeKeys.lw()
                        Case 24
                            symbolText = AttributeKeys.Ga()
                            sizeText = AttributeKeys.lX()
                        Case 25
                            symbolText = AttributeKeys.GB()
                            sizeText = AttributeKeys.lx()
                    End Select
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                    If .Attributes.ContainsKey(AttributeKeys.lY()) Then
                        Dim sizeAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lY())
                        sizeAttr.DefaultValue = sizeText
                        .Attributes(AttributeKeys.lY()) = sizeAttr
                    End If
                End With
            Case AttributeKeys.Gp()
                With obj1
                    Dim symbolText As String = AttributeKeys.fN()
                    Dim sizeText As String = AttributeKeys.lT()
                    ' Mode 0 switches the size to ly, and modes 1 and 2 to lZ; any other mode
                    ' keeps fN and lT. The lz attribute, when present, always gets MA.
                    Select Case DrawingMode_alt
                        Case 0
                            symbolText = AttributeKeys.fN()
                            sizeText = AttributeKeys.ly()
                        Case 1
                            symbolText = AttributeKeys.fn()
                            sizeText = AttributeKeys.lZ()
                        Case 2
                            symbolText = AttributeKeys.fO()
                            sizeText = AttributeKeys.lZ()
                    End Select
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                    If .Attributes.ContainsKey(AttributeKeys.lz()) Then
                        Dim extraAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lz())
                        extraAttr.DefaultValue = AttributeKeys.MA()
                        .Attributes(AttributeKeys.lz()) = extraAttr
                    End If
                    If .Attributes.ContainsKey(AttributeKeys.Ma()) Then
                        Dim sizeAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.Ma())
                        sizeAttr.DefaultValue = sizeText
                        .Attributes(AttributeKeys.Ma()) = sizeAttr
                    End If
                End With
            Case AttributeKeys.Gn()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolText As String = AttributeKeys.FX()
                        Dim descText As String = AttributeKeys.FX()
                        ' Seventeen modes, 0 to 16, each with its own symbol and description; any
                        ' other mode keeps FX for both.
                        Select Case DrawingMode_alt
                            Case 0
                                symbolText = AttributeKeys.FX()
                                descText = AttributeKeys.MB()
                            Case 1
                                symbolText = AttributeKeys.Fx()
                                descText = AttributeKeys.Mb()
                            Case 2
                                symbolText = AttributeKeys.FY()
                                descText = AttributeKeys.MC()
                            Case 3
                                symbolText = AttributeKeys.Fy()
                                descText = AttributeKeys.Mc()
                            Case 4
                                symbolText = AttributeKeys.FZ()
                                descText = AttributeKeys.MD()
                            Case 5
                                symbolText = AttributeKeys.Fz()
                                descText = AttributeKeys.Md()
                            Case 6
                                symbolText = AttributeKeys.fA()
                                descText = AttributeKeys.ME()
                            Case 7
                                symbolText = AttributeKeys.fa()
                                descText = AttributeKeys.Me()
                            Case 8
                                symbolText = AttributeKeys.fB()
                                descText = AttributeKeys.MF()
                            Case 9
                                symbolText = AttributeKeys.fb()
                                descText = AttributeKeys.Mf()
                            Case 10
                                symbolText = AttributeKeys.fC()
                                descText = AttributeKeys.MG()
                            Case 11
                                symbolText = AttributeKeys.fc()
                                descText = AttributeKeys.Mg()
                            Case 12
                                symbolText = AttributeKeys.fD()
                                descText = AttributeKeys.MH()
                            Case 13
                                symbolText = AttributeKeys.fd()
                                descText = AttributeKeys.Mh()
                            Case 14
                                symbolText = AttributeKeys.fE()
                                descText = AttributeKeys.MI()
                            Case 15
                                symbolText = AttributeKeys.fe()
                                descText = AttributeKeys.Mi()
                            Case 16
                                symbolText = AttributeKeys.fF()
                                descText = AttributeKeys.MJ()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                        Dim descAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.lG())
                        descAttr.DefaultValue = descText
                        .Attributes(AttributeKeys.lG()) = descAttr
                    End If
                End With
            Case AttributeKeys.Go()
                With obj1
                    If .Attributes.ContainsKey(AttributeKeys.le()) Then
                        Dim symbolText As String = AttributeKeys.FX()
                        ' Only modes 0 and 1 change the symbol; any other mode writes FX.
                        Select Case DrawingMode_alt
                            Case 0
                                symbolText = AttributeKeys.fg()
                            Case 1
                                symbolText = AttributeKeys.Mj()
                        End Select
                        Dim symbolAttr As ObjLib.AttributeStructureShort = .Attributes(AttributeKeys.le())
                        symbolAttr.DefaultValue = symbolText
                        .Attributes(AttributeKeys.le()) = symbolAttr
                    End If
                End With
            ' For dq and dp, a new attribute holding the Ie value is added on each call, with no
            ' check here for an existing one.
            Case AttributeKeys.dq()
                Dim newAttr As New ObjLib.AttributeStructureShort
                newAttr.Name = AttributeKeys.MK()
                newAttr.DefaultValue = AttributeKeys.Ie()
                obj1.AddAttribute(newAttr)
            Case AttributeKeys.dp()
                Dim newAttr As New ObjLib.AttributeStructureShort
                newAttr.Name = AttributeKeys.Mk()
                newAttr.DefaultValue = AttributeKeys.Ie()
                obj1.AddAttribute(newAttr)
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the stored registration passes the local checks and the server reply
    ''' does not turn the result off. An empty product field resets the evaluation data and fails. A
    ''' product name other than the application's fails. Fields 0 to 2 must be present and field 4
    ''' below 10. The stored period is then checked against today, and the server reply decides
    ''' which counters and dates are updated.
    ''' </summary>
    Private Shared Function CheckRegistration() As Boolean
        Dim registerOK As Boolean = False
        Dim reg = ObjLib.ActiveDocumentHost.RegisterForm.GetRegisterInfo
        ' An empty first field clears the evaluation collection, adds one blank entry and saves
        ' two settings. reg(0) stays empty, so the field check below then returns False.
        If reg(0) = "" Then
            reg(0) = ""
            Dim eval As New ObjLib.EvaluationStructure
            eval.UrunAdi = ""
            eval.user_PC = ""
            eval.DemoStartDate = #1/1/1900#
            eval.DemoLastCheckDate = Now
            eval.DemoCheckCount = 0
            eval.KeyStr = ""
            eval.UrunAdi = ""
            eval.user_GUID = ""
            eval.user_PC = ""
            eval.reg_date = #1/1/1900#
            ObjLib.ActiveDocumentHost.EvaluationStructureCollection.Clear()
            ObjLib.ActiveDocumentHost.EvaluationStructureCollection.Add(eval)
            eval = Nothing
            ' SaveSetting writes to the same per-application registry area that GetSetting reads.
            SaveSetting("CAD", "CADDemoCount", "dc", 0)
            SaveSetting("CAD", "reg", "rd", "")
        ElseIf System.Windows.Forms.Application.ProductName <> reg(0) Then
            registerOK = False
            Return False
        End If
        'demo kontrols
        If reg(0) <> "" And reg(1) <> "" And reg(2) <> "" And reg(4) < 10 Then
            registerOK = True
            Dim nw As DateTime = Now
            Dim regdate As Date = reg(5)
            Dim regperiodmonth As Double = reg(6)
            ' The local expiry is reg(5) plus reg(6) months. With a period of 12, a registration
            ' date D expires at D plus 12 months, and any later day makes DateDiff negative.
            Dim regmonthdate As DateTime = DateAdd(DateInterval.Month, regperiodmonth, regdate)
            registerOK = True
            ' An expired local period sets registerOK to False and resets the key dates, but the
            ' server check still runs and can set it back to True.
            If DateDiff(DateInterval.Day, nw, regmonthdate) < 0 Then
                registerOK = False
                ObjLib.ActiveDocumentHost.RegisterForm.RESETkeyDates()
            End If
        Else
            registerOK = False
            Return False
        End If
        'register control
        Dim reftext As String = ObjLib.ActiveDocumentHost.RegisterForm.GetLicenceDateFromServer(reg)
        ' An empty or whitespace-only server reply returns False before any counter or date is
        ' touched.
        If reftext.Trim = "" Then
            Return False
        End If
        ' A reply containing "kernel2" but not "kernel1" resets the key dates and keeps the local
        ' result. Otherwise, a reply without "kernel3" advances the check count. Otherwise the
        ' counters are reset, the reply's dates are parsed and registerOK is recomputed.
        If reftext.Contains("kernel1") = False And reftext.Contains("kernel2") = True Then
            ' demo peryotta hareket edilmiş..
            ObjLib.ActiveDocumentHost.RegisterForm.RESETkeyDates()
        ElseIf reftext.Contains("kernel3") = False Then
            ObjLib.ActiveDocumentHost.RegisterForm.SetCheckCount()
        Else
            ObjLib.ActiveDocumentHost.RegisterForm.ResetCheckCount()
            ObjLib.ActiveDocumentHost.RegisterForm.SetCheckDate()
            ' The markers are removed ("kernel3" first becomes "kernel2", then every "kernel2"
            ' goes). The rest is split on the letter R into a first date, a system date and a
            ' month count, each date written as year-month-day separated by "-".
            reftext = reftext.Replace("kernel1", "")
            reftext = reftext.Replace("kernel3", "kernel2")
            reftext = reftext.Replace("kernel2", "").Trim
            Dim spt() As String = reftext.Split("R")
            ' New Date takes the split fields as year, month and day, in that order. Fewer than
            ' three R-separated parts, or fewer than three "-" fields, throw
            ' IndexOutOfRangeException.
            Dim regdate As Date = New Date(spt(0).Trim.Split("-")(0), spt(0).Trim.Split("-")(1), spt(0).Trim.Split("-")(2))
            Dim systemdate As Date = New Date(spt(1).Trim.Split("-")(0), spt(1).Trim.Split("-")(1), spt(1).Trim.Split("-")(2))
            ' The expiry is the system date plus Int of the third part, in months. The result
            ' turns False when the first date falls after that expiry.
            Dim regmonthdate As DateTime = DateAdd(DateInterval.Month, Int(spt(2).Trim), systemdate)
            'demoLicence control by system and license files
            ObjLib.ActiveDocumentHost.RegisterForm.SetRegDate(systemdate)
            ' registerOK is set True here, whatever the local period check decided earlier.
            registerOK = True
            If DateDiff(DateInterval.Day, regdate, regmonthdate) < 0 Then
                ObjLib.ActiveDocumentHost.RegisterForm.RESETkeyDates()
                registerOK = False
            End If
        End If
        Return registerOK
    End Function
End Class
End Namespace
