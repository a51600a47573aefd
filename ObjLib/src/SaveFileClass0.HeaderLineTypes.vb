' Writes and reads two sections of a binary drawing file through the VB FilePut/FileGet channel: a
' header of Integer tag codes each followed by its value, and a line type table. save_linetypes
' and open_linetypes mirror each other. Each line type record holds a name, a description and a
' segment string, each stored as UTF-8 with a trailing null and preceded by an Integer equal to
' its byte count minus one, then a flag and the record id. open_linetypes reads the count right
' away, so the caller has to have consumed the leading 10 marker first. It checks each length
' against the bytes left in the file, buffers records in tb, and merges them into the document
' only while layoutcountBl is False.
Imports OpenTK
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Text
Imports System.Drawing.Drawing2D
Imports ObjLib.BurgerBase
Imports OpenTK.Graphics.OpenGL
Imports System.Runtime.InteropServices
Imports ObjLib.ObjectExtensions
Imports ObjLib.EntMapping
Imports Tao.OpenGl
Imports ObjLib.TexturedEntity
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class SaveFileClass0
    ''' <summary>
    ''' Buffer of line types read by open_linetypes, keyed by id as text. It must already hold a
    ''' Collection when that method runs, and it is not cleared there.
    ''' </summary>
    Dim tb As Collection
    Dim ta As Collection
    Dim tf As Collection
    Dim tg As Collection
    Dim tb0 As Collection
    ''' <summary>
    ''' When True, open_linetypes still reads through the whole table but leaves doc.Linetypes
    ''' untouched.
    ''' </summary>
    Dim layoutcountBl As Boolean
    ''' <summary>
    ''' The header starts with the pair 23, 5, then writes tag/value pairs: 991 for line type scale,
    ''' 992-994 for background RGB, 995 for iso units, 996/998 for extents, 999/1000 for limits,
    ''' 1001-1003 for active view axes and 1004-1007 for map settings. It ends with 0 and then 23.
    ''' </summary>
    Sub save_Header2(ByVal FileNo As Integer, ByVal doc As Object)

        FilePut(FileNo, 23)
        FilePut(FileNo, 5)
        'header start
        Dim DocPro As DrawingProperties = doc.Properties

        FilePut(FileNo, 991)
        FilePut(FileNo, DocPro.DrawingUnits_LTscale)

        'arkaplan rengi
        If DocPro.BackColor Is Nothing Then DocPro.BackColor = New AciColor(0, 0, 0)
        ' A missing background color has already been set to black on the document itself at this
        ' point.
        FilePut(FileNo, 992)
        FilePut(FileNo, DocPro.BackColor.R)
        FilePut(FileNo, 993)
        FilePut(FileNo, DocPro.BackColor.G)
        FilePut(FileNo, 994)
        FilePut(FileNo, DocPro.BackColor.B)

        FilePut(FileNo, 995)
        FilePut(FileNo, DocPro.DrawingUnits_iso)
        FilePut(FileNo, 996)
        ' Extents and limits go through Integer locals, so each one is written as a 4-byte Integer
        ' whatever the document returns.
        Dim xx2 As Integer = doc.DrawingExt_Min
        FilePut(FileNo, xx2)

        FilePut(FileNo, 998)
        Dim xx3 As Integer = doc.DrawingExt_max
        FilePut(FileNo, xx3)
        FilePut(FileNo, 999)
        Dim xx22 As Integer = doc.DrawingLimit_Max
        FilePut(FileNo, xx22)
        FilePut(FileNo, 1000)
        Dim xx33 As Integer = doc.DrawingLimit_min
        FilePut(FileNo, xx33)

        FilePut(FileNo, 1001)
        Dim xx231 As Vector = doc.View.ActiveView.X_positive_Direction
        FilePut(FileNo, xx231)
        FilePut(FileNo, 1002)
        Dim xx232 As Vector = doc.View.ActiveView.Y_positive_Direction
        FilePut(FileNo, xx232)
        FilePut(FileNo, 1003)
        Dim xx233 As Vector = doc.View.ActiveView.Normal_Direction
        FilePut(FileNo, xx233)
        ' Tags 1004-1007 are written only when a map exists, so a reader must accept the 0
        ' terminator straight after tag 1003.
        If ActiveMainForm1.Map Is Nothing = False Then
            FilePut(FileNo, 1004)
            Dim map1 As Double = ActiveMainForm1.Map.aCX
            FilePut(FileNo, map1)
            FilePut(FileNo, 1005)
            Dim map2 As Double = ActiveMainForm1.Map.aDw
            FilePut(FileNo, map2)

            FilePut(FileNo, 1006)
            Dim map3 As Integer = ActiveMainForm1.Map.aCP
            FilePut(FileNo, map3)

            ' Map types are stored as codes 0-7. A type that is not listed keeps 0, the same code
            ' as GoogleHybird.
            Dim map4 As Integer = 0
            Select Case doc.aEw
                Case satelliteMapType.GoogleHybird
                    map4 = 0
                Case satelliteMapType.GoogleMap
                    map4 = 1
                Case satelliteMapType.GoogleSatellite
                    map4 = 2
                Case satelliteMapType.GoogleTerrain
                    map4 = 3
                Case satelliteMapType.OpenCycle
                    map4 = 4
                Case satelliteMapType.OpenMap
                    map4 = 5
                Case satelliteMapType.stamenTerrain
                    map4 = 6
                Case satelliteMapType.stamenWaterCule
                    map4 = 7
            End Select
            FilePut(FileNo, 1007)
            FilePut(FileNo, map4)

        End If
        FilePut(FileNo, 0)
        FilePut(FileNo, 23)
        'header END

    End Sub
    ''' <summary>
    ''' Writes marker 10, the count, one record per line type, then 0 and 10. Ids are renumbered 1,
    ''' 2, 3... in collection order and stored back on the items, so the ids in the file are
    ''' consecutive and unique.
    ''' </summary>
    Sub save_linetypes(ByVal FileNo As Integer, ByVal doc As Object)


        FilePut(FileNo, 10)
        'header start
        Dim Size As Integer
        Size = doc.Linetypes.Count
        FilePut(FileNo, Size)
        Dim i As Integer = 0
        For Each item As CizgiTipi In doc.Linetypes
            i = i + 1
            item.id = i

            Dim cltbname() As Byte
            cltbname = System.Text.Encoding.UTF8.GetBytes(item.name & vbNullChar)
            ' The stored length is the byte count minus one because the reader allocates with Dim
            ' x(n), which holds n+1 bytes. For the name "ABC", the 4 bytes including the null give
            ' 3, and the reader allocates 4.
            Dim cltbnamec As Integer = cltbname.Count - 1
            If item.Description = "" Then
                item.Description = vbNullChar
            End If
            ' Descriptions shorter than two characters, empty ones included, are replaced on the
            ' item by one null. The field written is then two null bytes with length 1.
            If item.Description.Length < 2 Then
                item.Description = vbNullChar
            End If
            Dim cltadesc() As Byte
            cltadesc = System.Text.Encoding.UTF8.GetBytes(item.Description & vbNullChar)
            Dim cltdesccount As Integer = cltadesc.Count - 1
            ' A dash segment (type 1) adds its length. Any other segment adds "
            ' text.Style,scale,rotation,offsetX,offsetY]". Segments are joined by "!", and every
            ' "." in the numbers becomes ",", so lengths 0.5 and -0.25 give "0,5!-0,25".
            Dim segstring As String = ""
            If item.segments Is Nothing = False Then
                For s As Integer = 1 To item.segments.Count
                    Dim seg As CizgiTipiSegType = DirectCast(item.segments(s), CizgiTipiSegType)
                    If s <> item.segments.Count Then
                        If seg.type = 1 Then '1 çizgi 0 text
                            segstring = segstring & Replace(Trim(seg.length), ".", ",", 1, -1, CompareMethod.Binary) & "!"
                        Else
                            ' A text segment without a style gets the active document's Standard
                            ' style assigned to it before its name is written.
                            If seg.TextStyle Is Nothing Then seg.TextStyle = ActiveDoc1.TextStyles("Standard")
                            segstring = segstring & " " & seg.text & "." & seg.TextStyle.Name & "," & Replace(seg.scale, ".", ",", 1, -1, CompareMethod.Binary) & "," & Replace(seg.rotation, ".", ",", 1, -1, CompareMethod.Binary) & "," & Replace(seg.offset.X, ".", ",", 1, -1, CompareMethod.Binary) & "," & Replace(seg.offset.Y, ".", ",", 1, -1, CompareMethod.Binary) & "]!"
                        End If
                    Else
                        If seg.type = 1 Then '1 çizgi 
                            segstring = segstring & Replace(Trim(seg.length), ".", ",", 1, -1, CompareMethod.Binary)
                        Else
                            If seg.TextStyle Is Nothing Then seg.TextStyle = ActiveDoc1.TextStyles("Standard")
                            segstring = segstring & " " & seg.text & "." & seg.TextStyle.Name & "," & Replace(seg.scale, ".", ",", 1, -1, CompareMethod.Binary) & "," & Replace(seg.rotation, ".", ",", 1, -1, CompareMethod.Binary) & "," & Replace(seg.offset.X, ".", ",", 1, -1, CompareMethod.Binary) & "," & Replace(seg.offset.Y, ".", ",", 1, -1, CompareMethod.Binary) & "]"
                        End If
                    End If
                Next
            End If
            ' A line type with no segments is written as "...", so this field never holds only the
            ' terminator.
            If segstring = vbNullString Then
                segstring = "..."
            End If
            Dim cQC() As Byte
            cQC = System.Text.Encoding.UTF8.GetBytes(segstring & vbNullChar)
            Dim nQC As Integer = cQC.Count - 1
            FilePut(FileNo, cltbnamec)
            FilePut(FileNo, cltbname)
            FilePut(FileNo, cltdesccount)
            FilePut(FileNo, cltadesc)
            FilePut(FileNo, nQC)
            FilePut(FileNo, cQC)
            ' open_linetypes reads this constant 1 into pointerdeger and does nothing with it; the
            ' id follows.
            FilePut(FileNo, 1)
            FilePut(FileNo, item.id)
        Next
        ' A zero in place of the next name length tells open_linetypes that the table is over.
        FilePut(FileNo, 0)
        'header END

        FilePut(FileNo, 10)
    End Sub
    ''' <summary>
    ''' Reads records until a name length of 0 appears, then reads the closing marker into Size and
    ''' leaves. The count read first does not limit the loop.
    ''' </summary>
    Sub open_linetypes(ByVal Fileno As Integer, ByVal doc As Object)

        'header start
        Dim pointerdeger As Integer = 10
        Dim Size As Integer = 0
        FileGet(Fileno, Size)
        ' pointerdeger starts at 10 only so that the loop body runs at least once.
        While (pointerdeger <> 0)

            Dim ltall As New CizgiTipi
            With ltall
                FileGet(Fileno, pointerdeger)
                ' Each length is checked before an array of length+1 bytes is allocated. A corrupt
                ' value therefore raises InvalidDataException instead of causing a huge allocation
                ' or a read past the end of the file.
                CheckLineTypeFieldLength(Fileno, pointerdeger)
                Dim cltbname(pointerdeger) As Byte
                If pointerdeger = 0 Then
                    FileGet(Fileno, Size)
                    Exit While
                Else
                    FileGet(Fileno, cltbname)
                    .name = System.Text.Encoding.UTF8.GetString(cltbname).TrimEnd(ChrW(0)).Trim
                    FileGet(Fileno, pointerdeger)
                    CheckLineTypeFieldLength(Fileno, pointerdeger)
                    ReDim cltbname(pointerdeger)
                    FileGet(Fileno, cltbname)
                    .Description = System.Text.Encoding.UTF8.GetString(cltbname).TrimEnd(ChrW(0)).Trim

                    FileGet(Fileno, pointerdeger)
                    CheckLineTypeFieldLength(Fileno, pointerdeger)
                    ReDim cltbname(pointerdeger)
                    FileGet(Fileno, cltbname)
                    .segments = New Collection
                    ' Unlike name and description, the segment text has no TrimEnd of the null
                    ' before it is parsed.
                    Dim Segstringfn As String = System.Text.Encoding.UTF8.GetString(cltbname).Trim
                    If Segstringfn.Trim = vbNullString = False Then
                        LineTypeForm.CizgiTipiStringSegmentEkle(Segstringfn, 1, .segments)
                        For Each seg As CizgiTipiSegType In .segments
                            ' Lenght is the sum of absolute segment lengths, so negative gap
                            ' lengths add to it just as dashes do.
                            .Lenght += Math.Abs(seg.length)
                        Next
                    End If

                    FileGet(Fileno, pointerdeger)
                    FileGet(Fileno, .id)
                End If
            End With
            ' Collection.Add keyed by id throws if two records in tb carry the same id.
            tb.Add(ltall, ltall.id.ToString)
        End While


        If layoutcountBl = False Then
            doc.Linetypes.eskileritemlercikar()
            ' When tb holds exactly one line type, the built-in types cizgitipi_text,
            ' cizgitipi_centerDotted and cizgitipi_carpi are each added with ids 1-3 if the
            ' document lacks them. This happens before the file's types are added.
            If tb.Count = 1 Then
                If doc.Linetypes.Contains(cizgitipi_text) = False Then
                    Dim litem As CizgiTipi
                    litem = New CizgiTipi
                    litem.name = cizgitipi_text
                    litem.LineTypeScale = 1.0R
                    litem.segments = New Collection
                    litem.Description = ""
                    litem.id = 1
                    doc.Linetypes.itemadd(litem, cizgitipi_text)
                    litem = Nothing

                End If
                If doc.Linetypes.Contains(cizgitipi_centerDotted) = False Then
                    Dim litem As CizgiTipi
                    litem = New CizgiTipi
                    litem.name = cizgitipi_centerDotted
                    litem.LineTypeScale = 1.0R
                    litem.segments = New Collection
                    litem.Description = ""
                    litem.id = 2
                    doc.Linetypes.itemadd(litem, cizgitipi_centerDotted)
                    litem = Nothing
                End If
                If doc.Linetypes.Contains(cizgitipi_carpi) = False Then
                    Dim litem As CizgiTipi
                    litem = New CizgiTipi
                    litem.name = cizgitipi_carpi
                    litem.LineTypeScale = 1.0R
                    litem.segments = New Collection
                    litem.Description = ""
                    litem.id = 3
                    doc.Linetypes.itemadd(litem, cizgitipi_carpi)
                    litem = Nothing
                End If
            End If
            ' Buffered types are added under their names in the order they were read.
            For Each item As CizgiTipi In tb
                doc.Linetypes.itemadd(item, item.name)
            Next


        End If


    End Sub

    Private Sub CheckLineTypeFieldLength(ByVal Fileno As Integer, ByVal length As Integer)
        ' Seek gives the 1-based position of the next byte, so LOF - Seek + 1 is the number of
        ' bytes left.
        Dim remaining As Long = LOF(Fileno) - Seek(Fileno) + 1
        ' A length n reads n+1 bytes, so it must be below remaining: with 10 bytes left, 9 passes
        ' and 10 fails. Zero is let through because it is the end-of-table marker.
        If length < 0 OrElse (length > 0 AndAlso CLng(length) >= remaining) Then
            Throw New System.IO.InvalidDataException("Invalid line type field length in drawing file.")
        End If
    End Sub


End Class
