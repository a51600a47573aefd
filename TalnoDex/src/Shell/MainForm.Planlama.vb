Imports Planlama

''' <summary>
''' What the Planlama part calls on the main window (classplanlama.TabPageAdd and the tab's jobs).
''' </summary>
Partial Public Class MainForm

    ''' <summary>The layer panel: the visible levels (page and layer) and the current layer's choice.</summary>
    Public ReadOnly LayerPanel As New KatmanPaneli(Me)

    ''' <summary>
    ''' Builds the Planlama tab in MainTab (classplanlama.TabPageAdd). It runs while this window has
    ''' no document yet: the tab's layer set-up and price-book update run only with a document (the
    ''' part's own guards), and the price book is read when a job first needs it. The part keeps its
    ''' five panels in shared fields, which a closed main window disposes; a new window gets new ones.
    ''' The panels are then set side by side, as on the EDS page.
    ''' </summary>
    Public Sub PlanlamaSekmesiniKur()
        Class1.ActiveDoc1 = Nothing
        Class1.ActiveMainform1 = Me
        If classplanlama.PanelPlanlamaImport.IsDisposed Then
            classplanlama.PanelPlanlamaImport = New CustomPanel
            classplanlama.PanelPlanProjection = New CustomPanel
            classplanlama.PanelPlanSemboller = New CustomPanel
            classplanlama.PanelPlanEnhEngel = New CustomPanel
            classplanlama.PanelPlanMetraj = New CustomPanel
        End If
        classplanlama.TabPageAdd(MainTab)
        PanelleriYanYanaDiz(classplanlama.PanelPlanlamaImport.Parent)
        PlanlamaDxfBagla()
    End Sub

    ''' <summary>The drawing view, as the cable jobs start their polyline on it.</summary>
    Public ReadOnly Property Canvas As DrawingView
        Get
            Return View
        End Get
    End Property

    ''' <summary>The main window itself (the route and obstacle jobs ask for it).</summary>
    Public Function GetForm() As MainForm
        Return Me
    End Function

    ''' <summary>Set while a document is being opened; the map view command waits for it.</summary>
    Public IsUnderOpeningWait As Boolean

    ''' <summary>Set while a cadastre view is open; the chainage/stationing buttons then only inform.</summary>
    Public acikkadastrala As Boolean

    Public Class KatmanPaneli
        Private ReadOnly anaForm As MainForm

        Public Sub New(ByVal anaForm As MainForm)
            Me.anaForm = anaForm
        End Sub

        ''' <summary>One visible level: the map (page) it stands on and the object (layer) name.</summary>
        Public Class Seviye
            Public Harita As String
            Public Objname As String
        End Class

        ''' <summary>The visible layers of the current page.</summary>
        Public ReadOnly Property gorunenleri As List(Of Seviye)
            Get
                Dim liste As New List(Of Seviye)
                Dim doc = anaForm.Document
                If doc Is Nothing Then Return liste
                For Each lay As Layers In doc.Layers.Values
                    If lay.IsVisible Then liste.Add(New Seviye With {.Harita = doc.SeciliSayfa.SayfaAdi, .Objname = lay.Name})
                Next
                Return liste
            End Get
        End Property

        ''' <summary>Makes the named layer current, when the current page has it.</summary>
        Public Sub LayerSec(ByVal ad As String, ByVal islemyapma As Boolean)
            Dim doc = anaForm.Document
            If doc IsNot Nothing AndAlso doc.Layers.ContainsKey(ad) Then doc.CurrentLayer = doc.Layers(ad)
        End Sub

        ''' <summary>Shows the layer list again after layers were added (the view redraws).</summary>
        Public Sub panellist()
            If anaForm.Document IsNot Nothing Then anaForm.Document.Redraw()
        End Sub
    End Class

End Class
