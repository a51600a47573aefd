Imports galneza

''' <summary>
''' The EDS part (galneza) in the main window: its ribbon page and the members its jobs call on
''' the main window.
''' </summary>
Partial Public Class MainForm

    ''' <summary>
    ''' Puts the EDS page into MainTab. edsClass.TabPageAdd builds the page (three panels around the
    ''' settings, take-off and drawing toolstrips) and then hands it to MainTab through CallByName
    ''' with member names that are hidden strings, which MainTab does not have. The start then adds
    ''' the page itself, taken as the parent of the panels TabPageAdd put on it, and lays the panels
    ''' out as TabPageAdd does next (Class1.panellerResize); the calculation toolstrip, which TabPageAdd
    ''' leaves without a panel, gets a fourth. What TabPageAdd does after that call is not reached:
    ''' the palette load, the two saved numbering settings, a hidden main-window call.
    ''' </summary>
    Public Sub EdsSekmesiniEkle()
        If CheckBoxYapiSelectedItems.Items.Count = 0 Then CheckBoxYapiSelectedItems.Items.Add("", False)
        ' The part keeps its three panels in shared fields; a main window closed before this one
        ' disposed them with its page, so this window gets new ones.
        If edsClass.PanelEdsSettings.IsDisposed Then edsClass.PanelEdsSettings = New CustomPanel
        If edsClass.PanelEdsMetraj.IsDisposed Then edsClass.PanelEdsMetraj = New CustomPanel
        If edsClass.PanelEdsDraw.IsDisposed Then edsClass.PanelEdsDraw = New CustomPanel
        Try
            edsClass.TabPageAdd(MainTab)
        Catch ex As MissingMemberException
        End Try
        Dim sayfa = TryCast(edsClass.PanelEdsSettings.Parent, TabPage)
        If sayfa IsNot Nothing AndAlso Not MainTab.TabPages.Contains(sayfa) Then
            MainTab.TabPages.Add(sayfa)
            Class1.panellerResize(sayfa)
            ' TabPageAdd styles the calculation toolstrip (data, solve, load flow, losses, energy)
            ' but gives it no panel, and the designer leaves it hidden and disabled: the start puts
            ' it in a fourth panel as TabPageAdd does the other three.
            Dim hesap As ToolStrip = edsClass.tabedasformNew.ToolStripCalc
            Dim hesapPaneli As New CustomPanel
            hesapPaneli.initialSize(hesap, 0, 97, "PanelEdsCalc", "", Nothing)
            hesap.Visible = True
            hesap.Enabled = True
            sayfa.Controls.Add(hesapPaneli)
            PanelleriYanYanaDiz(sayfa)
        End If
    End Sub

    ''' <summary>
    ''' panellerResize reads each panel's place from its tag, and the tags the parts give
    ''' (CustomPanel.PanelTagValidate) are hidden strings it cannot read, so it leaves the panels on top
    ''' of each other: the start sets them side by side in the order they were added.
    ''' </summary>
    Private Shared Sub PanelleriYanYanaDiz(ByVal sayfa As TabPage)
        Dim x As Integer = 0
        For Each panel As Control In sayfa.Controls
            panel.Left = x
            x += panel.Width
        Next
    End Sub


    ''' <summary>
    ''' The licence state the EDS jobs test (IsDemo, and the same state under the names heryer, A6,
    ''' CaizDemo and SiralamaGirisi). The program holds no licence (no key is made, and the licence
    ''' server is not reached), so it runs as the demo and the gated jobs show the demo message.
    ''' </summary>
    Public ReadOnly Property IsDemo As Boolean
        Get
            Return True
        End Get
    End Property
    Public Function heryer() As Boolean
        Return IsDemo
    End Function
    Public Function A6() As Boolean
        Return IsDemo
    End Function
    Public Function CaizDemo() As Boolean
        Return IsDemo
    End Function
    Public ReadOnly Property SiralamaGirisi As Boolean
        Get
            Return IsDemo
        End Get
    End Property

    ''' <summary>
    ''' The installation the EDS tab checks: 0 the existing one, otherwise the new one
    ''' (tabedasform.UpdateButtonStates shows it on the status button).
    ''' </summary>
    Public UL As Integer

    ''' <summary>The project settings the EDS settings dialog (FormAyarlar) keeps.</summary>
    Public ProjeAyarlari As New EdsProjeAyarlari
    ''' <summary>The map-overlay setting the same dialog keeps: its opacity.</summary>
    Public ProjectSubmenu As New EdsHaritaAyari

    Public Class EdsProjeAyarlari
        ''' <summary>The facility state: 0 while the new-installation layers are shown, 1 otherwise.</summary>
        Public EskiVektorselects As Integer
        Public indexforentragetarama As Integer
        ''' <summary>How the map under the drawing is taken (cadastre or window).</summary>
        Public mapdeneme As HesaplaTipi
    End Class

    Public Class EdsHaritaAyari
        ''' <summary>Opacity of the map under the drawing, 0 to 1.</summary>
        Public ciziMiraci As Double
    End Class

    ''' <summary>
    ''' The line-label settings a line with attributes reads when it is regenerated (PolyLineObj.regen):
    ''' whether lines are coloured by their energy state, and the length check for long lines.
    ''' </summary>
    Public EtiketAyar As New EdsEtiketAyari

    Public Class EdsEtiketAyari
        Public HatRenklendir As Boolean
        Public UzunlukKontrolu As Boolean
        Public MaxHatUzunlugu As Double
        ''' <summary>The line whose labels were sent last (the one the label settings act on).</summary>
        Public SonNesne As Entity
        Public Sub EtiketGonder(ByVal nesne As Entity)
            SonNesne = nesne
        End Sub
    End Class

    ''' <summary>
    ''' The fault check's state (FillListView): RISim holds the lines the check marks for the fault
    ''' list; Reset starts a new check.
    ''' </summary>
    Public eDonent1 As New EdsHataDenetimi

    Public Class EdsHataDenetimi
        Public RISim As New ArrayList
        Public Sub Reset()
            RISim.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' The main window's list of structure options; its first item switches the load-attribute
    ''' sync on (BlockAttributeUpdater.SyncLoadAttributes). Its label is not in the repository.
    ''' </summary>
    Public CheckBoxYapiSelectedItems As New CheckedListBox

    ''' <summary>
    ''' The feeder panel the network analysis reads (NetworkPlanner.ApplyBreakerStates): its feeder
    ''' tree, list and text box.
    ''' </summary>
    Public FeederPanel As New EdsFiderPaneli

    Public Class EdsFiderPaneli
        Public TreeView1 As New TreeView
        Public ListBox2 As New ListBox
        Public TextBox17 As New TextBox
    End Class

    ''' <summary>Brings the main window to the front before a job works on the drawing.</summary>
    Public Sub AppActivate()
        Activate()
    End Sub

    ''' <summary>The drawing view, under the name the EDS jobs use for it.</summary>
    Public ReadOnly Property CadControl As DrawingView
        Get
            Return View
        End Get
    End Property

End Class
