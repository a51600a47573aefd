''' <summary>
''' The overhead-line profile part (EnhProfil) in the main window: its ribbon page, the ENH menu
''' (project file, BPRO import, conductor template), the profile and template panels, and the
''' members its jobs call on the main window.
''' </summary>
Partial Public Class MainForm

    Friend WithEvents EnhMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnhAcMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnhKaydetMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BproAcMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnhSablonMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnhDosyaDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents EnhKayitDialog As System.Windows.Forms.SaveFileDialog
    Private EnhPaneli As WeifenLuo.WinFormsUI.Docking.DockContent
    Private ReadOnly KoordinatSistemiLabel As New ToolStripStatusLabel With {.Name = "KoordinatSistemiLabel"}

    ''' <summary>The profile panel: scales, the pole library and the pole function being set.</summary>
    Public WithEvents ProfilPaneli As EnhProfilPaneli
    ''' <summary>The panel holding the conductor template list.</summary>
    Public SablonPaneli As EnhSablonPaneli

    ''' <summary>The part's file reader and writer (EnhProfil's instance methods).</summary>
    Public ReadOnly EnhIslem As New EnhProfil.EnhProfil
    ''' <summary>The profile settings (numbering, type project, region, scales) the part reads.</summary>
    Public ReadOnly EnhAyar As New EnhProfilAyarlari

    ''' <summary>
    ''' The map setup that ENH points given in WGS 84 are placed by (origin and scales of the map
    ''' overlay); until a map sets them the origin is 0 and both scales 1.
    ''' </summary>
    Public ReadOnly M_KurulumBilgileri As New HaritaKurulumBilgileri

    ''' <summary>
    ''' Starts the part: creates its tab form, hands it to EnhProfil.ENHTabForm, moves its ribbon
    ''' page into MainTab, creates the part's template and type-project tables, docks the profile
    ''' panels and adds the ENH menu.
    ''' </summary>
    Public Sub EnhOlustur()
        Dim sekme As New EnhProfil.EnhTab()
        EnhProfil.EnhProfil.ENHTabForm = sekme
        ' The toolbar (public) sits on the form's page; the page itself goes over to MainTab.
        MainTab.TabPages.Add(CType(sekme.ToolstripEnh.Parent, TabPage))

        ' The part's template and type-project tables; SetOlcek fills them once they exist.
        EnhProfil.EnhProfil.enhSablonCollection = New Collection
        EnhProfil.EnhProfil.enhTipProjeCollection = New Collection

        Me.ProfilPaneli = New EnhProfilPaneli With {.Dock = DockStyle.Top}
        Me.SablonPaneli = New EnhSablonPaneli With {.Dock = DockStyle.Fill}
        ' The part reads these panels' controls at any time: the panel can't be closed, also when floated.
        EnhPaneli = New WeifenLuo.WinFormsUI.Docking.DockContent With {.Text = "Profil", .CloseButtonVisible = False, .CloseButton = False}
        EnhPaneli.Controls.Add(Me.SablonPaneli)
        EnhPaneli.Controls.Add(Me.ProfilPaneli)
        EnhPaneli.Show(停靠管理面板, WeifenLuo.WinFormsUI.Docking.DockState.DockRight)

        Me.EnhMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnhAcMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnhKaydetMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.BproAcMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnhSablonMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnhDosyaDialog = New System.Windows.Forms.OpenFileDialog()
        Me.EnhKayitDialog = New System.Windows.Forms.SaveFileDialog()
        '
        'EnhMenu
        '
        Me.EnhMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnhAcMenu, Me.EnhKaydetMenu, Me.BproAcMenu, Me.EnhSablonMenu})
        Me.EnhMenu.Name = "EnhMenu"
        Me.EnhMenu.Text = "&ENH"
        '
        'EnhAcMenu
        '
        Me.EnhAcMenu.Name = "EnhAcMenu"
        Me.EnhAcMenu.Text = "ENH Projesi Aç..."
        '
        'EnhKaydetMenu
        '
        Me.EnhKaydetMenu.Name = "EnhKaydetMenu"
        Me.EnhKaydetMenu.Text = "ENH Projesi Kaydet..."
        '
        'BproAcMenu
        '
        Me.BproAcMenu.Name = "BproAcMenu"
        Me.BproAcMenu.Text = "BPRO İçe Aktar..."
        '
        'EnhSablonMenu
        '
        Me.EnhSablonMenu.Name = "EnhSablonMenu"
        Me.EnhSablonMenu.Text = "İletken Şablonu..."
        '
        'EnhKayitDialog
        '
        Me.EnhKayitDialog.Filter = "ENH projesi (*.xml)|*.xml|Tüm dosyalar|*.*"
        Me.MenuStrip1.Items.Add(Me.EnhMenu)
        ' The status line shows the coordinate system beside the pointer's coordinates.
        Me.StatusStrip1.Items.Insert(1, Me.KoordinatSistemiLabel)
    End Sub

    Private Sub EnhAcMenu_Click(sender As Object, e As EventArgs) Handles EnhAcMenu.Click
        EnhDosyaDialog.Filter = "ENH projesi (*.xml)|*.xml|Tüm dosyalar|*.*"
        If EnhDosyaDialog.ShowDialog(Me) = DialogResult.OK Then EnhIslem.setcadenhac(EnhDosyaDialog.FileName)
    End Sub

    Private Sub EnhKaydetMenu_Click(sender As Object, e As EventArgs) Handles EnhKaydetMenu.Click
        If EnhKayitDialog.ShowDialog(Me) = DialogResult.OK Then EnhIslem.setcadenhsakla(EnhKayitDialog.FileName)
    End Sub

    Private Sub BproAcMenu_Click(sender As Object, e As EventArgs) Handles BproAcMenu.Click
        EnhDosyaDialog.Filter = "BPRO (*.bpro)|*.bpro|Tüm dosyalar|*.*"
        If EnhDosyaDialog.ShowDialog(Me) = DialogResult.OK Then EnhIslem.setcad_bpro_ac(EnhDosyaDialog.FileName)
    End Sub

    ''' <summary>The conductor-template dialog last shown; the next one opens where it was closed.</summary>
    Public FormSablon As EnhProfil.FormSablon

    ''' <summary>
    ''' Opens the conductor-template dialog the part keeps in EnhProfil.sablonform on the selected
    ''' profile pole (or the first) and that pole's template.
    ''' </summary>
    Private Sub EnhSablonMenu_Click(sender As Object, e As EventArgs) Handles EnhSablonMenu.Click
        Dim direkler = Document.ITK.Select(Function(h) Runtime.InteropServices.GCHandle.FromIntPtr(h).Target).OfType(Of Direk)().Where(Function(d) d.SablonEgrisi IsNot Nothing).ToList()
        If direkler.Count = 0 Then
            MsgBox("Çizimde şablonu olan bir profil direği yok.")
            Return
        End If
        Dim direk As Direk = If(direkler.FirstOrDefault(Function(d) d.Selected), direkler(0))
        EnhProfil.EnhProfil.showSablonProp()
        Dim pencere = EnhProfil.EnhProfil.sablonform
        If FormSablon IsNot Nothing Then pencere.Location = FormSablon.Location
        FormSablon = pencere
        ' The dialog reads its pole first, then its template.
        pencere.MyDirek = direk
        pencere.SablonObject = direk.SablonEgrisi
        pencere.Show(Me)
    End Sub

    ''' <summary>The coordinate status line: the pointer's coordinates and the coordinate system.</summary>
    Public ReadOnly Property GL_RulerPanel As StatusStrip
        Get
            Return StatusStrip1
        End Get
    End Property

    ''' <summary>Shows the name of the drawing's coordinate system in the status line.</summary>
    Public Sub update_coord_system_labels(ByVal ad As String, ByVal secenek As Boolean)
        KoordinatSistemiLabel.Text = ad
    End Sub

    ''' <summary>The grid and the ruler are drawn with the view: both redraw it.</summary>
    Public Sub drawgrid()
        View.Invalidate()
    End Sub
    Public Sub drawruler()
        View.Invalidate()
    End Sub

    ' The window under the names the ENH reader updates the coordinate labels and redraws by.
    Public ReadOnly Property Application1 As MainForm
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Renderer As MainForm
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The demo (unregistered) state: True unless the part's licence check passes. The part's
    ''' commands that the demo leaves out ask this (also as dM).
    ''' </summary>
    Public ReadOnly Property DemoSurum As Boolean
        Get
            ' A check that cannot be made (no registration record) counts as not registered.
            Try
                Return Not EnhProfil.EnhProfil.CheckLicence()
            Catch ex As Exception
                Return True
            End Try
        End Get
    End Property
    Public ReadOnly Property dM As Boolean
        Get
            Return DemoSurum
        End Get
    End Property
    ''' <summary>The demo's profile view: while it is shown, a profile keeps its first five poles.</summary>
    Public ReadOnly Property Panel2Collapsed As Boolean
        Get
            Return DemoSurum
        End Get
    End Property

    ' The profile settings under the names the part and the pole entity read them by.
    Public ReadOnly Property DR As EnhProfilAyarlari
        Get
            Return EnhAyar
        End Get
    End Property
    Public ReadOnly Property rVeri As EnhProfilAyarlari
        Get
            Return EnhAyar
        End Get
    End Property
    Public ReadOnly Property TesisHesapContainer As EnhProfilAyarlari
        Get
            Return EnhAyar
        End Get
    End Property
    Public ReadOnly Property Configuration As EnhProfilAyarlari
        Get
            Return EnhAyar
        End Get
    End Property
    ''' <summary>The profile window: the drawing view shows the profile.</summary>
    Public ReadOnly Property ENH_mdi As DrawingView
        Get
            Return View
        End Get
    End Property
    Public ReadOnly Property ActiveView As DrawingView
        Get
            Return View
        End Get
    End Property

End Class

''' <summary>
''' The settings of the overhead-line profile as the part reads them on the main window: how poles
''' are numbered, the type project in use, the pole length and type chosen in the ribbon, the
''' region and the drawing scales (held by the active profile).
''' </summary>
Public Class EnhProfilAyarlari

    ''' <summary>True: poles are numbered as stored (from 0); False: from 1.</summary>
    Public dZ As Boolean
    Public Property aktifteklifacik As Boolean
        Get
            Return dZ
        End Get
        Set(ByVal value As Boolean)
            dZ = value
        End Set
    End Property

    ''' <summary>The type project (pole, crossarm and foundation rules) new poles take.</summary>
    Public dm As Object
    Public ReadOnly Property aktifteklif As Object
        Get
            Return dm
        End Get
    End Property

    ''' <summary>The pole length (number) and pole type name chosen in the ribbon's length box.</summary>
    Public Qn As Object
    Public Nd As String

    ''' <summary>Whether poles are drawn ("True"), as the pole entity reads the setting.</summary>
    Public DirekGosterAyar As String = "True"
    Public ReadOnly Property Ayarlar As EnhProfilAyarlari
        Get
            Return Me
        End Get
    End Property

    Private Shared ReadOnly Property Profil As EnhProfil.ENH_profil
        Get
            Dim doc = TryCast(Class1.ActiveDoc1, DrawingDocument)
            Return If(doc Is Nothing, Nothing, doc.Dr)
        End Get
    End Property

    ''' <summary>The region (1 to 5) of the active conductor template, 1 without one.</summary>
    Public ReadOnly Property le As Integer
        Get
            Dim doc = TryCast(Class1.ActiveDoc1, DrawingDocument)
            If doc Is Nothing OrElse doc.ld Is Nothing Then Return 1
            Return doc.ld.bolgeno
        End Get
    End Property

    ''' <summary>The active profile's horizontal scale (drawing units per metre along the line).</summary>
    Public ReadOnly Property PX1 As Double
        Get
            Return If(Profil Is Nothing, 1.0, Profil.YatayOlcek)
        End Get
    End Property
    ''' <summary>The active profile's vertical scale (drawing units per metre of height).</summary>
    Public Property Renk1 As Double
        Get
            Return If(Profil Is Nothing, 1.0, Profil.DikeyOlcek)
        End Get
        Set(ByVal value As Double)
            If Profil IsNot Nothing Then Profil.DikeyOlcek = value
        End Set
    End Property
    ' The pole entity scales heights by DrawingXscale and distances by DrawingYscale.
    Public ReadOnly Property DrawingXscale As Double
        Get
            Return Renk1
        End Get
    End Property
    Public ReadOnly Property DrawingYscale As Double
        Get
            Return PX1
        End Get
    End Property

End Class

''' <summary>The map setup: the origin (m_map1) and the X and Y scales (olcekx, olceky).</summary>
Public Class HaritaKurulumBilgileri
    Public m_map1 As New Vector(0, 0, 0)
    Public olcekx As Double = 1
    Public olceky As Double = 1
End Class

''' <summary>
''' The profile panel of the main window: the horizontal and vertical scales the refresh command
''' gives the profile, the pole library, and the pole function the ribbon last chose.
''' </summary>
Public Class EnhProfilPaneli
    Inherits Panel

    Private ReadOnly YatayKutu As New NumericUpDown With {.DecimalPlaces = 2, .Minimum = 0.01D, .Maximum = 1000D, .Value = 1D, .Increment = 0.1D, .Width = 70}
    Private ReadOnly DikeyKutu As New NumericUpDown With {.DecimalPlaces = 2, .Minimum = 0.01D, .Maximum = 1000D, .Value = 1D, .Increment = 0.1D, .Width = 70}

    ''' <summary>The pole function the ribbon's function box last chose.</summary>
    Public direktipi_duzenle As direktasimatip
    ''' <summary>The standard pole lengths of the type project in use.</summary>
    Public ReadOnly DirekKutuphanesi As New EnhDirekKutuphanesi

    Public Sub New()
        Height = 60
        Dim akis As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        akis.Controls.Add(New Label With {.Text = "Yatay ölçek", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)})
        akis.Controls.Add(YatayKutu)
        akis.Controls.Add(New Label With {.Text = "Düşey ölçek", .AutoSize = True, .Margin = New Padding(3, 6, 3, 3)})
        akis.Controls.Add(DikeyKutu)
        Controls.Add(akis)
    End Sub

    Public Property OlcekYatay As Double
        Get
            Return CDbl(YatayKutu.Value)
        End Get
        Set(ByVal value As Double)
            YatayKutu.Value = CDec(value)
        End Set
    End Property
    Public Property OlcekDikey As Double
        Get
            Return CDbl(DikeyKutu.Value)
        End Get
        Set(ByVal value As Double)
            DikeyKutu.Value = CDec(value)
        End Set
    End Property

    ''' <summary>The panel's send to planning is the part's own (the ribbon's send calls both).</summary>
    Public Sub direkleri_Planlamaya_Gonder()
        EnhProfil.EnhProfil.direkleri_Planlamaya_Gonder()
    End Sub

End Class

''' <summary>The pole library: the lengths a pole function can take in the type project in use.</summary>
Public Class EnhDirekKutuphanesi

    ''' <summary>
    ''' The standard lengths of the type project in use for the pole function, section switch and
    ''' crossarm arrangement, for the region of the active conductor template.
    ''' </summary>
    Public Function Direk_Standartlari_Getir(ByVal fonksiyon As direktasimatip, ByVal seksiyoner As Boolean, ByVal boy As Object, ByVal tertip As TraversTertipTip) As List(Of String)
        Dim ayar As EnhProfilAyarlari = CType(Class1.ActiveMainform1, MainForm).EnhAyar
        If ayar.dm Is Nothing Then Return New List(Of String)
        Return ayar.dm.PropgetDirekBoylari(fonksiyon, seksiyoner, ayar.le, tertip)
    End Function

End Class

''' <summary>The template panel: the list of the part's conductor templates (sag curves).</summary>
Public Class EnhSablonPaneli
    Inherits Panel

    Public ReadOnly SablonListesi As New EnhSablonListesi With {.Dock = DockStyle.Fill}

    Public Sub New()
        Controls.Add(SablonListesi)
    End Sub

End Class

''' <summary>
''' The conductor templates of the part (EnhProfil.enhSablonCollection) by name; choosing one makes
''' it the document's active template.
''' </summary>
Public Class EnhSablonListesi
    Inherits ListBox

    ''' <summary>Lists the part's templates again.</summary>
    Public Sub Yenile()
        Items.Clear()
        If EnhProfil.EnhProfil.enhSablonCollection Is Nothing Then Return
        For Each s As Enhsablon In EnhProfil.EnhProfil.enhSablonCollection
            Items.Add(s.Name)
        Next
    End Sub

    ''' <summary>The template of that name, or Nothing.</summary>
    Public Function ProfilSablonuSec(ByVal ad As String) As Enhsablon
        Dim tablo = EnhProfil.EnhProfil.enhSablonCollection
        If tablo Is Nothing OrElse ad Is Nothing OrElse Not tablo.Contains(ad) Then Return Nothing
        Return CType(tablo(ad), Enhsablon)
    End Function

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        Dim doc = TryCast(Class1.ActiveDoc1, DrawingDocument)
        If doc IsNot Nothing AndAlso SelectedItem IsNot Nothing Then doc.ld = ProfilSablonuSec(CStr(SelectedItem))
    End Sub

End Class
