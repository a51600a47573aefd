' Direk is a Line-based entity drawn as a vertical line rising from StartPt, with its height taken
' from SablonBoyu times the drawing X scale, plus a stack of text labels above it. The constructor
' stores the inputs and pulls TipProje from the active offer. It then calls regen, which
' recomputes SablonBoyu through TipProje, the conductor gap through getiletken_yukseklik, and the
' label text through regen_iletken_tespiti. BBoxupdate and Draw both rewrite EndPt from
' SablonBoyu, so EndPt is never an independent value. Positioning works against profile point
' lists held on ActiveDoc1.CADdoc: MoveEnd snaps onto those points, and KotBul looks up the
' profile height at a given X.
Imports System.Math
Imports Tao.OpenGl
Imports myCzType = ObjLib.EntityType

Public Class Direk
    Inherits Line

    Public TraversTipi As String
    Private traversTipNo As Integer
    Private ekDeger As Double
    ''' <summary>
    ''' Set to the same ID that the constructor writes into Me.ID.
    ''' </summary>
    Public mID As Integer
    ''' <summary>
    ''' Height in unscaled units that BBoxupdate and Draw multiply by DrawingXscale to place EndPt.
    ''' regen overwrites it from TipProje unless SablonBoyuOzel is True.
    ''' </summary>
    Public SablonBoyu As Double
    ''' <summary>
    ''' When True, regen keeps the stored SablonBoyu instead of asking TipProje.GetSablonBoyu.
    ''' </summary>
    Public SablonBoyuOzel As Boolean
    Public TipProjeNo As EnhTipProje
    Public D_alt_ust_travers_mesafesi As Double
    Public travers_acikliklari() As Double
    Public DirekTipi As String
    ''' <summary>
    ''' Held as Object, so members such as GetSablonBoyu, iletkenTipInt and GeciciDirektip are
    ''' resolved late at run time.
    ''' </summary>
    Public TipProje As Object
    Public DirekBoyu As Double
    Public DirekTepeKuvveti As Double
    Public Direktasiyicitip As direktasimatip
    ''' <summary>
    ''' Any value above zero makes Draw put ObjRes.OBJ_76 in front of the DirekTipi label.
    ''' </summary>
    Public ikizDirek As Integer
    Public Kilitli As Integer
    Public TraversBoyu As Double
    Public TraversTipiOrta As String
    Public TraversBoyuOrta As Double
    Public TraversTipiAlt As String
    Public TraversBoyuAlt As Double
    Public TraversTertipTipi As TraversTertipTip

    Public izolatorTipi_sol As String
    Public izolatorTipi_sag As String
    Public izolatorTipi_orta As String
    ''' <summary>
    ''' Built by regen_iletken_tespiti. Draw puts ObjRes.OBJ_83 here when it finds Nothing, then
    ''' joins it with the span text in one label.
    ''' </summary>
    Public iletkenTespiti As String
    Public DirekSolAciklik As Double
    Public DirekSagAciklik As Double
    Public DirekAgirlikAcikligiSol As Double
    Public DirekAgirlikAcikligiSag As Double
    ''' <summary>
    ''' Draw shows this rounded to one decimal. For an Ayirim Direk it shows ObjRes.OBJ_59 instead.
    ''' </summary>
    Public DirekAgirlikAcikligi As Double

    Public DirekBastanMesafe As Double
    Public DirekAci As Double
    Public SomeNokta As KotPtStructure

    Public DirekAort As Double
    ''' <summary>
    ''' Position in ActiveDoc1.CADdoc.Direkler, used by regen_iletken_tespiti to find the next
    ''' Direk. Zero takes the simpler bounding box, skips the template and conductor-height work,
    ''' and drives the numbering flag in Draw.
    ''' </summary>
    Public DirekNo As Integer
    Private ekMetin As String
    Public HesaplamaYapildi As Boolean
    ''' <summary>
    ''' One text object shared by every label in Draw, so each label resets its text, angle and
    ''' origin before drawing.
    ''' </summary>
    Public TextObj As New TextObj
    Public DirekTraversTolerans As Double
    Public kullanildi As Integer = 0
    Public direkAw As Double = 0
    Public DirekSolAgirlikX As Double
    Public DirekSolAgirlikY As Double

    ''' <summary>
    ''' Any entry here makes Draw mark StartPt with a red 8-pixel point when ColorDrawing is False.
    ''' </summary>
    Public Logdata As New Collection
    Public HesapData As New Collection

    ''' <summary>
    ''' Chooses whether Move draws the template curve before or after the Direk itself.
    ''' </summary>
    Public DirekSablonOnlineSecim As Boolean
    ''' <summary>
    ''' When True, Draw first outlines the template curve through secimsablonciz.
    ''' </summary>
    Public DirekSablonSecildi As Boolean
    ''' <summary>
    ''' When True, getiletken_yukseklik returns 0. regen_iletken_tespiti also clears the left-side
    ''' span and insulators on this Direk, and the right side of the Direk before it.
    ''' </summary>
    Public YeraltiGecisi As Boolean
    Public YeraltiKabloKesiti As String
    Public Direk_Tesis_Durumu As HesaplaTipi
    Public Direk_iletken_Tesis_Durumu As HesaplaTipi
    Public Direk_Travers_Tesis_Durumu As HesaplaTipi
    Public Direk_izolator_Tesis_Durumu As HesaplaTipi
    Public Seksiyoner As Boolean
    Public SeksiyonerTipi As Integer
    Public SeksiyonerBoyu As Double
    Public GevsekBag As Boolean
    Public BransmanTraversTepe As Double
    Public BransmanTravers As Boolean
    Public BransmanTraversTipi As String
    Public TrafoGucu As Double
    Public TemelTipNo As Integer
    Public KotOteleme As Double = 0 ' Yerden yukseklik toplam  degeri

    Public TemelZeminTip As enhZeminTip
    Public TemelCinsi As enhTemelCinsi
    Public TemelGenisligiEn As Double
    Public TemelGenisligiBoy As Double
    Public SablonEgrisi As Enhsablon
    Public ayirimMesafe As Double = 1.5

    '/*/yardimci havai bilgileri
    Public iletken_yukseklik As Double
    ''' <summary>
    ''' Template point, in unscaled units, where getiletken_yukseklik found the smallest gap. Draw
    ''' scales it to place the height label and the selection line.
    ''' </summary>
    Public iletken_yukseklik_pt As Vector
    Public KamulastirmaPointsUtm() As Vector

    '/*/  tablo için kullanılacak
    Public direk_aw_tablo As Double = 0.0
    Public direk_ag_tablo As Double = 0.0
    Public direk_aci_tablo As Double = 0.0
    Public travers_aw_tablo As Double = 0.0
    Public travers_ag_tablo As Double = 0.0
    Public travers_aci_tablo As Double = 0.0
    Public konsol_aw_tablo As Double = 0.0
    Public konsol_ag_tablo As Double = 0.0
    Public konsol_aci_tablo As Double = 0.0
    Public aw_azaltma As Double = 0.0
    Public aw_azaltmali As Double = 0.0
    ''' <summary>
    ''' Template curve in unscaled units. BBoxupdate and secimsablonciz multiply X by DrawingYscale
    ''' and Y by DrawingXscale.
    ''' </summary>
    Public ENHsablonDetayNokta As New List(Of Vector)
    Public cbs_id As String
    ''' <summary>
    ''' Leaves TipProje unset, so regen skips the SablonBoyu and conductor work until TipProje is
    ''' assigned.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' regen recomputes SablonBoyu after its own BBoxupdate. The second BBoxupdate below is what
    ''' sizes the box with the new height, before the pole is registered with InitEntity.
    ''' </summary>
    Public Sub New(ByVal ID As Integer,
                   ByVal startPt As Vector,
                   ByVal endpt As Vector,
                   ByVal _SablonEgrisi As Enhsablon,
                   ByVal DirekBoyu As Double,
                   ByVal direkTipAdi As String,
                   ByVal LayerName As Layers,
                   ByVal colors As AciColor,
                   ByVal CizgiTip As CizgiTipi,
                   ByVal lineweight1 As LineWeight)
        SablonEgrisi = _SablonEgrisi
        Me.DirekBoyu = DirekBoyu
        DirekTipi = direkTipAdi
        traversTipNo = TraversTipi
        mID = ID
        SomeNokta = New KotPtStructure()
        Me.ID = ID
        Me.StartPt = startPt
        Me.EndPt = endpt
        Me._Layer = LayerName
        Me._Color = colors
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1.0
        Me._LineWeight = lineweight1
        TextObj.TextStyle = ActiveDoc1.TextStyles.ActiveTextStyle
        ' TipProje must be set before regen, because regen only recomputes SablonBoyu and the
        ' labels when TipProje is not Nothing.
        TipProjeNo = ActiveMainform1.TesisHesapContainer.aktifteklif.Type
        TipProje = ActiveMainform1.TesisHesapContainer.aktifteklif
        ' Marks the entity kind before regen and InitEntity run.
        Type = myCzType.czDirekKutu
        regen()
        BBoxupdate()
        InitEntity(Me)
    End Sub
    Public Overrides Sub BBoxupdate()
        ' Sentinel start values for the running minimum. maxpt gets matching negative sentinels
        ' below.
        Dim minpt As Vector : minpt.X = 100000000000.0 : minpt.Y = 100000000000.0
        Dim mapxl As Double = ActiveMainform1.TesisHesapContainer.DrawingXscale
        Dim mapyl As Double = ActiveMainform1.TesisHesapContainer.DrawingYscale
        ' For example, SablonBoyu 12 with DrawingXscale 10 puts EndPt 120 drawing units straight
        ' above StartPt. Any EndPt the constructor was given is discarded.
        Dim Boyy = SablonBoyu * mapxl
        EndPt = StartPt + New Vector(0, Boyy, 0)

        If StartPt.X < EndPt.X Then
            minpt.X = StartPt.X
        Else
            minpt.X = EndPt.X
        End If

        If StartPt.Y < EndPt.Y Then
            minpt.Y = StartPt.Y
        Else
            minpt.Y = EndPt.Y
        End If

        Dim maxpt As Vector : maxpt.X = -100000000000.0 : maxpt.Y = -100000000000.0

        ' Only a numbered Direk sizes its box from the template curve. The minimum starts from the
        ' line's lower end, but the maximum comes only from template points.
        If DirekNo > 0 Then
            Dim sablonbbP = ENHsablonDetayNokta

            If sablonbbP IsNot Nothing Then
                For ti = 0 To sablonbbP.Count - 1
                    Dim vec = sablonbbP(ti)
                    Dim ptx = vec.X * mapyl
                    Dim pty = vec.Y * mapxl
                    If ptx < minpt.X Then minpt.X = ptx
                    If pty < minpt.Y Then minpt.Y = pty
                    If ptx > maxpt.X Then maxpt.X = ptx
                    If pty > maxpt.Y Then maxpt.Y = pty
                Next
            End If
            ' No template points: a 250 by 250 box is assumed, starting at the line's minimum.
            If maxpt.X = -100000000000.0 Then
                maxpt.X = minpt.X + 250.0
                maxpt.Y = minpt.Y + 250.0
            End If

            Dim dimx As Double = Math.Abs(minpt.X - maxpt.X)
            Dim dimy As Double = Math.Abs(minpt.Y - maxpt.Y)

            ' A zero-size box is raised to 0.01 so the later padding always yields a positive
            ' size.
            If dimx < 0.001 Then dimx = 0.01
            If dimy < 0.001 Then dimy = 0.01

            ' Pads 5 units on each side in X and 200 units in Y. For example, min (100, 50) and
            ' max (140, 300) give X 95, Y -150, width 50, height 650.
            BOundingBox.X = CSng(minpt.X - 5.0)
            BOundingBox.Y = CSng(minpt.Y - 200.0)
            BOundingBox.Width = CSng(dimx + 10.0)
            BOundingBox.Height = CSng(dimy + 400.0)

        Else
            Dim dimx As Double = 6.0
            Dim dimy As Double = Math.Abs(StartPt.Y - EndPt.Y)
            If dimx < 0.001 Then dimx = 0.01
            If dimy < 0.001 Then dimy = 0.01

            BOundingBox.X = CSng(minpt.X - 6.0)
            BOundingBox.Y = CSng(minpt.Y - 100.0)
            BOundingBox.Width = CSng(dimx + 12.0)
            BOundingBox.Height = CSng(dimy + 200.0)
        End If
    End Sub

    Public Overrides Sub Draw()
        ' Nothing is drawn while no CAD document is open.
        If ActiveDoc1.CADdoc Is Nothing Then Exit Sub
        If Me.DirekSablonSecildi = True Then Me.secimsablonciz() : Gl.glLineWidth(1)

        Dim mapxl As Double = ActiveMainform1.TesisHesapContainer.DrawingXscale
        Dim mapyl As Double = ActiveMainform1.TesisHesapContainer.DrawingYscale


        ' Colours by Direktasiyicitip only in the non-ColorDrawing mode; otherwise the current GL
        ' colour is kept.
        If ColorDrawing = False Then
            Gl.glColor3f(1, 0.0, 0.0)
            Select Case Direktasiyicitip
                Case direktasimatip.Durdurucu
                    Gl.glColor3f(1, 0, 1)
                Case direktasimatip.KosedeDurdurucu
                    Gl.glColor3f(0, 0, 1)
                Case direktasimatip.Zaviye
                    Gl.glColor3f(0, 1, 0)
                Case direktasimatip.Nihayet
                    Gl.glColor3f(0, 1, 1)
                Case direktasimatip.Ayirim
                    Gl.glColor3f(1, 1, 0)
                Case direktasimatip.Trafo
                    Gl.glColor3f(0.3, 0.5, 0.1)
                    ' Trafo adds an 8-wide rectangle 5 to 10 units below EndPt. This uses the
                    ' EndPt from the last BBoxupdate, since EndPt is rewritten only further down.
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3d(EndPt.X, EndPt.Y - 5, 0)
                    Gl.glVertex3d(EndPt.X + 8, EndPt.Y - 5, 0)
                    Gl.glVertex3d(EndPt.X + 8, EndPt.Y - 10, 0)
                    Gl.glVertex3d(EndPt.X, EndPt.Y - 10, 0)
                    Gl.glEnd()

                Case Else
                    Gl.glColor3f(1, 1, 1.0)
            End Select


        End If

        ' Everything below, including the line itself, is drawn only when this setting holds the
        ' exact string "True".
        If ActiveMainform1.Configuration.Ayarlar.DirekGosterAyar = "True" Then

            Dim mapH As Double = SablonBoyu * mapxl
            ' EndPt is rewritten here too, so a changed SablonBoyu shows even without a
            ' BBoxupdate.
            EndPt = StartPt + New Vector(0, mapH, 0)
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3d(StartPt.X, StartPt.Y, 0)
            Gl.glVertex3d(EndPt.X, EndPt.Y, 0)
            Gl.glEnd()
            If ColorDrawing = False Then
                Gl.glLineWidth(1.0)
                Gl.glColor3f(1, 1, 1)
            End If

            ' Height label: rotated 90 degrees, sitting 1 unit left of the line and 2 units below
            ' mid-height.
            TextObj.FontSize = 1.5
            TextObj.Angle.Z = 90
            TextObj.textStr = FormatNumber(Math.Round(SablonBoyu, 2), 2)
            TextObj.Origin = New Vector(StartPt.X - 1.0, CType(StartPt.Y + mapH / 2.0 - 2.0, Double), 0)
            TextObj.Points(1) = New Vector(0, 0, 0)
            TextObj.BBoxupdate()
            TextObj.drawalt()


            ' Small triangle at the top: apex on EndPt, base 2 units above it and 1.4 wide.
            Gl.glBegin(Gl.GL_LINE_LOOP)
            Gl.glVertex3d(StartPt.X - 0.7, CType(EndPt.Y + 2.0, Double), 0)
            Gl.glVertex3d(StartPt.X + 0.7, CType(EndPt.Y + 2.0, Double), 0)
            Gl.glVertex3d(StartPt.X + 0, EndPt.Y, 0)
            Gl.glEnd()

            TextObj.Angle.Z = 0
            ' The Direk with number 0 writes a flag on the shared container. It is True only when
            ' that Direk is Ayirim, and every Direk reads it for numbering. For example, Direk 3
            ' shows "3" after an Ayirim first Direk and "4" otherwise.
            If DirekNo = 0 Then
                ActiveMainform1.TesisHesapContainer.aktifteklifacik = False

                If Direktasiyicitip = direktasimatip.Ayirim Then
                    ActiveMainform1.TesisHesapContainer.aktifteklifacik = True
                End If

            End If
            If ActiveMainform1.TesisHesapContainer.aktifteklifacik = False Then
                TextObj.textStr = DirekNo + 1
            Else
                TextObj.textStr = DirekNo
            End If

            ' Labels are stacked above EndPt at offsets 14, 10, 6.5 and 3. Each is centred by
            ' shifting left half its own box width, which is why BBoxupdate runs before the Origin
            ' is set.
            TextObj.Origin = New Vector(StartPt.X - 0.5, CType(EndPt.Y + 22.0 - 8.0, Double), 0)
            TextObj.drawalt()

            TextObj.Angle.Z = 0
            TextObj.textStr = DirekTipi
            If ikizDirek > 0 Then
                TextObj.textStr = ObjRes.OBJ_76 + TextObj.textStr
            End If

            TextObj.Points(1) = New Vector(0, 0, 0)
            TextObj.BBoxupdate()
            TextObj.Origin = New Vector(StartPt.X - TextObj.BOundingBox.Width / 2.0, CType(EndPt.Y + 18.0 - 8.0, Double), 0)
            TextObj.drawalt()

            TextObj.Angle.Z = 0
            If TraversTertipTipi <> TraversTertipTip.None Then
                ' The label is the enum member's name, with OBJ_77 replaced by OBJ_78.
                TextObj.textStr = TraversTertipTipi.ToString.Replace(ObjRes.OBJ_77, ObjRes.OBJ_78)
                TextObj.Points(1) = New Vector(0, 0, 0)
                TextObj.BBoxupdate()
                TextObj.Origin = New Vector(StartPt.X - TextObj.BOundingBox.Width / 2.0, CType(EndPt.Y + 14.5 - 8.0, Double), 0)
                TextObj.drawalt()
            End If

            ' The rounded Double is converted to String implicitly, using the current culture's
            ' number format.
            Dim Aciklik As String = Math.Round(DirekAgirlikAcikligi, 1)
            If Direktasiyicitip = direktasimatip.Ayirim Then Aciklik = ObjRes.OBJ_59

            If iletkenTespiti Is Nothing Then iletkenTespiti = ObjRes.OBJ_83
            TextObj.Angle.Z = 0
            ' OBJ_79 works as the separator: any occurrence inside iletkenTespiti becomes OBJ_78,
            ' then one OBJ_79 joins it to the span text.
            TextObj.textStr = iletkenTespiti.Replace(ObjRes.OBJ_79, ObjRes.OBJ_78) + ObjRes.OBJ_79 + Aciklik
            TextObj.Points(1) = New Vector(0, 0, 0)

            TextObj.BBoxupdate()
            TextObj.Origin = New Vector(StartPt.X - TextObj.BOundingBox.Width / 2.0, CType(EndPt.Y + 11.0 - 8.0, Double), 0)
            TextObj.drawalt()

            Dim w As Double = TextObj.BOundingBox.Width / 2.0
            TextObj.Angle.Z = 0
            If ColorDrawing = False Then Gl.glColor3f(0.0, 0.0, 1.0)
            ' Only shown once a gap has been found. It sits left of the line by half the scaled
            ' DirekSolAciklik, 3 units above the scaled template point.
            If iletken_yukseklik <> 0.0 Then
                TextObj.FontSize = 1.5
                TextObj.Angle.Z = 0
                TextObj.textStr = FormatNumber(Math.Round(iletken_yukseklik, 2), 2) & ObjRes.m_yovm
                TextObj.Points(1) = New Vector(0, 0, 0)
                TextObj.BBoxupdate()
                TextObj.Origin = New Vector(CType(StartPt.X - DirekSolAciklik * mapyl / 2.0 - TextObj.BOundingBox.Width / 2.0, Double), CType(iletken_yukseklik_pt.Y * mapxl + 5.0 - 2.0, Double), 0)
                TextObj.drawalt()
            End If

            ' Base circle of radius 1 around StartPt, stepping 0.1 radians until the angle passes
            ' 2π.
            Gl.glBegin(Gl.GL_LINE_STRIP)
            Dim ang = 0.0
            Do
                Dim x = StartPt.X + 1.0 * Math.Cos(ang)
                Dim y = StartPt.Y + 1.0 * Math.Sin(ang)
                Gl.glVertex3d(x, y, 0)
                ang += 0.1
            Loop While ang <= 2 * Math.PI
            Gl.glEnd()

            Gl.glVertex3d(StartPt.X, StartPt.Y, 0)

            If Logdata.Count > 0 Then
                If ColorDrawing = False Then
                    Gl.glPointSize(8)
                    Gl.glColor3f(1, 0, 0)
                    Gl.glBegin(Gl.GL_POINTS)
                    Gl.glVertex2d(StartPt.X, StartPt.Y)
                    Gl.glEnd()
                End If
            End If
            ' When selected, a stippled vertical line runs from the template point down by
            ' iletken_yukseklik, showing the measured gap in drawing units.
            If Me.Selected Then
                Gl.glEnable(Gl.GL_LINE_STIPPLE)
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex2d(iletken_yukseklik_pt.X * mapyl, iletken_yukseklik_pt.Y * mapxl)
                Gl.glVertex2d(iletken_yukseklik_pt.X * mapyl, (iletken_yukseklik_pt.Y - iletken_yukseklik) * mapxl)
                Gl.glEnd()
                Gl.glDisable(Gl.GL_LINE_STIPPLE)
            End If

        End If
    End Sub
    Public Overrides Sub drawalt()
        ' A line type with no segments draws a solid line directly. Otherwise a zero scale falls
        ' back to 1 so DrawLine always gets a usable dash length.
        If MyLineType.segments.Count = 0 Then
            Gl.glBegin(Gl.GL_LINES)
            Gl.glVertex3d(StartPt.X, StartPt.Y, 0.0)
            Gl.glVertex3d(EndPt.X, EndPt.Y, 0.0)
            Gl.glEnd()
            Exit Sub
        End If

        If Me._LineTypeScale = 0 Then Me._LineTypeScale = 1.0
        Dim ltscale As Double = LinetypeScale * MyLineType.LineTypeScale
        If ltscale = 0.0 Then ltscale = 1.0
        chy = 1
        chz = 0.0
        DrawLine(Me, StartPt, EndPt, MyLineType, ltscale)
    End Sub
    ''' <summary>
    ''' Drag preview: only dx is applied, so the Direk slides horizontally. The push/pop keeps the
    ''' translation from leaking into later drawing.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Gl.glPushMatrix()
        Gl.glTranslatef(dx, 0, 0)
        If DirekNo > 0 Then
            If DirekSablonOnlineSecim = True Then
                Me.secimsablonciz()
                Gl.glLineWidth(1)
                Me.Draw()
            Else
                Me.Draw()
                Gl.glLineWidth(1)
                Me.secimsablonciz()
            End If

        Else
            Draw()
        End If
        Gl.glPopMatrix()
    End Sub

    ''' <summary>
    ''' Outlines the template curve but leaves out the first two and last two points, so fewer than
    ''' five points draw nothing. Any exception is swallowed, so a failure just skips the outline.
    ''' </summary>
    Sub secimsablonciz()

        Try

            If ENHsablonDetayNokta.Count > 0 Then
                Dim sablonbbP = ENHsablonDetayNokta
                Dim mapxl As Double = ActiveMainform1.TesisHesapContainer.DrawingXscale
                Dim mapyl As Double = ActiveMainform1.TesisHesapContainer.DrawingYscale
                If DirekNo > 0 And sablonbbP IsNot Nothing Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    For i = 2 To sablonbbP.Count - 3
                        Gl.glVertex2d(sablonbbP(i).X * mapyl, sablonbbP(i).Y * mapxl)
                    Next
                    Gl.glEnd()
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rubber-band previews during grip drags. Grip 1 joins EndPt to the cursor, grip 2 joins
    ''' StartPt to the cursor, and grip 3 shifts the whole line so its midpoint follows the cursor.
    ''' </summary>
    Public Overrides Sub MoveGrip(GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        Select Case GripNo
            Case 1
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3d(EndPt.X, EndPt.Y, 0)
                Gl.glVertex3d(rawcoord.X, rawcoord.Y, 0)
                Gl.glEnd()
            Case 2
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3d(StartPt.X, StartPt.Y, 0)
                Gl.glVertex3d(rawcoord.X, rawcoord.Y, 0)
                Gl.glEnd()
            Case 3

                ' For example, midpoint (10, 20) with the cursor at (13, 25) shifts both ends by
                ' (3, 5).
                Dim transpt = (StartPt + EndPt) / 2.0
                Dim dx = rawcoord.X - transpt.X
                Dim dy = rawcoord.Y - transpt.Y
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex3d(StartPt.X + dx, StartPt.Y + dy, 0)
                Gl.glVertex3d(EndPt.X + dx, EndPt.Y + dy, 0)
                Gl.glEnd()
        End Select
    End Sub

    ''' <summary>
    ''' Commits only the horizontal move and leaves EndPt.Y alone. BBoxupdate and Draw later rebuild
    ''' EndPt from StartPt.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        StartPt.X = StartPt.X + dx
        EndPt.X = EndPt.X + dx
        'Kesiþim kontrolü
        'Uygulanýþ: Direk'in yerleþtirilmiþ olduðu bir noktanýn uzerine geldiðinde, bu noktanýn proje koordinatlarýný kolunlayarak gercek koordinatlarýný bulur
        'Sonra bu coordinat'larý start pt yapar.
        Dim DirekPtStructure() As KotPtStructure = ActiveDoc1.CADdoc.DirekObjectListe
        ' The snap tolerance is 2 × 16 / zoom. At zoom 2 that is 16 units, so a StartPt within 16
        ' units of a profile point's X jumps onto it, and the first match wins.
        Dim offsetX As Double = 16 / ActiveDoc1.Camera.Akort_Penceresi.xScale.zoom
        For j = 0 To DirekPtStructure.Count - 1
            Dim ix As Double = DirekPtStructure(j).Gercek_Coord.X
            If Math.Abs(StartPt.X - ix) < 2 * offsetX Then StartPt.X = ix : Exit For
        Next
        Dim pts(1) As Vector
        Dim DuzlemSecimPtc(1) As Vector
        ' A vertical test segment at StartPt.X spanning Y ±10000. The first profile segment it
        ' crosses sets StartPt.Y; profiles outside that range are not hit.
        DuzlemSecimPtc(0) = New Vector(StartPt.X, 10000, 0)
        DuzlemSecimPtc(1) = New Vector(StartPt.X, -10000, 0)
        For i = 0 To DirekPtStructure.Count - 2
            pts(0) = DirekPtStructure(i).Gercek_Coord
            pts(1) = DirekPtStructure(i + 1).Gercek_Coord
            Dim Output As Vector
            Dim FirstIsMissingPoint As Boolean
            If intersection_line_line_no_bbox(pts(0), pts(1), DuzlemSecimPtc(0), DuzlemSecimPtc(1), Output, FirstIsMissingPoint) Then
                If IntersectionBoundControl(pts(0), pts(1), DuzlemSecimPtc(0), DuzlemSecimPtc(1), Output) Then
                    StartPt.Y = Output.Y
                    Exit Sub
                End If
            End If
        Next

    End Sub
    Public Overrides Sub regen()

        ' Runs before SablonBoyu is recomputed, so the box uses the previous height until the next
        ' BBoxupdate. The constructor calls BBoxupdate again for that reason.
        Me.BBoxupdate()


        If ActiveDoc1.CADdoc IsNot Nothing Then
            If TipProje IsNot Nothing Then

                If SablonBoyuOzel = False Then
                    ' The order matters: the conductor gap reads the template points, and the
                    ' label built next is what Draw shows.
                    SablonBoyu = TipProje.GetSablonBoyu(Me)
                Else
                    SablonBoyu = SablonBoyu


                End If
                '/*/ iletken yükseklik
                iletken_yukseklik = getiletken_yukseklik()
                regen_iletken_tespiti(Me)

            End If
        End If


    End Sub
    ''' <summary>
    ''' Builds the text joined into Draw's span label from Direktasiyicitip and the insulator types.
    ''' The next Direk is found from Me's DirekNo in CADdoc.Direkler. Types with no matching Case
    ''' leave an empty string.
    ''' </summary>
    Public Sub regen_iletken_tespiti(ByVal Direk1 As Direk)
        If ActiveDoc1.CADdoc IsNot Nothing Then
            Dim dirs As List(Of Direk) = ActiveDoc1.CADdoc.Direkler
            Dim direk0 As Direk = Nothing
            Dim direk2 As Direk = Nothing

            If DirekNo > 0 Then

                If dirs.Count > DirekNo - 1 Then
                    direk0 = dirs(DirekNo - 1)
                End If
            End If
            ' No next Direk exists for the last entry, so the right-side underground checks are
            ' skipped.
            If DirekNo < dirs.Count - 1 Then
                direk2 = dirs(DirekNo + 1)
            End If
            Dim iletkenstring As String = ""
            Select Case Direk1.Direktasiyicitip
                Case direktasimatip.Ayirim
                    iletkenstring = ObjRes.OBJ_81
                ' Tasiyici types label only the middle insulator. An unmatched middle type leaves
                ' the string empty.
                Case direktasimatip.Tasiyici, direktasimatip.KosedeTasiyici
                    Select Case Direk1.izolatorTipi_orta
                        Case izolator.RailPinTek
                            iletkenstring = ObjRes.OBJ_83
                        Case izolator.RailPinCiftli
                            iletkenstring = ObjRes.OBJ_85
                        Case izolator.PostaPiramit, izolator.PostaPiramitTek, izolator.PostaPiramitCiftli, izolator.PostaPiramitUclu
                            iletkenstring = ObjRes.OBJ_84
                        Case izolator.Pullu, izolator.Asagiyonlu, izolator.Kuluncka, izolator.DusekYer
                            iletkenstring = ObjRes.KISALTMA_OR
                    End Select

                ' Stop types join the left, middle and right insulator texts in that order, with
                ' OBJ_79 between non-empty parts. For example, left RailPinTek, middle empty and
                ' right RailPinCiftli give OBJ_83 + OBJ_79 + OBJ_85.
                Case direktasimatip.Durdurucu, direktasimatip.Nihayet, direktasimatip.KosedeDurdurucu, direktasimatip.Zaviye
                    iletkenstring = ""
                    ' An underground crossing here clears the left and middle inputs, so only the
                    ' right side can add to wOBJ_027.
                    If Direk1.YeraltiGecisi = True Then
                        Direk1.DirekAgirlikAcikligiSol = 0.0
                        Direk1.izolatorTipi_sol = ""
                        Direk1.izolatorTipi_orta = ""
                        iletkenstring = ObjRes.wOBJ_027
                    End If
                    If direk2 IsNot Nothing Then
                        If direk2.YeraltiGecisi = True Then
                            Direk1.DirekAgirlikAcikligiSag = 0.0
                            Direk1.izolatorTipi_sag = ""
                            Direk1.izolatorTipi_orta = ""
                        End If
                    End If

                    '/*/ Seksiyoner için izolator tipi belirle
                    If Direk1.Seksiyoner = True Then
                        ' Uses the right insulator type for an empty left one. This reads and
                        ' writes Me's fields, not Direk1's.
                        If izolatorTipi_sol = "" Then izolatorTipi_sol = izolatorTipi_sag
                    End If
                    Select Case Direk1.izolatorTipi_sol
                        Case izolator.RailPinTek, izolator.RailPinTekli
                            iletkenstring += ObjRes.OBJ_83
                        Case izolator.RailPinCiftli
                            iletkenstring += ObjRes.OBJ_85
                        Case izolator.PostaPiramit, izolator.PostaPiramitTek, izolator.PostaPiramitCiftli, izolator.PostaPiramitUclu
                            iletkenstring += ObjRes.OBJ_81
                        Case izolator.Pullu, izolator.Asagiyonlu, izolator.Kuluncka, izolator.DusekYer
                            ' This Case assigns rather than appends, so it drops any text built
                            ' before it, including wOBJ_027.
                            iletkenstring = ObjRes.TESISDURUMU_33
                    End Select
                    Select Case Direk1.izolatorTipi_orta
                        Case izolator.RailPinTek, izolator.RailPinTekli
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.OBJ_83
                        Case izolator.RailPinCiftli
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.OBJ_85
                        Case izolator.PostaPiramit, izolator.PostaPiramitTek, izolator.PostaPiramitCiftli, izolator.PostaPiramitUclu
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.OBJ_81
                        Case izolator.Pullu, izolator.Asagiyonlu, izolator.Kuluncka, izolator.DusekYer
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.TESISDURUMU_33
                    End Select

                    Select Case Direk1.izolatorTipi_sag
                        Case izolator.RailPinTek, izolator.RailPinTekli
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.OBJ_83
                        Case izolator.RailPinCiftli
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.OBJ_85
                        Case izolator.PostaPiramit, izolator.PostaPiramitTek, izolator.PostaPiramitCiftli, izolator.PostaPiramitUclu
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.OBJ_81
                        Case izolator.Pullu, izolator.Asagiyonlu, izolator.Kuluncka, izolator.DusekYer
                            If iletkenstring <> "" Then iletkenstring += ObjRes.OBJ_79
                            iletkenstring += ObjRes.TESISDURUMU_33
                    End Select
                    ' A next Direk with an underground crossing adds kI_34 after the insulator
                    ' parts, with no separator.
                    If direk2 IsNot Nothing Then
                        If direk2.YeraltiGecisi = True Then
                            iletkenstring += ObjRes.kI_34
                        End If
                    End If
                ' Trafo uses the left insulator as the base and adds a suffix for the two RailPin
                ' middle types only.
                Case direktasimatip.Trafo
                    Select Case Direk1.izolatorTipi_sol
                        Case izolator.RailPinTek
                            iletkenstring = ObjRes.OBJ_83
                        Case izolator.RailPinCiftli
                            iletkenstring = ObjRes.OBJ_85
                        Case izolator.PostaPiramit, izolator.PostaPiramitTek, izolator.PostaPiramitCiftli, izolator.PostaPiramitUclu
                            iletkenstring = ObjRes.OBJ_81
                        Case izolator.Pullu, izolator.Asagiyonlu, izolator.Kuluncka, izolator.DusekYer
                            iletkenstring = ObjRes.TESISDURUMU_33
                    End Select
                    Select Case Direk1.izolatorTipi_orta

                        Case izolator.RailPinTek
                            iletkenstring += ObjRes.TESISDURUMU_31
                        Case izolator.RailPinCiftli
                            iletkenstring += ObjRes.R_RailPinCiftli
                    End Select
            End Select
            Direk1.iletkenTespiti = iletkenstring
        End If
    End Sub
    ''' <summary>
    ''' Finds the smallest vertical gap between the template curve and the terrain line lifted by
    ''' 0.5 plus yanprofilsol. For example, a template point at Y 30 over ground at 20 with
    ''' yanprofilsol 1 gives 30 - 21.5 = 8.5. If no downward ray crosses a segment, the result is
    ''' 0.0 and iletken_yukseklik_pt keeps its default.
    ''' </summary>
    Public Function getiletken_yukseklik() As Double

        '/*/ Bu noktalardan kýyaslama yapýlarak en kisa olan yükseklik iletken_yukseklik olarak kabul edilir.
        If DirekNo = 0 Then Return 0.0
        Dim mini = 10000000000.0
        Dim IletkenVec4(1) As Vector
        Dim DuzlemSecimPtc(1) As Vector
        Dim DirekPtS() As KotPtStructure = ActiveDoc1.CADdoc.DirekObjectListe
        Dim vs = ENHsablonDetayNokta
        Dim iletken As Vector
        If vs Is Nothing Then Return 0.0
        If YeraltiGecisi Then Return 0.0
        Dim mapxl As Double = ActiveMainform1.TesisHesapContainer.DrawingXscale
        Dim mapyl As Double = ActiveMainform1.TesisHesapContainer.DrawingYscale
        Dim aradeger = 0.5
        For i = 0 To vs.Count - 1
            DuzlemSecimPtc(0) = New Vector(vs(i).X, vs(i).Y, 0)
            ' A ray cast 1e8 units straight down from the template point, so any terrain segment
            ' below it can be crossed.
            DuzlemSecimPtc(1) = DuzlemSecimPtc(0) - New Vector(0, 100000000.0, 0)

            For j = 0 To DirekPtS.Count - 2

                ' Each profile point's yanprofilsol plus 0.5 lifts the terrain line before the
                ' comparison.
                Dim ent1 = aradeger + DirekPtS(j).yanprofilsol
                Dim ent2 = aradeger + DirekPtS(j + 1).yanprofilsol

                ' Profile coordinates are divided by the drawing scales so they share units with
                ' the unscaled template points.
                IletkenVec4(0) = New Vector(DirekPtS(j).Gercek_Coord.X / mapyl, DirekPtS(j).Gercek_Coord.Y / mapxl + ent1, 0)
                IletkenVec4(1) = New Vector(DirekPtS(j + 1).Gercek_Coord.X / mapyl, DirekPtS(j + 1).Gercek_Coord.Y / mapxl + ent2, 0)

                Dim Output As Vector
                Dim FirstIsMissingPoint As Boolean = False
                If intersection_line_line_no_bbox(IletkenVec4(0), IletkenVec4(1), DuzlemSecimPtc(0), DuzlemSecimPtc(1), Output, FirstIsMissingPoint) Then
                    If IntersectionBoundControl(IletkenVec4(0), IletkenVec4(1), DuzlemSecimPtc(0), DuzlemSecimPtc(1), Output) Then
                        Dim mini1 = Math.Abs(DuzlemSecimPtc(0).Y - Output.Y)
                        ' A tie keeps the earlier template point, since the test is strictly less
                        ' than.
                        If mini1 < mini Then mini = mini1 : iletken = DuzlemSecimPtc(0)
                    End If
                End If
            Next
        Next
        If mini = 10000000000.0 Then mini = 0.0
        iletken_yukseklik = mini
        iletken_yukseklik_pt = iletken
        Return iletken_yukseklik
    End Function
    ''' <summary>
    ''' Returns an empty string for every Direk.
    ''' </summary>
    Public Overrides Function GetList() As String
        Return ""
    End Function
    ''' <summary>
    ''' Returns a base value plus k·a², where bolge 1 to 5 selects k and TipProje.iletkenTipInt
    ''' selects the conductor. For example, Raven, bolge 2, a 100 gives 2.64 + 0.000133 × 10000 =
    ''' 3.97.
    ''' </summary>
    Public Function get_salinim_mesafesi(ByVal bolge As Integer, ByVal askiizolator As Boolean, ByVal a As Double) As Double

        Dim earr = 0.0
        Dim ipT = TipProje.iletkenTipInt
        If ipT = iletkentip.Swallow Then
            Select Case bolge
                Case 1
                    earr = 2.64 + 0.000117 * Math.Pow(a, 2.0)
                Case 2
                    earr = 2.64 + 0.000199 * Math.Pow(a, 2.0)
                Case 3
                    earr = 2.64 + 0.000289 * Math.Pow(a, 2.0)
                Case 4
                    earr = 2.64 + 0.000474 * Math.Pow(a, 2.0)
                Case 5
                    earr = 2.64 + 0.001104 * Math.Pow(a, 2.0)
            End Select
            ' Without askiizolator the base value is removed, leaving only k·a². A bolge outside 1
            ' to 5 leaves earr at 0, which this step takes to -0.64.
            If askiizolator = False Then earr -= 0.64
        ElseIf ipT = iletkentip.Raven Then
            Select Case bolge
                Case 1
                    earr = 2.64 + 0.000106 * Math.Pow(a, 2.0)
                Case 2
                    earr = 2.64 + 0.000133 * Math.Pow(a, 2.0)
                Case 3
                    earr = 2.64 + 0.000184 * Math.Pow(a, 2.0)
                Case 4
                    earr = 2.64 + 0.000286 * Math.Pow(a, 2.0)
                Case 5
                    earr = 2.64 + 0.000638 * Math.Pow(a, 2.0)
            End Select
            If askiizolator = False Then earr -= 0.64
        ElseIf ipT = iletkentip.Pigeon Then
            Select Case bolge
                Case 1
                    ' For bolge 1 the factor also depends on GeciciDirektip. A type that is
                    ' neither iron nor reinforced concrete leaves earr at 0.
                    Dim direktip = TipProje.GeciciDirektip
                    If direktip = DirekCesitType.DemirBoyali OrElse direktip = DirekCesitType.DemirGalvanizli OrElse direktip = DirekCesitType.DemirGalvanizliCivatali Then

                        earr = 2.64 + 0.0000906 * Math.Pow(a, 2.0)
                    ElseIf direktip = DirekCesitType.BetonarmeSBA OrElse direktip = DirekCesitType.BetonarmeVBA Then
                        earr = 2.64 + 0.0000744 * Math.Pow(a, 2.0)
                    End If
                Case 2
                    earr = 2.64 + 0.0000973 * Math.Pow(a, 2.0)
                Case 3
                    earr = 2.64 + 0.000122 * Math.Pow(a, 2.0)
                Case 4
                    earr = 2.64 + 0.000181 * Math.Pow(a, 2.0)
                Case 5
                    earr = 2.64 + 0.000429 * Math.Pow(a, 2.0)
            End Select
            If askiizolator = False Then earr -= 0.64
        ElseIf ipT = iletkentip.Partridge Then

            Select Case bolge
                Case 1
                    Dim direktip = TipProje.GeciciDirektip
                    If direktip = DirekCesitType.DemirBoyali OrElse direktip = DirekCesitType.DemirGalvanizli OrElse direktip = DirekCesitType.DemirGalvanizliCivatali Then
                        earr = 2.64 + 0.0000704 * Math.Pow(a, 2.0)
                    ElseIf direktip = DirekCesitType.BetonarmeSBA OrElse direktip = DirekCesitType.BetonarmeVBA Then
                        earr = 2.64 + 0.0000495 * Math.Pow(a, 2.0)
                    End If
                Case 2
                    earr = 2.64 + 0.000065 * Math.Pow(a, 2.0)
                Case 3
                    earr = 2.64 + 0.0000821 * Math.Pow(a, 2.0)
                Case 4
                    earr = 2.64 + 0.000122 * Math.Pow(a, 2.0)
                Case 5
                    earr = 2.64 + 0.000273 * Math.Pow(a, 2.0)
            End Select
            If askiizolator = False Then earr -= 0.64
        ElseIf ipT = iletkentip.Hawk Then
            Select Case bolge
                Case 1
                    earr = 2.73 + 0.0000515 * Math.Pow(a, 2.0)
                Case 2
                    earr = 2.73 + 0.000066 * Math.Pow(a, 2.0)
                Case 3
                    earr = 2.73 + 0.0000816 * Math.Pow(a, 2.0)
                Case 4
                    earr = 2.73 + 0.000113 * Math.Pow(a, 2.0)
                Case 5
                    earr = 2.73 + 0.000228 * Math.Pow(a, 2.0)
            End Select
            If askiizolator = False Then earr -= 0.73

        End If
        Return earr
    End Function

    ''' <summary>
    ''' Returns (x, profile Y, 0) where a vertical line at x crosses DirekObjectProfilListe. A Z of
    ''' -1 means there is no container or no crossing.
    ''' </summary>
    Public Function KotBul(ByVal x As Double) As Vector
        Dim edge() As KotPtStructure
        If ActiveMainform1.TesisHesapContainer Is Nothing Then Return New Vector(0, 0, -1.0)

        ' DirekStart is Me, so the X is written to a copy of its start point.
        Dim DirekStart As Direk = Me
        Dim DirekStartPt As Vector = DirekStart.StartPt
        DirekStartPt.X = x
        ' Uses the profile list, not the DirekObjectListe that MoveEnd and getiletken_yukseklik
        ' use.
        edge = ActiveDoc1.CADdoc.DirekObjectProfilListe

        Dim pts(1) As Vector
        'Cizgi test fonksiyonu ile hesaplanacak.

        Dim DuzlemSecimPtc(1) As Vector

        DuzlemSecimPtc(0) = New Vector(DirekStartPt.X, 10000, 0)
        DuzlemSecimPtc(1) = New Vector(DirekStartPt.X, -10000, 0)


        For i = 0 To edge.Count - 2
            pts(0) = edge(i).Gercek_Coord
            pts(1) = edge(i + 1).Gercek_Coord
            Dim Output As Vector
            Dim FirstIsMissingPoint As Boolean
            If intersection_line_line_no_bbox(pts(0), pts(1), DuzlemSecimPtc(0), DuzlemSecimPtc(1), Output, FirstIsMissingPoint) Then
                If IntersectionBoundControl(pts(0), pts(1), DuzlemSecimPtc(0), DuzlemSecimPtc(1), Output) Then
                    Return New Vector(x, Output.Y, 0)
                End If
            End If
        Next
        ' Z -1 marks the miss; callers must check Z rather than trust X and Y.
        Return New Vector(0, 0, -1.0)

    End Function
End Class
