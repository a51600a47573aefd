Option Compare Text

Imports ObjLib

Namespace EnhProfil
Partial Public Class ENH_profil
    Inherits ObjLib.Entity

    ''' <summary>The profile's project information under the name the tab and the title step read it by.</summary>
    Public Property DS As ProjeBilgiTip
        Get
            Return ProjeBilgi
        End Get
        Set(ByVal value As ProjeBilgiTip)
            ProjeBilgi = value
        End Set
    End Property

    ''' <summary>The poles in order, under the name the tab reads them by.</summary>
    Public ReadOnly Property gH As List(Of Direk)
        Get
            Return Direkler
        End Get
    End Property

    ''' <summary>Recomputes the profile: the poles whose calculation flag is cleared, then the display list.</summary>
    Public Sub dR()
        regen()
    End Sub

    ''' <summary>The coordinate system the profile's points are in: the document's EPSG code.</summary>
    Public ReadOnly Property CoordSystems As Object
        Get
            Return AppSession.ActiveDoc1.SRID
        End Get
    End Property

    ''' <summary>The layer manager the profile collects its poles from: the document's.</summary>
    Public ReadOnly Property Layermanager As Object
        Get
            Return AppSession.ActiveDoc1
        End Get
    End Property

    ''' <summary>The profile's check report: the numbered ground points that carry no pole.</summary>
    Public ReadOnly Property Bazi_Profil_Kontrolleri_Yap As String
        Get
            Return DirekSomeControl()
        End Get
    End Property

    ''' <summary>
    ''' Selects the profile and its poles: each is marked selected and its handle goes into the
    ''' current page's selection.
    ''' </summary>
    Public Sub selectAll()
        Dim secim As List(Of IntPtr) = AppSession.ActiveDoc1.SeciliSayfa.SecilenCizgiler
        Dim ogeler As New List(Of Entity) From {Me}
        ogeler.AddRange(Direkler)
        For Each oge As Entity In ogeler
            oge.Selected = True
            If Not secim.Contains(oge.Handle) Then secim.Add(oge.Handle)
        Next
    End Sub

End Class
End Namespace
