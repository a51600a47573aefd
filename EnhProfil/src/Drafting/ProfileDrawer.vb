' Exports a profile by styling layers and drawing its title block, profiles and pole profile, and
' turns each pole of the profile into a spreadsheet row. The module-level fields hold the grid
' origin, the horizontal scale, pending items and lookups of routes, points and obstacles, and
' they are shared across this partial module.
Option Compare Text

Imports ObjLib

Namespace Drafting
Partial Module ProfileDrawer
    Private _gridOriginY As Double
    Private _horizontalScale As Double

    Public PendingItems As New Collection

    Public Routes As List(Of MapGuzergah)

    Public PointsByName As Dictionary(Of String, MapNokta)

    Public Obstacles As List(Of MapEngel)

    Public PointsById As Dictionary(Of Integer, MapNokta)


    ''' <summary>
    ''' Does nothing when e is Nothing; otherwise it styles the layers first, then draws the title
    ''' block, both profiles and the pole profile in that order.
    ''' </summary>
    Public Sub ExportProfile(e As EnhProfil.ENH_profil)
        If e Is Nothing Then Exit Sub
        ApplyLayerStyles()
        DrawTitleBlock(e)

        DrawProfile(e)
        DrawProfile2(e)

        DrawPoleProfile(e)
    End Sub

    Public Sub BuildPoleRows(e As EnhProfil.ENH_profil)
        Dim excelList As List(Of String()) =
            New List(Of String())()

        Dim yatayOlcek As Double
        Dim dikeyOlcek As Double

        dikeyOlcek = e.DikeyOlcek
        yatayOlcek = e.YatayOlcek

        Dim kayitSayisi As Integer = 0

        For i As Integer = 0 To e.Direkler.Count - 1
            Dim satir(6) As String

            Dim d As Direk
            d = e.Direkler(i)

            kayitSayisi += 1

            ' Pole numbers are written one-based when DR.dZ is False, and as stored otherwise.
            If AppSession.ActiveMainform1.DR.dZ = False Then
                satir(0) = d.DirekNo + 1
            Else
                satir(0) = d.DirekNo
            End If
            satir(1) = Math.Round(d.SomeNokta.utm.X, 2)
            satir(2) = Math.Round(d.SomeNokta.utm.Y, 2)
            ' Ground elevation is the drawing Y divided by the vertical scale, plus the starting
            ' elevation; for example, Y 50, scale 10 and start 100 give 105.
            satir(3) = Math.Round(d.StartPt.Y / dikeyOlcek + e.TabiiZeminKotuBaslangic, 2)

            Dim KoordinatListesi = New Double() {d.SomeNokta.utm.X, d.SomeNokta.utm.Y}
            Dim x(0) As Double
            ' Converts the UTM pair from the document's Ll coordinate code to EPSG 4326.
            Dim aa = ObjLib.coord_ozel.ConvertCoord(CInt(AppSession.ActiveDoc1.Ll), 4326, KoordinatListesi, x)
            Dim A As New Vector(aa(0), aa(1), 0)
            ' The second converted value goes into column 4 and the first into column 5, each
            ' rounded to 8 decimals.
            satir(4) = Math.Round(A.Y, 8)
            satir(5) = Math.Round(A.X, 8)

            excelList.Add(satir)

        Next



        kayitSayisi += 2

        ' Every row is written to the sheet in a single call after the loop.
        WriteRowsToSheet(excelList)

    End Sub
End Module
End Namespace
