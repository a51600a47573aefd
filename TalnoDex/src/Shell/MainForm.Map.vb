Imports System.Runtime.InteropServices

''' <summary>
''' The web map in the main window: the "Harita" page of MainTab with the map's tool strip (map on/off,
''' map type, elevation provider, elevation, profile, route, place search, KML export and the network
''' text importers), a status label for the map, and the map control state the route job uses (aMap).
''' </summary>
Partial Class MainForm

    Friend WithEvents HaritaPage As System.Windows.Forms.TabPage
    Public WithEvents MapToolStrip As HaritaAracCubugu
    Friend WithEvents HaritaButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripComboBoxMapType As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents YukseklikSaglayiciCombo As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents YukseklikButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProfilButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RotaButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AraButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents KmlButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents IceAktarButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents OghatMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AghatMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrafoMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TasksMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HaritaDurumLabel As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>The open document (a point checks it before drawing).</summary>
    Public ReadOnly Property ActiveDoc As DrawingDocument
        Get
            Return _doc
        End Get
    End Property

    ''' <summary>The map control's state (its route).</summary>
    Public ReadOnly aMap As New HaritaKontrolu

    Private Sub HaritaOlustur()
        Me.HaritaPage = New System.Windows.Forms.TabPage()
        Me.MapToolStrip = New HaritaAracCubugu()
        Me.HaritaButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripComboBoxMapType = Me.MapToolStrip.ToolStripComboBoxMapType
        Me.YukseklikSaglayiciCombo = New System.Windows.Forms.ToolStripComboBox()
        Me.YukseklikButton = New System.Windows.Forms.ToolStripButton()
        Me.ProfilButton = New System.Windows.Forms.ToolStripButton()
        Me.RotaButton = New System.Windows.Forms.ToolStripButton()
        Me.AraButton = New System.Windows.Forms.ToolStripButton()
        Me.KmlButton = New System.Windows.Forms.ToolStripButton()
        Me.IceAktarButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OghatMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.AghatMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrafoMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TasksMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.HaritaDurumLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.HaritaPage.SuspendLayout()
        Me.MapToolStrip.SuspendLayout()
        '
        'HaritaPage
        '
        Me.HaritaPage.Controls.Add(Me.MapToolStrip)
        Me.HaritaPage.Name = "HaritaPage"
        Me.HaritaPage.Text = "Harita"
        Me.HaritaPage.UseVisualStyleBackColor = True
        '
        'MapToolStrip
        '
        Me.MapToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HaritaButton, Me.ToolStripComboBoxMapType, Me.YukseklikSaglayiciCombo, Me.YukseklikButton, Me.ProfilButton, Me.RotaButton, Me.AraButton, Me.KmlButton, Me.IceAktarButton})
        Me.MapToolStrip.Name = "MapToolStrip"
        '
        'HaritaButton
        '
        Me.HaritaButton.CheckOnClick = True
        Me.HaritaButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.HaritaButton.Name = "HaritaButton"
        Me.HaritaButton.Text = "Harita"
        '
        'ToolStripComboBoxMapType
        '
        Me.ToolStripComboBoxMapType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBoxMapType.Name = "ToolStripComboBoxMapType"
        Me.ToolStripComboBoxMapType.Size = New System.Drawing.Size(140, 23)
        '
        'YukseklikSaglayiciCombo
        '
        Me.YukseklikSaglayiciCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.YukseklikSaglayiciCombo.Name = "YukseklikSaglayiciCombo"
        Me.YukseklikSaglayiciCombo.Size = New System.Drawing.Size(110, 23)
        '
        'YukseklikButton
        '
        Me.YukseklikButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.YukseklikButton.Name = "YukseklikButton"
        Me.YukseklikButton.Text = "Yükseklik"
        '
        'ProfilButton
        '
        Me.ProfilButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ProfilButton.Name = "ProfilButton"
        Me.ProfilButton.Text = "Profil"
        '
        'RotaButton
        '
        Me.RotaButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.RotaButton.Name = "RotaButton"
        Me.RotaButton.Text = "Rota"
        '
        'AraButton
        '
        Me.AraButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.AraButton.Name = "AraButton"
        Me.AraButton.Text = "Yer ara"
        '
        'KmlButton
        '
        Me.KmlButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.KmlButton.Name = "KmlButton"
        Me.KmlButton.Text = "KML"
        '
        'IceAktarButton
        '
        Me.IceAktarButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.IceAktarButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OghatMenu, Me.AghatMenu, Me.TrafoMenu, Me.TasksMenu})
        Me.IceAktarButton.Name = "IceAktarButton"
        Me.IceAktarButton.Text = "İçe aktar"
        '
        'OghatMenu
        '
        Me.OghatMenu.Name = "OghatMenu"
        Me.OghatMenu.Text = "OG hat..."
        '
        'AghatMenu
        '
        Me.AghatMenu.Name = "AghatMenu"
        Me.AghatMenu.Text = "AG hat..."
        '
        'TrafoMenu
        '
        Me.TrafoMenu.Name = "TrafoMenu"
        Me.TrafoMenu.Text = "OG/AG trafo..."
        '
        'TasksMenu
        '
        Me.TasksMenu.Name = "TasksMenu"
        Me.TasksMenu.Text = "Görev noktaları..."
        '
        'HaritaDurumLabel
        '
        Me.HaritaDurumLabel.Name = "HaritaDurumLabel"
        Me.HaritaDurumLabel.Spring = True
        Me.HaritaDurumLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        Me.MainTab.Controls.Add(Me.HaritaPage)
        Me.StatusStrip1.Items.Add(Me.HaritaDurumLabel)
        Me.MapToolStrip.ResumeLayout(False)
        Me.MapToolStrip.PerformLayout()
        Me.HaritaPage.ResumeLayout(False)
        Me.HaritaPage.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the map page and loads the map: setcadmapclass.objeata with the main window (and no
    ''' document yet) reads MapProviders.ini from the start folder; the providers fill the map type
    ''' and elevation lists. Needs the view's GL context current.
    ''' </summary>
    Public Sub HaritaYukle()
        HaritaOlustur()
        Dim harita As New setcadmapclass()
        Map = harita
        View.Harita = harita
        harita.objeata(Class1.ActiveDoc1, Me)
        For Each saglayici As MapProviderClass In setcadmapclass.MapProviderClassCollection
            ToolStripComboBoxMapType.Items.Add(saglayici.Title & "," & saglayici.MapType)
        Next
        For Each saglayici As MapElevationClass In setcadmapclass.MapElevationClassCollection
            YukseklikSaglayiciCombo.Items.Add(saglayici.Title)
        Next
        If YukseklikSaglayiciCombo.Items.Count > 0 Then YukseklikSaglayiciCombo.SelectedIndex = 0
    End Sub

    Private Sub HaritaHatasiGoster(ByVal mesaj As String)
        HaritaButton.Checked = False
        HaritaDurumLabel.Text = "Harita: " & mesaj
    End Sub

    Private Sub View_HaritaHatasi(ByVal mesaj As String) Handles View.HaritaHatasi
        HaritaHatasiGoster(mesaj)
    End Sub

    Private Sub HaritaButton_CheckedChanged(sender As Object, e As EventArgs) Handles HaritaButton.CheckedChanged
        View.HaritaAcik = HaritaButton.Checked
        View.Invalidate()
    End Sub

    Private Sub ToolStripComboBoxMapType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBoxMapType.SelectedIndexChanged
        Try
            setcadmapclass.MapTypeChange(ToolStripComboBoxMapType.Text, False)
        Catch ex As Exception
            HaritaHatasiGoster(ex.Message)
        End Try
    End Sub

    Private Sub YukseklikSaglayiciCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles YukseklikSaglayiciCombo.SelectedIndexChanged
        setcadmapclass.MapElevationChange(YukseklikSaglayiciCombo.Text, False)
    End Sub

    ''' <summary>Heights from the elevation provider for the selected polylines' vertices.</summary>
    Private Sub YukseklikButton_Click(sender As Object, e As EventArgs) Handles YukseklikButton.Click
        setcadmapclass.MapElevationUpdate()
    End Sub

    ''' <summary>A distance-height profile drawn for each selected polyline.</summary>
    Private Sub ProfilButton_Click(sender As Object, e As EventArgs) Handles ProfilButton.Click
        For Each ent In SeciliNesneler().Where(Function(n) n.Type = EntityType.PolyLineObj).ToList()
            setcadmapclass.MapMakeProfile(ent)
        Next
        _doc.Redraw()
    End Sub

    ''' <summary>
    ''' A route through the selected symbols (the start marker first, as Map_get_selected_points
    ''' orders them): first to last, the others as via points. The route comes back as distance and
    ''' time on the status line and as a polyline on the route's layer.
    ''' </summary>
    Private Sub RotaButton_Click(sender As Object, e As EventArgs) Handles RotaButton.Click
        Dim noktalar = setcadmapclass.Map_get_selected_points()
        If noktalar.Count < 2 Then
            HaritaDurumLabel.Text = "Rota: en az iki sembol seçin"
            Return
        End If
        ' The points come as (longitude, latitude); the route asks for (latitude, longitude).
        Dim rota As New HaritaRotasi With {.getOrigin = New Vector(noktalar(0).Y, noktalar(0).X), .getDestination = New Vector(noktalar.Last().Y, noktalar.Last().X)}
        For i = 1 To noktalar.Count - 2
            rota.getViaPoints.Add(New Vector(noktalar(i).Y, noktalar(i).X))
        Next
        aMap.getRoute = rota
        Dim sonuc As String = setcadmapclass.Map_get_Route_google("")
        If sonuc Is Nothing Then Return
        HaritaDurumLabel.Text = "Rota: " & sonuc
        If aMap.getRoute.getVectors.Count > 1 Then
            Dim kose(aMap.getRoute.getVectors.Count - 1) As PolylineVertex
            For i = 0 To kose.Length - 1
                kose(i).Location = aMap.getRoute.getVectors(i)
            Next
            Dim katman As Layers = _doc.getDatabase.getLayers.add(setcadmapclass.MAP_LAYER)
            Dim cizgi As New PolyLineObj(EntityType.PolyLineObj, GetGlID(), kose, False, katman, New AciColor(256), False, _doc.CurrentLinetype)
            cizgi.regen()
            _doc.Redraw()
        End If
    End Sub

    Private Sub AraButton_Click(sender As Object, e As EventArgs) Handles AraButton.Click
        setcadmapclass.mapsearchFormShow(Cursor.Position)
    End Sub

    Private Sub KmlButton_Click(sender As Object, e As EventArgs) Handles KmlButton.Click
        Using dlg As New SaveFileDialog With {.Filter = "KML|*.kml", .DefaultExt = "kml"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then setcadmapclass.SaveMapCoordtoKML(dlg.FileName)
        End Using
    End Sub

    Private Sub IceAktarMenu_Click(sender As Object, e As EventArgs) Handles OghatMenu.Click, AghatMenu.Click, TrafoMenu.Click, TasksMenu.Click
        Using dlg As New OpenFileDialog With {.Filter = "Metin dosyaları|*.txt;*.csv|Tüm dosyalar|*.*"}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            Dim sembol As String = ""
            If sender Is TrafoMenu Then
                sembol = InputBox("Trafo sembolünün blok adı", TrafoMenu.Text, If(_doc.Blocks.Count > 0, _doc.Blocks.Keys.First(), ""))
                If sembol = "" Then Return
            End If
            HaritaIceAktar(CType(sender, ToolStripItem), dlg.FileName, sembol)
        End Using
    End Sub

    ''' <summary>
    ''' Reads a network text file with the importer the menu item names (OG hat: OpenOGHAT, AG hat:
    ''' OpenAGHAT, trafo: open_OGAGTRAFO with the symbol's block, görev noktaları: OpenTASKS in the
    ''' current colour) and shows what came in.
    ''' </summary>
    Public Sub HaritaIceAktar(ByVal menu As ToolStripItem, ByVal dosya As String, Optional ByVal sembol As String = "")
        Dim harita = DirectCast(Map, setcadmapclass)
        View.MakeCurrent()
        If menu Is OghatMenu Then
            harita.OpenOGHAT(dosya)
        ElseIf menu Is AghatMenu Then
            harita.OpenAGHAT(dosya)
        ElseIf menu Is TrafoMenu Then
            harita.open_OGAGTRAFO(dosya, sembol)
        ElseIf menu Is TasksMenu Then
            harita.OpenTASKS(dosya, _doc.CurrentColor)
        End If
        _doc.ZoomExtents()
    End Sub

    ''' <summary>The selected entities on the visible, unfrozen layers.</summary>
    Private Function SeciliNesneler() As List(Of Entity)
        Dim liste As New List(Of Entity)
        For Each lay As Layers In _doc.Layers.Values
            If Not lay.IsVisible OrElse lay.isFrozen Then Continue For
            For Each h As IntPtr In lay.CollectionEntities
                Dim ent As Entity = TryCast(GCHandle.FromIntPtr(h).Target, Entity)
                If ent IsNot Nothing AndAlso ent.Selected Then liste.Add(ent)
            Next
        Next
        Return liste
    End Function

End Class

''' <summary>The map's tool strip; the map type list is reached through it (MapToolStrip.ToolStripComboBoxMapType).</summary>
Public Class HaritaAracCubugu
    Inherits System.Windows.Forms.ToolStrip

    Public ReadOnly ToolStripComboBoxMapType As New System.Windows.Forms.ToolStripComboBox()

    Public Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>The map control's state that the route job reads and fills (aMap.getMap.getRoute).</summary>
Public Class HaritaKontrolu

    Public ReadOnly Property getMap As HaritaKontrolu
        Get
            Return Me
        End Get
    End Property

    Public Property getRoute As New HaritaRotasi

End Class

''' <summary>
''' A route: origin, destination and via points as (latitude, longitude); what comes back: distance in
''' metres, time in seconds, the order of the stops and the route's points in drawing coordinates.
''' </summary>
Public Class HaritaRotasi
    Public Property getOrigin As Vector
    Public Property getDestination As Vector
    Public ReadOnly Property getViaPoints As New List(Of Vector)
    Public Property setDistance As Double
    Public Property setTime As Double
    Public ReadOnly Property getWaypointOrder As New List(Of Integer)
    Public ReadOnly Property getVectors As New List(Of Vector)
End Class
