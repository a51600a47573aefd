Imports System.Runtime.InteropServices
Imports Tao.OpenGl

''' <summary>
''' Drawing and editing: the selection (pick and window), the drawing commands that place entities from
''' clicked points on the current layer, move/copy/rotate/scale/mirror/delete of the selection through the
''' entities' own methods, grips (MoveGrip/MoveGripEnd), undo/redo over the page's UndoRedoCollection, and
''' the command-mode members the parts set to start their own pick and draw commands. The view hands its
''' clicks, moves and keys here (NoktaTiklandi, FareHareket, TusBasildi) and calls KomutOnizleme while it
''' paints.
''' </summary>
Partial Public Class DrawingDocument

    ''' <summary>The commands of the drawing and editing pages. ActObjCmd takes these names.</summary>
    Public Enum Komut
        Yok = 0
        Cizgi
        Isin
        SonsuzCizgi
        CokluCizgi
        Dikdortgen
        Egri
        Daire
        Yay
        Elips
        BlokEkle
        Tasi
        Kopyala
        Dondur
        Olcekle
        Aynala
        Tutamak
    End Enum

    Private _komut As Komut
    Private ReadOnly tiklananlar As New List(Of Vector)
    Private secimBekleniyor As Boolean
    Private pencereBasi As Vector?
    Private fareNoktasi As Vector
    Private tutamakEnt As Entity
    Private tutamakNo As Integer
    Private tutamakNoktasi As Vector
    Private _geriAl As GeriAlmaListesi
    Private _nesneler As CizimNesneleri
    Private _startupAction As Boolean

#Region "Selection"

    ''' <summary>The selection: handles of the picked entities (their Selected flag is set too).</summary>
    Public ReadOnly SelectedObjects As New SecimListesi
    ''' <summary>The labels the last pole labelling made (PolyLineObj.direk_etiket_ekle fills it).</summary>
    Public selectList As List(Of IntPtr)

    Public ReadOnly Property CollectionEntitiesSelection As SecimListesi
        Get
            Return SelectedObjects
        End Get
    End Property
    Public ReadOnly Property Selection As SecimListesi
        Get
            Return SelectedObjects
        End Get
    End Property
    Public ReadOnly Property Selecteds As SecimListesi
        Get
            Return SelectedObjects
        End Get
    End Property

    ''' <summary>Every entity of the current page (its layers' handles), with Add and DeselectAll.</summary>
    Public ReadOnly Property Entities As CizimNesneleri
        Get
            If _nesneler Is Nothing Then _nesneler = New CizimNesneleri(Me)
            Return _nesneler
        End Get
    End Property
    Public ReadOnly Property ObjIDs As List(Of IntPtr)
        Get
            Return Entities.Tumu()
        End Get
    End Property

    ''' <summary>Empties the selection and clears every entity's Selected flag; redraws when asked.</summary>
    Public Sub ClearSelection(Optional ByVal ciz As Boolean = True)
        For Each h As IntPtr In Entities.Tumu()
            Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
            If ent IsNot Nothing Then ent.Selected = False
        Next
        SelectedObjects.Clear()
        SecimDegisti()
        If ciz Then Redraw()
    End Sub
    Public Sub Selected_clearAll(Optional ByVal ciz As Boolean = True)
        ClearSelection(ciz)
    End Sub
    Public Sub clearselections()
        ClearSelection()
    End Sub
    Public Sub UnSelect()
        ClearSelection()
    End Sub
    Public Sub UnSelectAll()
        ClearSelection()
    End Sub

    ''' <summary>Selects every entity on the visible layers (True) or clears the selection (False).</summary>
    Public Sub SetSelectedAll(ByVal deger As Boolean)
        ClearSelection(False)
        If deger Then
            For Each h As IntPtr In Entities.Tumu(True)
                SelectedObjects.Add(CType(GCHandle.FromIntPtr(h).Target, Entity))
            Next
        End If
        SecimDegisti()
        Redraw()
    End Sub
    Public Sub SelectAllElements(ByVal deger As Boolean)
        SetSelectedAll(deger)
    End Sub

    ''' <summary>Takes the entities a command flagged Selected into the selection list.</summary>
    Public Sub Selected_Add()
        For Each h As IntPtr In Entities.Tumu()
            Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
            If ent IsNot Nothing AndAlso ent.Selected Then SelectedObjects.Add(ent)
        Next
        SecimDegisti()
        Redraw()
    End Sub
    Public Sub FinishAddToCollection()
        Selected_Add()
    End Sub
    Public Sub ReDrawEntites(ByVal ciz As Boolean)
        If ciz Then Redraw()
    End Sub

    ''' <summary>Deletes the selected entities (one undo step).</summary>
    Public Sub DeleteSelected()
        SelectedObjects.Invalidate()
        If SelectedObjects.Count = 0 Then Return
        UndoRedo.Add()
        For Each h As IntPtr In SelectedObjects.ToArray()
            Dim ent As Entity = CType(GCHandle.FromIntPtr(h).Target, Entity)
            ent.Selected = False
            ent._Layer.CollectionEntities.Remove(h)
            UndoRedo.Add(ent, Nothing, Nothing, UndoRedoEvent.Sil, UndoRedo.Sira)
        Next
        SelectedObjects.Clear()
        SecimDegisti()
        Redraw()
    End Sub

    ''' <summary>Shows the selection in the property window when it is open (Class1.PropertyForm).</summary>
    Public Sub SecimDegisti()
        Dim pf As PropForm = PropertyForm
        If pf Is Nothing OrElse Not pf.Visible Then Return
        pf.PropertyGridObjeArray = SelectedObjects.Entities.Cast(Of Object)().ToArray()
        pf.selectedObjects = pf.PropertyGridObjeArray
    End Sub

    ''' <summary>Pixels of pick tolerance turned into drawing units at the current zoom.</summary>
    Private Function Tolerans(ByVal piksel As Double) As Double
        Return piksel / SeciliSayfa.activeViewPort.ScaleFactor.X
    End Function

    ''' <summary>
    ''' The entity nearest to the point within the pick tolerance, on a visible, thawed layer (and of
    ''' SelectionMode's type when one is set), or Nothing.
    ''' </summary>
    Public Function NesneBul(ByVal pt As Vector) As Entity
        Dim enYakin As Entity = Nothing
        Dim enKucuk As Double = Tolerans(5)
        For Each h As IntPtr In Entities.Tumu(True)
            Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
            If Not Secilebilir(ent) Then Continue For
            Dim d As Double = Uzaklik(ent, pt)
            If d <= enKucuk Then
                enKucuk = d
                enYakin = ent
            End If
        Next
        Return enYakin
    End Function

    ''' <summary>
    ''' Selects by window: left to right takes the entities whose box lies inside, right to left those
    ''' whose box touches it; a point is taken when its place lies inside, in both directions.
    ''' </summary>
    Public Sub PencereIleSec(ByVal p1 As Vector, ByVal p2 As Vector)
        Dim kutu As New RectangleF(CSng(Math.Min(p1.X, p2.X)), CSng(Math.Min(p1.Y, p2.Y)), CSng(Math.Abs(p2.X - p1.X)), CSng(Math.Abs(p2.Y - p1.Y)))
        Dim icinde As Boolean = p2.X >= p1.X
        For Each h As IntPtr In Entities.Tumu(True)
            Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
            If Not Secilebilir(ent) Then Continue For
            Dim nokta = TryCast(ent, PointEnt)
            If nokta IsNot Nothing Then
                If kutu.Contains(CSng(nokta._x), CSng(nokta._y)) Then SelectedObjects.Add(ent)
                Continue For
            End If
            ent.BBoxupdate()
            If If(icinde, kutu.Contains(ent.BOundingBox), kutu.IntersectsWith(ent.BOundingBox)) Then SelectedObjects.Add(ent)
        Next
        SecimDegisti()
        Redraw()
    End Sub

    ''' <summary>Whether picking may take the entity: of SelectionMode's type when one is set, on the current layer when SelectOnlyCurrentLayer.</summary>
    Private Function Secilebilir(ByVal ent As Entity) As Boolean
        If ent Is Nothing Then Return False
        If SelectionMode <> 0 AndAlso ent.Type <> SelectionMode AndAlso ent.TypeAlt <> SelectionMode Then Return False
        Return Not SelectOnlyCurrentLayer OrElse ent._Layer Is CurrentLayer
    End Function

    ''' <summary>Distance from the point to the entity's outline (to a point's place; to its box for kinds without one).</summary>
    Private Shared Function Uzaklik(ByVal ent As Entity, ByVal p As Vector) As Double
        If TypeOf ent Is Line Then
            Dim ln = DirectCast(ent, Line)
            Return ParcaUzakligi(p, ln.StartPt, ln.EndPt)
        ElseIf TypeOf ent Is Circle Then
            Dim c = DirectCast(ent, Circle)
            Return Math.Abs((p - c.Center).Lenght - c._radius)
        ElseIf TypeOf ent Is Arc Then
            Dim a = DirectCast(ent, Arc)
            Dim aci As Double = Math.Atan2(p.Y - a.Center.Y, p.X - a.Center.X)
            Do While aci < a._StartAngle : aci += 2 * Math.PI : Loop
            If aci <= a._EndAngle Then Return Math.Abs((p - a.Center).Lenght - a._Radius)
            Dim bas = a.Center + New Vector(a._Radius * Math.Cos(a._StartAngle), a._Radius * Math.Sin(a._StartAngle))
            Dim son = a.Center + New Vector(a._Radius * Math.Cos(a._EndAngle), a._Radius * Math.Sin(a._EndAngle))
            Return Math.Min((p - bas).Lenght, (p - son).Lenght)
        ElseIf TypeOf ent Is PolyLineObj Then
            Dim pl = DirectCast(ent, PolyLineObj)
            If pl.Points Is Nothing Then Return Double.MaxValue
            Return CizgiUzakligi(p, pl.Points.Select(Function(v) v.Location).ToArray(), pl._Closed)
        ElseIf TypeOf ent Is Spline Then
            Return CizgiUzakligi(p, DirectCast(ent, Spline).vertexler, False)
        ElseIf TypeOf ent Is Ellipse Then
            Return CizgiUzakligi(p, DirectCast(ent, Ellipse).vertexler, False)
        ElseIf TypeOf ent Is PointEnt Then
            Dim n = DirectCast(ent, PointEnt)
            Return (p - New Vector(n._x, n._y)).Lenght
        End If
        ent.BBoxupdate()
        Dim k As RectangleF = ent.BOundingBox
        Dim dx As Double = Math.Max(Math.Max(k.Left - p.X, p.X - k.Right), 0)
        Dim dy As Double = Math.Max(Math.Max(k.Top - p.Y, p.Y - k.Bottom), 0)
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function

    Private Shared Function CizgiUzakligi(ByVal p As Vector, ByVal noktalar() As Vector, ByVal kapali As Boolean) As Double
        If noktalar Is Nothing OrElse noktalar.Length = 0 Then Return Double.MaxValue
        Dim d As Double = (p - noktalar(0)).Lenght
        For i = 1 To noktalar.Length - 1
            d = Math.Min(d, ParcaUzakligi(p, noktalar(i - 1), noktalar(i)))
        Next
        If kapali Then d = Math.Min(d, ParcaUzakligi(p, noktalar(noktalar.Length - 1), noktalar(0)))
        Return d
    End Function

    Private Shared Function ParcaUzakligi(ByVal p As Vector, ByVal a As Vector, ByVal b As Vector) As Double
        Dim ab As Vector = b - a
        Dim l2 As Double = ab.X * ab.X + ab.Y * ab.Y
        If l2 = 0 Then Return (p - a).Lenght
        Dim t As Double = Math.Max(0, Math.Min(1, ((p.X - a.X) * ab.X + (p.Y - a.Y) * ab.Y) / l2))
        Return Math.Sqrt((a.X + t * ab.X - p.X) ^ 2 + (a.Y + t * ab.Y - p.Y) ^ 2)
    End Function

#End Region

#Region "Undo"

    ''' <summary>The undo list over the current page's UndoRedoCollection (OV, UndoRedo, UndoStack and AcTransactions are its names).</summary>
    Public ReadOnly Property OV As GeriAlmaListesi
        Get
            If _geriAl Is Nothing Then _geriAl = New GeriAlmaListesi(Me)
            Return _geriAl
        End Get
    End Property
    Public ReadOnly Property UndoRedo As GeriAlmaListesi
        Get
            Return OV
        End Get
    End Property
    Public ReadOnly Property UndoStack As GeriAlmaListesi
        Get
            Return OV
        End Get
    End Property
    Public ReadOnly Property AcTransactions As GeriAlmaListesi
        Get
            Return OV
        End Get
    End Property

    Public Sub Undo()
        KomutIptal()
        OV.GeriAl()
    End Sub

    Public Sub Redo()
        KomutIptal()
        OV.Yinele()
    End Sub

#End Region

#Region "Command modes"

    ''' <summary>The entity type a part's command places next (with StartupAction) and the last one started.</summary>
    Public SelectedNewItem As Integer
    Public CommandMemory As Integer
    ''' <summary>Command modes the parts set around their own commands; only held here.</summary>
    Public CommandMode As Integer
    Public DrawingMode As EntityType
    Public CurrentState As EntityType
    Public CurrentStateType As EntityType
    Public DrawTag As Integer
    Public ActualZeminObjDrawType As ZeminSvgTip
    Public WorkingMode As DrawType
    Public SecimYapabilirMi As DrawType
    Public ActionMode As Boolean
    Public actionmodenew As Integer
    Public Selecting As Boolean
    Public IsEditModeActive As Boolean
    ''' <summary>Set while a part's pick command (the array's object pick) takes the clicks as selection.</summary>
    Public ArrayPickMode As Integer
    ''' <summary>When not 0, picking takes only entities of this type (Type or TypeAlt); SelectEntityType is its other name.</summary>
    Public SelectionMode As Integer
    Public Property SelectEntityType As Integer
        Get
            Return SelectionMode
        End Get
        Set(ByVal value As Integer)
            SelectionMode = value
        End Set
    End Property
    ''' <summary>When set, picking takes only entities on the current layer.</summary>
    Public SelectOnlyCurrentLayer As Boolean
    Public SelectOtherLayer As Integer
    ''' <summary>Points given to a command lie level or plumb with the one before (F8 turns it over).</summary>
    Public SetOrthoMode As Boolean
    ''' <summary>The entity type the main window's BtnAddEntites places next, and the TypeAlt it gets.</summary>
    Public ActiveDrawObject As Integer
    Public NextObjectType As Integer
    Public IsBlocksAttributesAreFixed As Boolean

    Public Sub FunctionKeyF8()
        SetOrthoMode = Not SetOrthoMode
    End Sub

    ''' <summary>A part's pick: the selection starts empty and the next clicks select (the filter text is the part's own).</summary>
    Public Sub SelectObject(ByVal filtre As String)
        ClearSelection()
        UserText("Nesne seçin")
    End Sub

    ''' <summary>Setting it True starts the drawing command of SelectedNewItem's entity type.</summary>
    Public Property StartupAction As Boolean
        Get
            Return _startupAction
        End Get
        Set(ByVal value As Boolean)
            _startupAction = value
            If value Then
                Dim k As Komut = TurunKomutu(SelectedNewItem)
                If k <> Komut.Yok Then KomutBaslat(k)
            End If
        End Set
    End Property

    ''' <summary>The drawing command placing an entity of the type (its Type value or its _yeni code).</summary>
    Public Shared Function TurunKomutu(ByVal tur As Integer) As Komut
        Select Case tur
            Case EntityType.Line, EntityType.Line_yeni : Return Komut.Cizgi
            Case EntityType.Ray, EntityType.Ray_yeni : Return Komut.Isin
            Case EntityType.XLine, EntityType.XLine_yeni : Return Komut.SonsuzCizgi
            Case EntityType.PolyLine, EntityType.PolyLine_yeni : Return Komut.CokluCizgi
            Case EntityType.Spline, EntityType.Spline_yeni : Return Komut.Egri
            Case EntityType.Circle, EntityType.Circle_yeni : Return Komut.Daire
            Case EntityType.Arc, EntityType.Arc_yeni : Return Komut.Yay
            Case EntityType.Ellipse, EntityType.Ellipse_yeni : Return Komut.Elips
            Case EntityType.Insert, EntityType.Insert_yeni : Return Komut.BlokEkle
        End Select
        Return Komut.Yok
    End Function

    ''' <summary>Starts the command of that name (a Komut name); other names start nothing.</summary>
    Public Sub ActObjCmd(ByVal ad As String)
        Dim k As Komut
        If [Enum].TryParse(ad, True, k) AndAlso k <> Komut.Tutamak Then
            KomutBaslat(k)
        Else
            UserText("Komut yok: " & ad)
        End If
    End Sub
    Public Sub PerformAction(ByVal ad As String)
        ActObjCmd(ad)
    End Sub
    Public Sub RunCommand(ByVal ad As String)
        ActObjCmd(ad)
    End Sub
    Public Sub cmd(ByVal ad As String)
        ActObjCmd(ad)
    End Sub

    ''' <summary>Shows a prompt in the main window's status bar.</summary>
    Public Sub UserText(ByVal metin As String)
        View.KomutMesajiGoster(metin)
    End Sub

    ''' <summary>Places a circle with this centre and radius on the current layer (the tangent-circle constructions' answers).</summary>
    Public Sub CiziliyorModunaGec(ByVal merkez As Vector, ByVal yaricap As Double)
        OV.Add()
        Dim c As New Circle(EntityType.Circle, GetGlID(), merkez, yaricap, CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight)
        Yerlestir(c)
        Redraw()
    End Sub

    ''' <summary>Inserts BlockInsertForm's block at the point picked next (the parts' InsertPoint and CreateBlock).</summary>
    Public Sub InsertPoint()
        KomutBaslat(Komut.BlokEkle)
    End Sub
    Public Sub CreateBlock()
        InsertPoint()
    End Sub

    ''' <summary>Inserts BlockInsertForm's block at its typed point, or at the point picked next when InsertScreen is set.</summary>
    Public Sub Insert()
        If BlockInsertForm.InsertScreen Then
            InsertPoint()
        Else
            OV.Add()
            BlokYerlestir(BlockInsertForm.BasePt)
        End If
    End Sub

    ''' <summary>The block at the point, with BlockInsertForm's scale and the rotation (degrees) kept on the shown form (Class1.InsertForm).</summary>
    Private Sub BlokYerlestir(ByVal pt As Vector)
        Dim bi As New BlockInsert(pt, BlockInsertForm.mBlkScale, New Vector(0, 0, InsertForm.BlkAngle), BlockInsertForm.BlockName, GetGlID(), CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight)
        Yerlestir(bi)
        Redraw()
    End Sub

#End Region

#Region "Commands"

    ''' <summary>The running command.</summary>
    Public ReadOnly Property AktifKomut As Komut
        Get
            Return _komut
        End Get
    End Property

    ''' <summary>Starts a command: drawing commands wait for points, editing commands for a selection first.</summary>
    Public Sub KomutBaslat(ByVal k As Komut)
        Temizle()
        _komut = k
        If k < Komut.Tasi Then CommandMemory = KomutunTuru(k)
        secimBekleniyor = k >= Komut.Tasi AndAlso k <= Komut.Aynala
        If secimBekleniyor Then
            SelectedObjects.Invalidate()
            secimBekleniyor = SelectedObjects.Count = 0
        End If
        Istem()
    End Sub

    Private Shared Function KomutunTuru(ByVal k As Komut) As Integer
        Select Case k
            Case Komut.Cizgi : Return EntityType.Line
            Case Komut.Isin : Return EntityType.Ray
            Case Komut.SonsuzCizgi : Return EntityType.XLine
            Case Komut.CokluCizgi, Komut.Dikdortgen : Return EntityType.PolyLine
            Case Komut.Egri : Return EntityType.Spline
            Case Komut.Daire : Return EntityType.Circle
            Case Komut.Yay : Return EntityType.Arc
            Case Komut.Elips : Return EntityType.Ellipse
            Case Komut.BlokEkle : Return EntityType.Insert
        End Select
        Return 0
    End Function

    ''' <summary>Ends the running command without placing anything more.</summary>
    Public Sub KomutIptal()
        Temizle()
        NextObjectType = 0
    End Sub

    Private Sub Temizle()
        _komut = Komut.Yok
        tiklananlar.Clear()
        pencereBasi = Nothing
        tutamakEnt = Nothing
        secimBekleniyor = False
        _startupAction = False
        UserText("")
        Redraw()
    End Sub

    ''' <summary>The prompt for the next input of the running command.</summary>
    Private Sub Istem()
        Dim n As Integer = tiklananlar.Count
        Dim metin As String = ""
        If secimBekleniyor Then
            metin = "Nesneleri seçin, sağ tık ile devam edin"
        Else
            Select Case _komut
                Case Komut.Cizgi, Komut.Isin, Komut.SonsuzCizgi
                    metin = If(n = 0, "İlk nokta", "Sonraki nokta (sağ tık: bitir)")
                Case Komut.CokluCizgi, Komut.Egri
                    metin = If(n = 0, "İlk nokta", "Sonraki nokta (sağ tık / Enter: bitir)")
                Case Komut.Dikdortgen
                    metin = If(n = 0, "İlk köşe", "Karşı köşe")
                Case Komut.Daire
                    metin = If(n = 0, "Merkez", "Yarıçap noktası")
                Case Komut.Yay
                    metin = CStr(Choose(n + 1, "Başlangıç noktası", "Yay üzerinde bir nokta", "Bitiş noktası"))
                Case Komut.Elips
                    metin = CStr(Choose(n + 1, "Merkez", "Büyük eksenin ucu", "Küçük eksen noktası"))
                Case Komut.BlokEkle
                    metin = "Ekleme noktası: " & BlockInsertForm.BlockName
                Case Komut.Tasi, Komut.Kopyala
                    metin = If(n = 0, "Taban noktası", "Hedef noktası")
                Case Komut.Dondur
                    metin = If(n = 0, "Dönme merkezi", "Açı noktası")
                Case Komut.Olcekle
                    metin = CStr(Choose(n + 1, "Taban noktası", "Referans noktası", "Yeni nokta"))
                Case Komut.Aynala
                    metin = If(n = 0, "Ayna ekseninin ilk noktası", "Ayna ekseninin ikinci noktası")
                Case Komut.Tutamak
                    metin = "Tutamağın yeni yeri"
            End Select
        End If
        UserText(metin)
    End Sub

    ''' <summary>
    ''' A click in the view at a drawing point. The left button gives the running command its next point,
    ''' snapped as the snap settings say (KenetNokta), or places an attribute definition awaiting it (or
    ''' picks, or starts/ends a selection window, or takes a grip); the right button ends the input of the
    ''' running command (or repeats the last drawing command). Shift with the left button takes a picked
    ''' entity out of the selection.
    ''' </summary>
    Public Sub NoktaTiklandi(ByVal pt As Vector, Optional ByVal sag As Boolean = False, Optional ByVal cikar As Boolean = False)
        pt = KomutNoktasi(pt)
        fareNoktasi = pt
        If sag Then
            GirisBitir()
            Return
        End If
        If ObjLib.AttributeForm.AttributeMode Then
            OznitelikYerlestir(pt)
            Return
        End If
        If _komut = Komut.Yok OrElse secimBekleniyor Then
            SecimTiklamasi(pt, cikar)
            Return
        End If
        If _komut = Komut.Tutamak Then
            OV.Add()
            tutamakEnt.MoveGripEnd(tutamakNo, tutamakNoktasi, pt)
            tutamakEnt.BBoxupdate()
            tutamakEnt.regen()
            _komut = Komut.Yok
            tutamakEnt = Nothing
            UserText("")
            Redraw()
            Return
        End If
        tiklananlar.Add(pt)
        NoktaIsle()
        Redraw()
    End Sub

    ''' <summary>The mouse moved to a drawing point: the previews follow it.</summary>
    Public Sub FareHareket(ByVal pt As Vector)
        fareNoktasi = KomutNoktasi(pt)
        If _komut <> Komut.Yok OrElse pencereBasi.HasValue Then Redraw()
    End Sub

    ''' <summary>With ortho mode on, a command's next point lies level or plumb with its last one.</summary>
    Private Function OrtoNokta(ByVal pt As Vector) As Vector
        If Not SetOrthoMode OrElse tiklananlar.Count = 0 OrElse _komut = Komut.Yok Then Return pt
        Dim son As Vector = tiklananlar(tiklananlar.Count - 1)
        If Math.Abs(pt.X - son.X) >= Math.Abs(pt.Y - son.Y) Then Return New Vector(pt.X, son.Y, pt.Z)
        Return New Vector(son.X, pt.Y, pt.Z)
    End Function

    ''' <summary>The last point given to the running command (a multiline's next segment starts there).</summary>
    Public Property LastPoint As Vector
        Get
            Return If(tiklananlar.Count > 0, tiklananlar(tiklananlar.Count - 1), fareNoktasi)
        End Get
        Set(ByVal value As Vector)
            If tiklananlar.Count > 0 Then tiklananlar(tiklananlar.Count - 1) = value Else fareNoktasi = value
        End Set
    End Property

    ''' <summary>Keys: Escape cancels, Enter ends the input, Delete deletes the selection, Ctrl+Z/Ctrl+Y undo and redo.</summary>
    Public Function TusBasildi(ByVal tus As Keys) As Boolean
        Select Case tus
            Case Keys.Escape
                If _komut = Komut.Yok AndAlso Not pencereBasi.HasValue Then ClearSelection(False)
                ' Escape also ends a part's pick (its type and layer filters go) and a definition awaiting its point.
                SelectionMode = 0
                SelectOnlyCurrentLayer = False
                ObjLib.AttributeForm.AttributeMode = False
                KomutIptal()
            Case Keys.Enter, Keys.Space
                GirisBitir()
            Case Keys.Delete
                DeleteSelected()
            Case Keys.F8
                FunctionKeyF8()
            Case Keys.Control Or Keys.Z
                Undo()
            Case Keys.Control Or Keys.Y
                Redo()
            Case Else
                Return False
        End Select
        Return True
    End Function

    Private Sub SecimTiklamasi(ByVal pt As Vector, ByVal cikar As Boolean)
        If pencereBasi.HasValue Then
            PencereIleSec(pencereBasi.Value, pt)
            pencereBasi = Nothing
            Return
        End If
        If _komut = Komut.Yok AndAlso TutamakAl(pt) Then Return
        Dim ent As Entity = NesneBul(pt)
        If ent Is Nothing Then
            pencereBasi = pt
        ElseIf cikar Then
            SelectedObjects.Cikar(ent)
        Else
            SelectedObjects.Add(ent)
        End If
        SecimDegisti()
        Redraw()
    End Sub

    ''' <summary>Starts dragging the grip of a selected entity that lies under the point.</summary>
    Private Function TutamakAl(ByVal pt As Vector) As Boolean
        Dim tol As Double = Tolerans(6)
        For Each h As IntPtr In SelectedObjects
            Dim ent As Entity = CType(GCHandle.FromIntPtr(h).Target, Entity)
            For Each t In Tutamaklar(ent)
                If (t.Value - pt).Lenght <= tol Then
                    tutamakEnt = ent
                    tutamakNo = t.Key
                    tutamakNoktasi = t.Value
                    _komut = Komut.Tutamak
                    Istem()
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' An entity's grips (number, point) for the kinds whose MoveGripEnd moves something: a line's
    ''' ends and middle, a text's insertion point, the points an entity keeps in GripPoints.
    ''' </summary>
    Public Shared Function Tutamaklar(ByVal ent As Entity) As List(Of KeyValuePair(Of Integer, Vector))
        Dim liste As New List(Of KeyValuePair(Of Integer, Vector))
        If TypeOf ent Is Line Then
            Dim ln = DirectCast(ent, Line)
            liste.Add(New KeyValuePair(Of Integer, Vector)(1, ln.StartPt))
            liste.Add(New KeyValuePair(Of Integer, Vector)(2, ln.EndPt))
            liste.Add(New KeyValuePair(Of Integer, Vector)(3, (ln.StartPt + ln.EndPt) / 2))
        ElseIf TypeOf ent Is TextObj Then
            liste.Add(New KeyValuePair(Of Integer, Vector)(0, DirectCast(ent, TextObj).Origin))
        ElseIf ent.GripPoints IsNot Nothing Then
            For i = 0 To ent.GripPoints.Length - 1
                liste.Add(New KeyValuePair(Of Integer, Vector)(i, ent.GripPoints(i)))
            Next
        End If
        Return liste
    End Function

    ''' <summary>Right button or Enter: ends the points of a polyline or spline, the selection of an editing command, or repeats the last drawing command.</summary>
    Public Sub GirisBitir()
        If secimBekleniyor Then
            SelectedObjects.Invalidate()
            If SelectedObjects.Count > 0 Then secimBekleniyor = False
            Istem()
            Return
        End If
        Select Case _komut
            Case Komut.Yok
                Dim k As Komut = TurunKomutu(CommandMemory)
                If k <> Komut.Yok Then KomutBaslat(k)
                Return
            Case Komut.CokluCizgi
                If tiklananlar.Count >= 2 Then
                    OV.Add()
                    Yerlestir(New PolyLineObj(EntityType.PolyLine, GetGlID(), Kosegenler(tiklananlar), False, CurrentLayer, YeniRenk(), False, CurrentLinetype, CurrentLineWeight))
                End If
            Case Komut.Egri
                If tiklananlar.Count >= 2 Then
                    OV.Add()
                    Yerlestir(New Spline(EntityType.Spline, GetGlID(), Kosegenler(tiklananlar), False, CurrentLayer, YeniRenk(), False, CurrentLinetype, CurrentLineWeight))
                End If
        End Select
        KomutIptal()
    End Sub

    Private Shared Function Kosegenler(ByVal noktalar As IEnumerable(Of Vector)) As PolylineVertex()
        Return noktalar.Select(Function(v) New PolylineVertex With {.Location = v}).ToArray()
    End Function

    ''' <summary>A new entity's colour: the current colour (ByLayer unless one is chosen).</summary>
    Private Function YeniRenk() As AciColor
        If CurrentColor.UseTrueColor Then Return New AciColor(CByte(CurrentColor.R), CByte(CurrentColor.G), CByte(CurrentColor.B))
        Return New AciColor(CShort(CurrentColor.Index))
    End Function

    ''' <summary>A new entity (its constructor already put it on its layer): box, display list, undo record.</summary>
    Private Sub Yerlestir(ByVal ent As Entity)
        If Not ent._Layer.CollectionEntities.Contains(ent.Handle) Then ent._Layer.CollectionEntities.Add(ent.Handle)
        If NextObjectType <> 0 AndAlso _komut <> Komut.Kopyala Then ent.TypeAlt = NextObjectType
        ent.regen()
        ent.BBoxupdate()
        OV.Add(ent, Nothing, Nothing, UndoRedoEvent.Yeni, OV.Sira)
    End Sub

    ''' <summary>The command has a new point: places the entity or runs the edit when it has enough.</summary>
    Private Sub NoktaIsle()
        Dim p = tiklananlar
        Dim n As Integer = p.Count
        Select Case _komut
            Case Komut.Cizgi, Komut.Isin, Komut.SonsuzCizgi
                If n < 2 OrElse (p(0) - p(1)).Lenght = 0 Then
                    If n = 2 Then p.RemoveAt(1)
                    Exit Select
                End If
                OV.Add()
                Select Case _komut
                    Case Komut.Cizgi : Yerlestir(New Line(p(0), p(1), EntityType.Line, GetGlID(), CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
                    Case Komut.Isin : Yerlestir(New RayLine(p(0), p(1), EntityType.Ray, GetGlID(), CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
                    Case Komut.SonsuzCizgi : Yerlestir(New ConstLine(p(0), p(1), EntityType.XLine, GetGlID(), CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
                End Select
                ' A line goes on from its end point; a ray and a construction line from the same start.
                If _komut = Komut.Cizgi Then p.RemoveAt(0) Else p.RemoveAt(1)
            Case Komut.Dikdortgen
                If n = 2 Then
                    OV.Add()
                    Dim koseler = {p(0), New Vector(p(1).X, p(0).Y), p(1), New Vector(p(0).X, p(1).Y)}
                    Dim pl As New PolyLineObj(EntityType.PolyLine, GetGlID(), Kosegenler(koseler), True, CurrentLayer, YeniRenk(), False, CurrentLinetype, CurrentLineWeight)
                    Yerlestir(pl)
                    KomutIptal()
                    Return
                End If
            Case Komut.Daire
                If n = 2 Then
                    OV.Add()
                    Yerlestir(New Circle(EntityType.Circle, GetGlID(), p(0), (p(1) - p(0)).Lenght, CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
                    KomutIptal()
                    Return
                End If
            Case Komut.Yay
                If n = 3 Then
                    Dim merkez As Vector, r As Single
                    If FindCircle_3Point(p(0), p(1), p(2), merkez, r) AndAlso r > 0 Then
                        Dim a0 As Double = AciBul(merkez, p(0)), a1 As Double = AciBul(merkez, p(1)), a2 As Double = AciBul(merkez, p(2))
                        ' Arcs run counter-clockwise from start to end; the middle point fixes which way round.
                        If Not AciArasinda(a1, a0, a2) Then
                            Dim t As Double = a0 : a0 = a2 : a2 = t
                        End If
                        OV.Add()
                        Yerlestir(New Arc(EntityType.Arc, GetGlID(), merkez, r, a0, a2, CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
                    End If
                    KomutIptal()
                    Return
                End If
            Case Komut.Elips
                If n = 3 Then
                    Dim a As Vector = p(1) - p(0)
                    Dim b As Double = ParcaUzakligi(p(2), p(0) - a * 1000000.0, p(0) + a * 1000000.0)
                    If a.Lenght > 0 AndAlso b > 0 Then
                        ' Ellipse keeps the whole major axis and the minor radius over it (its regenVertex).
                        OV.Add()
                        Yerlestir(New Ellipse(p(0), 0, 2 * Math.PI, a * 2, b / (2 * a.Lenght), EntityType.Ellipse, GetGlID(), CurrentLayer, YeniRenk(), CurrentLinetype, CurrentLineWeight))
                    End If
                    KomutIptal()
                    Return
                End If
            Case Komut.BlokEkle
                OV.Add()
                BlokYerlestir(p(0))
                KomutIptal()
                Return
            Case Komut.Tasi, Komut.Kopyala
                If n = 2 Then
                    Dim d As Vector = p(1) - p(0)
                    If _komut = Komut.Tasi Then SecimiTasi(d) Else SecimiKopyala(d)
                    KomutIptal()
                    Return
                End If
            Case Komut.Dondur
                If n = 2 Then
                    SecimiDondur(p(0), AciBul(p(0), p(1)))
                    KomutIptal()
                    Return
                End If
            Case Komut.Olcekle
                If n = 3 Then
                    Dim r0 As Double = (p(1) - p(0)).Lenght
                    If r0 > 0 Then SecimiOlcekle(p(0), (p(2) - p(0)).Lenght / r0)
                    KomutIptal()
                    Return
                End If
            Case Komut.Aynala
                If n = 2 Then
                    If (p(1) - p(0)).Lenght > 0 Then SecimiAynala(p(0), p(1))
                    KomutIptal()
                    Return
                End If
        End Select
        Istem()
    End Sub

    Private Shared Function AciBul(ByVal merkez As Vector, ByVal p As Vector) As Double
        Dim a As Double = Math.Atan2(p.Y - merkez.Y, p.X - merkez.X)
        If a < 0 Then a += 2 * Math.PI
        Return a
    End Function

    ''' <summary>Whether angle a lies on the counter-clockwise way from bas to son.</summary>
    Private Shared Function AciArasinda(ByVal a As Double, ByVal bas As Double, ByVal son As Double) As Boolean
        Dim tur As Double = 2 * Math.PI
        Return ((a - bas + tur) Mod tur) <= ((son - bas + tur) Mod tur)
    End Function

    ''' <summary>The selected entities (invalid handles dropped).</summary>
    Private Function Secilenler() As List(Of Entity)
        SelectedObjects.Invalidate()
        Return SelectedObjects.Select(Function(h) CType(GCHandle.FromIntPtr(h).Target, Entity)).ToList()
    End Function

    ''' <summary>Moves the selection by d (MoveEnd of each entity), one undo step.</summary>
    Public Sub SecimiTasi(ByVal d As Vector)
        OV.Add()
        For Each ent In Secilenler()
            ent.MoveEnd(d.X, d.Y, d.Z)
            ent.BBoxupdate()
            ent.regen()
            OV.Add(ent, d, Nothing, UndoRedoEvent.Tasi, OV.Sira)
        Next
        Redraw()
    End Sub

    ''' <summary>Copies the selection moved by d (each entity's Clone on its layer), one undo step; the copies become the selection.</summary>
    Public Sub SecimiKopyala(ByVal d As Vector)
        Dim kaynaklar = Secilenler()
        ClearSelection(False)
        OV.Add()
        For Each ent In kaynaklar
            Dim kopya As Entity = Nothing
            ent.Clone(kopya)
            kopya.ID = GetGlID()
            kopya.Selected = False
            kopya.Handle = GCHandle.ToIntPtr(GCHandle.Alloc(kopya))
            kopya.MoveEnd(d.X, d.Y, d.Z)
            Yerlestir(kopya)
            SelectedObjects.Add(kopya)
        Next
        SecimDegisti()
        Redraw()
    End Sub

    ''' <summary>Turns the selection about the point by aci radians (RotateEnd about Z), one undo step.</summary>
    Public Sub SecimiDondur(ByVal merkez As Vector, ByVal aci As Double)
        OV.Add()
        For Each ent In Secilenler()
            ent.RotateEnd(merkez, New Vector(0, 0, 1), aci)
            ent.BBoxupdate()
            ent.regen()
            OV.Add(ent, merkez, Nothing, UndoRedoEvent.Dondur, OV.Sira, aci)
        Next
        Redraw()
    End Sub

    ''' <summary>Scales the selection about the point by the factor (ScaleEnd), one undo step.</summary>
    Public Sub SecimiOlcekle(ByVal taban As Vector, ByVal carpan As Double)
        OV.Add()
        For Each ent In Secilenler()
            ent.ScaleEnd(taban, New Vector(carpan, carpan, carpan))
            ent.BBoxupdate()
            ent.regen()
            OV.Add(ent, taban, Nothing, UndoRedoEvent.Olcekle, OV.Sira, 0, New Vector(carpan, carpan, carpan))
        Next
        Redraw()
    End Sub

    ''' <summary>Mirrors the selection about the line p1-p2 (MirrorEnd), one undo step.</summary>
    Public Sub SecimiAynala(ByVal p1 As Vector, ByVal p2 As Vector)
        OV.Add()
        For Each ent In Secilenler()
            ent.MirrorEnd(p1, p2)
            ent.BBoxupdate()
            ent.regen()
            OV.Add(ent, p1, Nothing, UndoRedoEvent.Aynala, OV.Sira, 0, p2)
        Next
        Redraw()
    End Sub

#End Region

#Region "Preview"

    ''' <summary>
    ''' Drawn by the view after the entities: the selection highlighted with its grips, the window being
    ''' dragged, and the running command's preview (the entities' own Move/Rotate/Mirror/MoveGrip previews,
    ''' a spline's EkrandaCizim, rubber lines for the rest).
    ''' </summary>
    Public Sub KomutOnizleme()
        Dim fare As Vector = fareNoktasi
        Gl.glEnable(Gl.GL_LINE_STIPPLE)
        Gl.glLineStipple(1, &HF0F0S)
        Gl.glColor3f(1, 1, 0)
        Dim secililer = Secilenler()
        For Each ent In secililer
            View.EntityCiz(ent)
        Next
        Gl.glDisable(Gl.GL_LINE_STIPPLE)
        Gl.glPointSize(7)
        Gl.glColor3f(0.2F, 0.4F, 1)
        Gl.glBegin(Gl.GL_POINTS)
        For Each ent In secililer
            For Each t In Tutamaklar(ent)
                Gl.glVertex3d(t.Value.X, t.Value.Y, 0)
            Next
        Next
        Gl.glEnd()
        If pencereBasi.HasValue Then
            Dim a As Vector = pencereBasi.Value
            Gl.glColor3f(0.3F, 0.8F, 0.3F)
            Gl.glBegin(Gl.GL_LINE_LOOP)
            Gl.glVertex3d(a.X, a.Y, 0) : Gl.glVertex3d(fare.X, a.Y, 0) : Gl.glVertex3d(fare.X, fare.Y, 0) : Gl.glVertex3d(a.X, fare.Y, 0)
            Gl.glEnd()
        End If
        If _komut = Komut.Yok OrElse secimBekleniyor Then Return
        Gl.glColor3f(1, 1, 1)
        Dim p = tiklananlar
        Select Case _komut
            Case Komut.Tutamak
                View.EntityCiz(tutamakEnt, Sub() tutamakEnt.MoveGrip(tutamakNo, tutamakNoktasi, fare))
            Case Komut.Tasi, Komut.Kopyala
                If p.Count = 1 Then
                    Dim d As Vector = fare - p(0)
                    For Each ent In secililer
                        View.EntityCiz(ent, Sub() ent.Move(d.X, d.Y, d.Z))
                    Next
                End If
            Case Komut.Dondur
                If p.Count = 1 Then
                    For Each ent In secililer
                        View.EntityCiz(ent, Sub() ent.Rotate(p(0), New Vector(0, 0, 1), AciBul(p(0), fare)))
                    Next
                End If
            Case Komut.Aynala
                If p.Count = 1 AndAlso (fare - p(0)).Lenght > 0 Then
                    For Each ent In secililer
                        View.EntityCiz(ent, Sub() ent.Mirror(p(0), fare))
                    Next
                End If
            Case Komut.Egri
                If p.Count >= 1 Then
                    Dim taslak As New Spline With {.MyLineType = CurrentLinetype, ._Layer = CurrentLayer}
                    Dim noktalar = New List(Of Vector) From {p(0)}
                    noktalar.AddRange(p)
                    taslak.EkrandaCizim(Kosegenler(noktalar), fare)
                End If
            Case Komut.Daire
                If p.Count = 1 Then CemberCiz(p(0), (fare - p(0)).Lenght)
            Case Komut.Dikdortgen
                If p.Count = 1 Then
                    Gl.glBegin(Gl.GL_LINE_LOOP)
                    Gl.glVertex3d(p(0).X, p(0).Y, 0) : Gl.glVertex3d(fare.X, p(0).Y, 0) : Gl.glVertex3d(fare.X, fare.Y, 0) : Gl.glVertex3d(p(0).X, fare.Y, 0)
                    Gl.glEnd()
                End If
        End Select
        If _komut <> Komut.Tutamak AndAlso _komut <> Komut.Dikdortgen AndAlso _komut <> Komut.Egri AndAlso p.Count > 0 Then
            ' A rubber line through the clicked points to the mouse.
            Gl.glBegin(Gl.GL_LINE_STRIP)
            For Each v In p
                Gl.glVertex3d(v.X, v.Y, 0)
            Next
            Gl.glVertex3d(fare.X, fare.Y, 0)
            Gl.glEnd()
        End If
    End Sub

    Private Shared Sub CemberCiz(ByVal merkez As Vector, ByVal r As Double)
        Gl.glBegin(Gl.GL_LINE_LOOP)
        For i = 0 To 71
            Gl.glVertex3d(merkez.X + r * Math.Cos(i * Math.PI / 36), merkez.Y + r * Math.Sin(i * Math.PI / 36), 0)
        Next
        Gl.glEnd()
    End Sub

#End Region

    ''' <summary>The current line type scale under the names the entity constructors read it by.</summary>
    Public ReadOnly Property CD As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property EntitiesCet As DrawingDocument
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Currentlinetypescale As Double
        Get
            Return SeciliSayfa.ActiveLineTypeScale
        End Get
    End Property
    Public ReadOnly Property DAteScale As Double
        Get
            Return SeciliSayfa.ActiveLineTypeScale
        End Get
    End Property
    ''' <summary>The document under the name a construction line reads its line type scale (LineWeight) and layers by.</summary>
    Public ReadOnly Property drawing1 As CizimOlcegi
        Get
            Return New CizimOlcegi(Me)
        End Get
    End Property
    ''' <summary>Whether block inserts draw their members with their own line weights (off: the view's thin lines).</summary>
    Public KalinlikGoster As Boolean
    ''' <summary>The attribute definitions and the installed images under the names a block insert reads them by as it draws.</summary>
    Public ReadOnly Property layouts As KeyedTable(Of AttributeStructure)
        Get
            Return Attributs
        End Get
    End Property
    Public ReadOnly Property imagebase As KeyedTable(Of InstalledImageStructure)
        Get
            Return InstalledImages
        End Get
    End Property
    ''' <summary>Segments a spline without a display list (a preview) is drawn with; 0 would give 4.</summary>
    Public VertexSegmentNo As Integer = segmentsayisi

End Class

''' <summary>The drawing as a construction line reads it: its line type scale, under the name LineWeight, and its layers.</summary>
Public Class CizimOlcegi
    Private ReadOnly doc As DrawingDocument

    Public Sub New(ByVal doc As DrawingDocument)
        Me.doc = doc
    End Sub

    Public ReadOnly Property LineWeight As Double
        Get
            Return doc.SeciliSayfa.ActiveLineTypeScale
        End Get
    End Property

    Public ReadOnly Property layers As KeyedTable(Of Layers)
        Get
            Return doc.Layers
        End Get
    End Property

End Class

''' <summary>
''' The selection: handles of the selected entities. Adding an entity sets its Selected flag (the parts
''' test that flag as they walk the layers), taking it out clears it.
''' </summary>
Public Class SecimListesi
    Inherits List(Of IntPtr)

    Public Overloads Sub Add(ByVal ent As Entity)
        ent.Selected = True
        If Not Contains(ent.Handle) Then MyBase.Add(ent.Handle)
    End Sub

    ''' <summary>Adds an entity by its handle.</summary>
    Public Overloads Sub Add(ByVal h As IntPtr)
        Add(CType(GCHandle.FromIntPtr(h).Target, Entity))
    End Sub
    Public Sub AddUUID(ByVal h As IntPtr)
        Add(h)
    End Sub

    Public Function FindID(ByVal h As IntPtr) As Boolean
        Return Contains(h)
    End Function

    Public Sub Cikar(ByVal ent As Entity)
        ent.Selected = False
        Remove(ent.Handle)
    End Sub

    ''' <summary>Drops the handles whose entity is no longer flagged Selected or no longer on a layer.</summary>
    Public Sub Invalidate()
        RemoveAll(Function(h)
                      Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
                      Return ent Is Nothing OrElse Not ent.Selected OrElse ent._Layer Is Nothing OrElse Not ent._Layer.CollectionEntities.Contains(h)
                  End Function)
    End Sub

    ''' <summary>The selected entities themselves.</summary>
    Public ReadOnly Property Entities As List(Of Entity)
        Get
            Return Me.Select(Function(h) CType(GCHandle.FromIntPtr(h).Target, Entity)).ToList()
        End Get
    End Property

End Class

''' <summary>
''' The entities of the document's current page: For Each gives every handle on its layers; Add records a
''' new entity for undo (and puts it on its layer); DeselectAll clears the selection.
''' </summary>
Public Class CizimNesneleri
    Implements IEnumerable

    Private ReadOnly doc As DrawingDocument

    Public Sub New(ByVal doc As DrawingDocument)
        Me.doc = doc
    End Sub

    ''' <summary>Every entity handle of the page; only those on visible, thawed layers when asked.</summary>
    Public Function Tumu(Optional ByVal gorunenler As Boolean = False) As List(Of IntPtr)
        Dim liste As New List(Of IntPtr)
        For Each lay As Layers In doc.Layers.Values
            If gorunenler AndAlso (Not lay.IsVisible OrElse lay.isFrozen) Then Continue For
            liste.AddRange(lay.CollectionEntities)
        Next
        Return liste
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Tumu().GetEnumerator()
    End Function

    Public Sub DeselectAll(Optional ByVal ciz As Boolean = True)
        doc.ClearSelection(ciz)
    End Sub

    ''' <summary>A new (or changed) entity: on its layer, and recorded in the undo list under the open step.</summary>
    Public Sub Add(ByVal ent As Entity, ByVal refPt As Object, ByVal obj2 As Object, ByVal olay As UndoRedoEvent, ByVal yer As Object)
        If olay = UndoRedoEvent.Yeni AndAlso Not ent._Layer.CollectionEntities.Contains(ent.Handle) Then ent._Layer.CollectionEntities.Add(ent.Handle)
        doc.OV.Add(ent, If(refPt Is Nothing, New Vector, CType(refPt, Vector)), obj2, olay, doc.OV.Sira)
    End Sub

End Class

''' <summary>
''' The undo list: each record (EventItem) goes into the current page's UndoRedoCollection under its own
''' number (index) and the number of the step it belongs to (No); the page's UndoRedoDuzey is the last
''' step done. Add() opens a step; Add(entity, point, object, event, step) records what a step did to an
''' entity; GeriAl undoes the last step and Yinele does it again.
''' </summary>
Public Class GeriAlmaListesi

    Private ReadOnly doc As DrawingDocument
    Private sonKayit As Integer

    Public Sub New(ByVal doc As DrawingDocument)
        Me.doc = doc
    End Sub

    Private ReadOnly Property Sayfa As SayfaStructure
        Get
            Return doc.SeciliSayfa
        End Get
    End Property

    ''' <summary>The number of the open step (the entities pass it back with their records).</summary>
    Public ReadOnly Property Sira As Integer
        Get
            Return Sayfa.UndoRedoDuzey
        End Get
    End Property
    Public ReadOnly Property Last_act_index As Integer
        Get
            Return Sira
        End Get
    End Property
    Public ReadOnly Property UndoIndex As Integer
        Get
            Return Sira
        End Get
    End Property

    ''' <summary>Opens a new step; the steps undone before it can no longer be redone.</summary>
    Public Sub Add()
        For Each anahtar In Sayfa.UndoRedoCollection.Where(Function(kv) kv.Value.No > Sayfa.UndoRedoDuzey).Select(Function(kv) kv.Key).ToList()
            Sayfa.UndoRedoCollection.Remove(anahtar)
        Next
        Sayfa.UndoRedoDuzey = Sayfa.UndoRedoCollection.Values.Select(Function(k) k.No).DefaultIfEmpty(0).Max() + 1
    End Sub

    ''' <summary>
    ''' Records what the step did to the entity: created, deleted, moved by refPt, one end of a line
    ''' moved by refPt, turned by aci about refPt, scaled by refPt2 about refPt, mirrored about refPt-refPt2.
    ''' </summary>
    Public Sub Add(ByVal ent As Entity, ByVal refPt As Vector, ByVal obj2 As Object, ByVal olay As UndoRedoEvent, ByVal sira As Integer,
                   Optional ByVal aci As Double = 0, Optional ByVal refPt2 As Vector = Nothing)
        If sira < 1 Then
            Add()
            sira = Sira
        End If
        sonKayit += 1
        Dim kayit As New EventItem With {.EventType = olay, .ObjeType = ent.Type, .ObjeLayer = ent._Layer.Name, .ObjeID = ent.Handle,
            .DegisenObje2 = obj2, .RefPt = refPt, .RefPt2 = refPt2, .Angle = aci, .No = sira, .index = sonKayit}
        Sayfa.UndoRedoCollection.Add(sonKayit.ToString(), kayit)
    End Sub
    Public Sub AddUndo(ByVal ent As Entity, ByVal refPt As Vector, ByVal obj2 As Object, ByVal olay As UndoRedoEvent, ByVal sira As Integer)
        Add(ent, refPt, obj2, olay, sira)
    End Sub

    ''' <summary>A grip or point picked on an entity: the entity joins the selection.</summary>
    Public Sub AddEnt2Select(ByVal secim As SecimInfo)
        If secim IsNot Nothing AndAlso secim.ObjeNo <> IntPtr.Zero Then doc.SelectedObjects.Add(secim.ObjeNo)
    End Sub

    ''' <summary>Undoes the last step done (its records in reverse order).</summary>
    Public Function GeriAl() As Boolean
        Dim adim As Integer = Sayfa.UndoRedoDuzey
        If adim < 1 Then Return False
        For Each kayit In Sayfa.UndoRedoCollection.Values.Where(Function(k) k.No = adim).OrderByDescending(Function(k) k.index).ToList()
            Uygula(kayit, True)
        Next
        Sayfa.UndoRedoDuzey = adim - 1
        doc.SelectedObjects.Invalidate()
        doc.SecimDegisti()
        doc.Redraw()
        Return True
    End Function

    ''' <summary>Does the next undone step again.</summary>
    Public Function Yinele() As Boolean
        Dim adim As Integer = Sayfa.UndoRedoDuzey + 1
        Dim kayitlar = Sayfa.UndoRedoCollection.Values.Where(Function(k) k.No = adim).OrderBy(Function(k) k.index).ToList()
        If kayitlar.Count = 0 Then Return False
        For Each kayit In kayitlar
            Uygula(kayit, False)
        Next
        Sayfa.UndoRedoDuzey = adim
        doc.SelectedObjects.Invalidate()
        doc.SecimDegisti()
        doc.Redraw()
        Return True
    End Function

    ''' <summary>Takes back (geri) or does again one record through the entity's own methods.</summary>
    Private Sub Uygula(ByVal kayit As EventItem, ByVal geri As Boolean)
        Dim ent As Entity = TryCast(GCHandle.FromIntPtr(kayit.ObjeID).Target, Entity)
        If ent Is Nothing Then Return
        Dim yon As Double = If(geri, -1, 1)
        Dim d As Vector = kayit.RefPt * yon
        Select Case kayit.EventType
            Case UndoRedoEvent.Yeni, UndoRedoEvent.Sil
                Dim ekle As Boolean = (kayit.EventType = UndoRedoEvent.Yeni) Xor geri
                ent._Layer.CollectionEntities.Remove(ent.Handle)
                If ekle Then
                    ent._Layer.CollectionEntities.Add(ent.Handle)
                Else
                    ent.Selected = False
                End If
            Case UndoRedoEvent.Tasi
                ent.MoveEnd(d.X, d.Y, d.Z)
            Case UndoRedoEvent.StartPt
                Dim ln = DirectCast(ent, Line)
                ln.StartPt = ln.StartPt + d
            Case UndoRedoEvent.EndPt
                Dim ln = DirectCast(ent, Line)
                ln.EndPt = ln.EndPt + d
            Case UndoRedoEvent.Dondur
                ent.RotateEnd(kayit.RefPt, New Vector(0, 0, 1), kayit.Angle * yon)
            Case UndoRedoEvent.Olcekle
                Dim f As Vector = kayit.RefPt2
                ent.ScaleEnd(kayit.RefPt, If(geri, New Vector(1 / f.X, 1 / f.Y, 1 / f.Z), f))
            Case UndoRedoEvent.Aynala
                ent.MirrorEnd(kayit.RefPt, kayit.RefPt2)
        End Select
        ent.BBoxupdate()
        ent.regen()
    End Sub

End Class
