' Keeps a grid of cells as a drawable entity and renders it with OpenGL in immediate mode.
' Generate must run after ColCount and RowCount are set. It builds the keyed cell collection and
' the size arrays, counted from 1, that Draw, Move and BBoxupdate index. AddCollection calls
' Generate before it registers the object with its layer through a GCHandle. Draw fills each cell,
' strokes the chosen borders, then works out a text position per cell from its font size and
' column width. Move repeats the border and text passes at a shifted origin and then restores it,
' while MoveEnd applies the shift for good.
Imports System.Drawing
Imports Tao.OpenGl

''' <summary>
''' Origin is the top-left corner. Columns run rightward from it and rows run downward, with y
''' decreasing.
''' </summary>
Public Class TableObj
    Inherits Entity
    Public OzelRenk As Integer
    Dim A As Vector
    Sub New()
        ' Generate assigns the same Type again, so a table built either way ends with this value.
        Type = 11
    End Sub
    ''' <summary>
    ''' Each key is the row number, CellKeySeparator() and the column number, both counted from 1.
    ''' Every drawing loop reads each key from 1 to RowCount by 1 to ColCount, and Collection throws
    ''' on a missing key, so the counts and the collection must stay in step through Generate.
    ''' </summary>
    Public Cells As New Collection ' Her hücrenin içeriği
    Public ColCount As Integer ' Kolon sayısı 
    Public RowCount As Integer ' Satır sayısı
    ''' <summary>
    ''' Indexed 1 to ColCount; slot 0 is allocated by Generate's ReDim but never read. RowWith below
    ''' follows the same rule with RowCount.
    ''' </summary>
    Public Colwidth() As Double
    Public RowWith() As Double
    ''' <summary>
    ''' width and Height are totals that only Generate fills in. Changing one Colwidth or RowWith
    ''' entry later does not update them, whereas BBoxupdate sums the arrays itself.
    ''' </summary>
    Public width As Double ' Tablonun genişliği
    Public Height As Double ' Tablonun yüksekliği
    Public Origin As Vector ' Sol üst köşe noktası 
    Public Fontsize As Double
    Public Font As String
    ''' <summary>
    ''' Rebuilds the default grid first, so any cell content set before this call is discarded. Only
    ''' an ID above zero gets registered.
    ''' </summary>
    Public Sub AddCollection()
        Generate()

        If ID > 0 Then
            Dim GCHandlePtr1 As Runtime.InteropServices.GCHandle
            GCHandlePtr1 = Nothing
            ' Alloc makes a normal handle, which keeps this table reachable as long as the handle
            ' exists. Its IntPtr is kept both in Handle and in the layer's list, and freeing it
            ' falls to whoever owns that list. Calling this twice allocates and adds a second
            ' handle.
            GCHandlePtr1 = Runtime.InteropServices.GCHandle.Alloc(Me)
            Handle = Runtime.InteropServices.GCHandle.ToIntPtr(GCHandlePtr1)
            _Layer.CollectionEntities.Add(Runtime.InteropServices.GCHandle.ToIntPtr(GCHandlePtr1))
            GCHandlePtr1 = Nothing
        End If
    End Sub
    Public Overrides Sub Draw()

        ' Draws in three passes over the same grid: cell fills, then borders on top of them, then
        ' text placement. Each pass looks cells up by key, so every key from 1,1 to
        ' RowCount,ColCount must exist.
        Gl.glPushMatrix()
        ' glPushMatrix saves only the matrix, so blending stays disabled after this method
        ' returns.
        Gl.glDisable(Gl.GL_BLEND)
        Dim Colpos1, Rowpos1 As Double
        ' Colpos is sized at declaration with ColCount + 1 slots and Rowpos later by ReDim. Slot 0
        ' of each is set but never read.
        Dim Colpos(Me.ColCount), Rowpos() As Double
        Colpos1 = 0
        Rowpos1 = 0

        Dim m, n As Integer ' Döngü değişkenleri
        Dim pos1, pos2 As Vector
        Colpos(0) = 0
        ' Colpos(n) is the left edge of column n. With Origin.x = 0 and widths of 100, Colpos(1) =
        ' 0 and Colpos(2) = 100, and Colpos1 ends as the total width.
        For n = 1 To Me.ColCount
            Colpos(n) = Origin.x + Colpos1
            Colpos1 = Colpos1 + Me.Colwidth(n)
        Next

        ReDim Rowpos(Me.RowCount)
        Rowpos(0) = 0
        Rowpos1 = 0
        ' Rowpos(m) is the bottom edge of row m, below Origin.y. With Origin.y = 0 and rows of 20,
        ' Rowpos(1) = -20 and Rowpos(2) = -40. Rowpos(RowCount) is the bottom edge of the last row.
        For m = 1 To Me.RowCount
            Rowpos1 = Rowpos1 + Me.RowWith(m)
            Rowpos(m) = Origin.y - Rowpos1
        Next
        For m = 1 To Me.RowCount
            For n = 1 To Me.ColCount
                Dim cell1 As CellStructure = Me.Cells(CStr(m) & CellKeySeparator() & CStr(n))
                ' pos1 is the cell's bottom-left corner and pos2 its top-right, since Rowpos(m) is
                ' a bottom edge and the row height is added back.
                pos1.x = Colpos(n)
                pos1.y = Rowpos(m)
                pos2.x = pos1.x + Colwidth(n)
                pos2.y = pos1.y + RowWith(m)
                ' When ColorDrawing is True no colour is set here or in the border pass, so both
                ' use whatever colour is current in GL.
                If ColorDrawing = False Then
                    Gl.glColor3f(cell1.BackColor.X, cell1.BackColor.Y, cell1.BackColor.Z)

                End If
                ' The four vertices go top-left, top-right, bottom-right, bottom-left.
                Gl.glBegin(Gl.GL_POLYGON)
                Gl.glVertex3f(pos1.x, pos2.y, 0.0#)
                Gl.glVertex3f(pos2.x, pos2.y, 0.0#)
                Gl.glVertex3f(pos2.x, pos1.y, 0.0#)
                Gl.glVertex3f(pos1.x, pos1.y, 0.0#)

                Gl.glEnd()
            Next
        Next
        For m = 1 To Me.RowCount
            For n = 1 To Me.ColCount
                Dim cell1 As CellStructure = Me.Cells(CStr(m) & CellKeySeparator() & CStr(n))
                pos1.x = Colpos(n)
                pos1.y = Rowpos(m)
                pos2.x = pos1.x + Colwidth(n)
                pos2.y = pos1.y + RowWith(m)
                If ColorDrawing = False Then
                    ' A selected table draws every border in one colour instead of each cell's
                    ' BorderColor.
                    If Selected = False Then
                        Gl.glColor3f(cell1.BorderColor.X, cell1.BorderColor.Y, cell1.BorderColor.Z)
                    Else
                        Gl.glColor3f(A.X, A.Y, A.Z)
                    End If
                End If
                ' Each enabled edge is its own two-point line strip, so an edge shared by
                ' neighbouring cells is drawn twice when both cells enable it.
                If cell1.Border.Top = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos1.x, pos1.y, 0.0#)
                    Gl.glVertex3f(pos2.x, pos1.y, 0.0#)
                    Gl.glEnd()
                End If
                If cell1.Border.Left = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos1.x, pos1.y, 0.0#)
                    Gl.glVertex3f(pos1.x, pos2.y, 0.0#)
                    Gl.glEnd()
                End If
                If cell1.Border.right = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos2.x, pos1.y, 0.0#)
                    Gl.glVertex3f(pos2.x, pos2.y, 0.0#)
                    Gl.glEnd()
                End If
                If cell1.Border.bottom = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos1.x, pos2.y, 0.0#)
                    Gl.glVertex3f(pos2.x, pos2.y, 0.0#)
                    Gl.glEnd()
                End If

            Next

        Next
        Colpos1 = 0
        Rowpos1 = 0
        ' The text pass recomputes edges from running sums. After column n, Colpos1 is the
        ' right-edge offset, so subtracting Colwidth(n) gives the left edge, and Origin.y -
        ' Rowpos1 + RowWith(m) is the top of row m.
        For m = 1 To Me.RowCount
            Rowpos1 = Rowpos1 + Me.RowWith(m)
            Colpos1 = 0
            For n = 1 To Me.ColCount
                Colpos1 = Colpos1 + Me.Colwidth(n)

                Dim cell1 As CellStructure = Me.Cells(CStr(m) & CellKeySeparator() & CStr(n))

                Dim TS As TextStylesInfo = ActiveDoc1.TextStyles1(cell1.Font)

                ' Assigning to an Integer rounds a fractional font size, and every width and
                ' offset below scales with this rounded value.
                Dim h1 As Integer = cell1.FontSize

                Dim A1 As String = cell1.Text
                Dim pos3 As Vector
                pos3.x = Origin.x + Colpos1 - Colwidth(n)
                pos3.y = Origin.y - Rowpos1 + RowWith(m)

                pos3.z = 0.0#

                Dim TextWidth1 As Double = 0.0#
                Dim Sayac As Integer = 0

                Dim A11 As Integer = Len(A1)
                Dim m1 As Integer
                Dim palakazi1 As String
                ' Only characters equal to ExeScale() add width, half the font size each, and
                ' other characters add nothing here. With h1 = 9 and three such characters the sum
                ' is 13.5, which the factor 1.4 turns into 18.9.
                For m1 = 1 To A11
                    palakazi1 = Mid(A1, m1, 1)
                    If palakazi1 = ExeScale() Then
                        TextWidth1 = TextWidth1 + 0.5 * h1
                    End If
                    If palakazi1 <> ExeScale() And palakazi1 <> ExeFont() Then

                    End If
                Next
                TextWidth1 = TextWidth1 * 1.4
                ' Text narrower than the column puts pos3.y two thirds of the way up the row.
                ' Origin.y = 0, Rowpos1 = 20 and a row of 20 give -20 + 13.33 = -6.67.
                If TextWidth1 < Colwidth(n) Then


                    pos3.y = Origin.y - Rowpos1 + (2 * RowWith(m)) / 3
                Else
                    ' Wider text is treated as K1 lines of height h1 * 1.4 and is centred in the
                    ' row only when they fit. Width 150 in a column of 100 gives K1 = 3, and with
                    ' h1 = 9 that needs 37.8. That is more than a row of 20, so pos3.y stays at
                    ' the row's top, while in a row of 50 the spare 12.2 lowers it by 6.1.
                    Dim K1 As Double = (TextWidth1 / Colwidth(n)) * 2
                    If K1 * h1 * 1.4 < RowWith(m) Then

                        Dim Radius1 As Double = RowWith(m) - K1 * h1 * 1.4
                        pos3.y = Origin.y - Rowpos1 + RowWith(m) - Radius1 / 2
                    End If

                End If
                Dim tamgenislik As Double = TextWidth1
                Dim genislik As Double = Colwidth(n) * 0.9
                Sayac = 0 : TextWidth1 = 0

                ' The trimmed text is split at ExeScale(), and each piece adds half a font size to
                ' the running width. From the second piece on, once the width with that piece
                ' would pass the column width, the running width restarts at h1 * 1.455 and pos3.y
                ' moves down by h1 * 2.5, which is 22.5 for h1 = 9.
                Dim ObjSut As String() = Split(Trim(A1), ExeScale())
                Dim i As Integer
                For i = 0 To ObjSut.Count - 1
                    TextWidth1 = TextWidth1 + 0.5 * h1
                    If i > 0 Then
                        Dim tamgenislik1 As Double = 0
                        Dim m2 As Integer
                        Dim palakazi2 As String
                        For m2 = 1 To Len(ObjSut(i))
                            palakazi2 = Mid(ObjSut(i), m2, 1)
                            If palakazi2 = ExeScale() Then
                                tamgenislik1 = tamgenislik1 + 0.5 * h1
                            End If
                            If palakazi2 <> ExeScale() And palakazi2 <> ExeFont() Then

                            End If
                        Next
                        tamgenislik1 = TextWidth1 + tamgenislik1 * 1.4

                        If tamgenislik1 > Colwidth(n) Then
                            TextWidth1 = (h1) * 1.455
                            pos3.y = pos3.y - h1 * 2.5
                            Sayac = 0
                        End If
                    End If
                    ' Sayac ends as the number of characters in the pieces since it was last
                    ' reset.
                    For m1 = 1 To Len(ObjSut(i))
                        palakazi1 = Mid(ObjSut(i), m1, 1)
                        Sayac = Sayac + 1
                    Next
                Next
            Next
        Next


        ' Restores the matrix pushed at the start, so the push and pop must stay paired.
        Gl.glPopMatrix()
    End Sub
    Public Overrides Sub drawalt()

    End Sub
    ''' <summary>
    ''' Replaces the whole grid with defaults: every row 20 high and every column 100 wide, no
    ''' borders, a white background, and black border and font colours. With 3 rows and 4 columns,
    ''' Height ends at 60 and width at 400.
    ''' </summary>
    Public Sub Generate()
        Type = 11
        ' Clearing first lets Generate run again without Collection.Add failing on keys that
        ' already exist.
        Cells.Clear()
        ' ReDim without Preserve drops earlier sizes, so any custom widths or heights are reset
        ' too.
        ReDim Colwidth(Me.ColCount), RowWith(Me.RowCount)
        width = 0
        Height = 0
        Dim m, n As Integer
        For m = 1 To Me.RowCount
            Me.RowWith(m) = 20
            Height = Height + RowWith(m)
            For n = 1 To Me.ColCount
                ' Column widths are set inside the row loop, so with RowCount = 0 they stay 0 and
                ' width ends at 0 even when ColCount is above zero.
                Me.Colwidth(n) = 100
                Dim cell As New CellStructure
                With cell
                    .FontSize = 9
                    .Font = DefaultFontName
                    .Text = DefaultText
                    .Border.bottom = False
                    .Border.Left = False
                    .Border.right = False
                    .Border.Top = False
                    .BorderColor = New Vector(0.0#, 0.0#, 0.0#)
                    .BackColor = New Vector(1.0#, 1.0#, 1.0#)
                    .FontColor = New Vector(0.0#, 0.0#, 0.0#)
                End With
                Me.Cells.Add(cell, CStr(m) & CellKeySeparator() & CStr(n))
            Next n
        Next m

        For n = 1 To ColCount
            width = width + Colwidth(n)
        Next
    End Sub
    ''' <summary>
    ''' Gives a live preview of a drag. It shifts Origin, redraws the borders and the text pass in
    ''' white at the shifted place without cell fills, then puts Origin back, so the stored position
    ''' changes only through MoveEnd.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)

        ' a copies the three coordinates, so the restore at the end returns Origin exactly to
        ' where it was, whatever dx, dy and dz are.
        Dim a As New Vector(Origin.x, Origin.y, Origin.z)
        Origin.x = Origin.x + dx
        Origin.y = Origin.y + dy
        Origin.z = Origin.z + dz
        Gl.glColor3f(1, 1, 1)
        Gl.glPushMatrix()

        Dim Colpos1, Rowpos1 As Double
        Dim Colpos(Me.ColCount), Rowpos() As Double
        Colpos1 = 0
        Rowpos1 = 0

        Dim m, n As Integer ' Döngü değişkenleri
        Dim pos1, pos2 As Vector
        Colpos(0) = 0
        For n = 1 To Me.ColCount
            Colpos(n) = Origin.x + Colpos1
            Colpos1 = Colpos1 + Me.Colwidth(n)
        Next

        ReDim Rowpos(Me.RowCount)
        Rowpos(0) = 0
        Rowpos1 = 0
        For m = 1 To Me.RowCount
            Rowpos1 = Rowpos1 + Me.RowWith(m)
            Rowpos(m) = Origin.y - Rowpos1
        Next
        ' As in Draw, rows 1 to RowCount are visited.
        For m = 1 To Me.RowCount
            For n = 1 To Me.ColCount
                Dim cell1 As CellStructure = Me.Cells(CStr(m) & CellKeySeparator() & CStr(n))
                pos1.x = Colpos(n)
                pos1.y = Rowpos(m)
                pos2.x = pos1.x + Colwidth(n)
                pos2.y = pos1.y + RowWith(m)
                If cell1.Border.Top = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos1.x, pos1.y, 0.0#)
                    Gl.glVertex3f(pos2.x, pos1.y, 0.0#)
                    Gl.glEnd()
                End If
                If cell1.Border.Left = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos1.x, pos1.y, 0.0#)
                    Gl.glVertex3f(pos1.x, pos2.y, 0.0#)
                    Gl.glEnd()
                End If
                If cell1.Border.right = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos2.x, pos1.y, 0.0#)
                    Gl.glVertex3f(pos2.x, pos2.y, 0.0#)
                    Gl.glEnd()
                End If
                If cell1.Border.bottom = True Then
                    Gl.glBegin(Gl.GL_LINE_STRIP)
                    Gl.glVertex3f(pos1.x, pos2.y, 0.0#)
                    Gl.glVertex3f(pos2.x, pos2.y, 0.0#)
                    Gl.glEnd()
                End If

            Next

        Next
        Colpos1 = 0
        Rowpos1 = 0
        For m = 1 To Me.RowCount
            Rowpos1 = Rowpos1 + Me.RowWith(m)
            Colpos1 = 0
            For n = 1 To Me.ColCount
                Colpos1 = Colpos1 + Me.Colwidth(n)

                Dim cell1 As CellStructure = Me.Cells(CStr(m) & CellKeySeparator() & CStr(n))

                Dim TS As TextStylesInfo = ActiveDoc1.TextStyles1(cell1.Font)

                Dim h1 As Integer = cell1.FontSize
                Dim A1 As String = cell1.Text
                Dim pos3 As Vector
                pos3.x = Origin.x + Colpos1 - Colwidth(n)
                pos3.y = Origin.y - Rowpos1 + RowWith(m)
                pos3.z = 0.0#
                Dim TextWidth1 As Double = 0.0#
                Dim Sayac As Integer = 0
                Dim A11 As Integer = Len(A1)
                Dim m1 As Integer
                Dim palakazi1 As String
                For m1 = 1 To A11
                    palakazi1 = Mid(A1, m1, 1)
                    If palakazi1 = ExeScale() Then
                        TextWidth1 = TextWidth1 + 0.5 * h1
                    End If
                    If palakazi1 <> ExeScale() And palakazi1 <> ExeFont() Then

                    End If
                Next
                TextWidth1 = TextWidth1 * 1.4
                If TextWidth1 < Colwidth(n) Then
                    pos3.y = Origin.y - Rowpos1 + (2 * RowWith(m)) / 3
                Else
                    Dim K1 As Double = (TextWidth1 / Colwidth(n)) * 2
                    If K1 * h1 * 1.4 < RowWith(m) Then

                        Dim Radius1 As Double = RowWith(m) - K1 * h1 * 1.4
                        pos3.y = Origin.y - Rowpos1 + RowWith(m) - Radius1 / 2
                    End If

                End If
                Dim tamgenislik As Double = TextWidth1
                Dim genislik As Double = Colwidth(n) * 0.9
                Sayac = 0 : TextWidth1 = 0

                Dim ObjSut As String() = Split(Trim(A1), ExeScale())
                Dim i As Integer
                For i = 0 To ObjSut.Count - 1
                    TextWidth1 = TextWidth1 + 0.5 * h1
                    If i > 0 Then
                        Dim tamgenislik1 As Double = 0
                        Dim m2 As Integer
                        Dim palakazi2 As String
                        For m2 = 1 To Len(ObjSut(i))
                            palakazi2 = Mid(ObjSut(i), m2, 1)
                            If palakazi2 = ExeScale() Then
                                tamgenislik1 = tamgenislik1 + 0.5 * h1
                            End If
                            If palakazi2 <> ExeScale() And palakazi2 <> ExeFont() Then

                            End If
                        Next
                        tamgenislik1 = TextWidth1 + tamgenislik1 * 1.4

                        If tamgenislik1 > Colwidth(n) Then
                            TextWidth1 = (h1) * 1.455
                            pos3.y = pos3.y - h1 * 2.5
                            Sayac = 0
                        End If
                    End If
                    For m1 = 1 To Len(ObjSut(i))
                        palakazi1 = Mid(ObjSut(i), m1, 1)
                        Sayac = Sayac + 1
                    Next
                Next
            Next n
        Next m
        Gl.glPopMatrix()
        ' Undoes the shift made at the top; without it each preview call would add its delta to
        ' the stored origin.
        Origin = a
    End Sub
    ''' <summary>
    ''' Every table reports the same DefaultText value, whatever its cells contain.
    ''' </summary>
    Public Overrides Function GetList() As String
        Return DefaultText
    End Function
    ''' <summary>
    ''' Commits the same shift that Move previews, given the same delta.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Origin.x = Origin.x + dx
        Origin.y = Origin.y + dy
        Origin.z = Origin.z + dz
    End Sub
    Public Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)
        ' Only grip 0 drags the table, previewing a move by the offset from Pt to rawcoord. Other
        ' grip numbers are ignored.
        If GripNo = 0 Then

            Dim dx, dy, dz As Double
            dx = rawcoord.x - Pt.x
            dy = rawcoord.y - Pt.y
            dz = rawcoord.z - Pt.z
            Move(dx, dy, dz)
        End If
    End Sub
    Public Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub
    Public Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

    End Sub
    Public Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub
    Public Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub
    ''' <summary>
    ''' Sums the current size arrays rather than using width and Height, and stores a box anchored
    ''' at its bottom-left corner. Origin (0, 0), four columns of 100 and three rows of 20 give X =
    ''' 0, Y = -60, Width = 400 and Height = 60.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Dim General As New Vector
        Dim p3 As New Vector
        ' These extreme starting values are replaced before use, and p3 ends as Origin.x and the
        ' bottom edge.
        p3.x = 100000000000.0#
        p3.y = 100000000000.0#
        General.x = -100000000000.0#
        General.y = -100000000000.0#

        Dim Colpos1, Rowpos1 As Double
        Dim Colpos(Me.ColCount), Rowpos() As Double
        Colpos1 = 0
        Rowpos1 = 0

        Dim m, n As Integer ' Döngü değişkenleri
        For n = 1 To Me.ColCount
            Colpos(n) = Origin.x + Colpos1
            Colpos1 = Colpos1 + Me.Colwidth(n)
        Next
        ' General ends at the bottom-right corner: Origin.x plus the total column width, and
        ' Origin.y minus the total row height. As in Draw, this loop covers all RowCount rows.
        General.x = Origin.x + Colpos1


        ReDim Rowpos(Me.RowCount)
        Rowpos1 = 0
        For m = 1 To Me.RowCount
            Rowpos1 = Rowpos1 + Me.RowWith(m)
            Rowpos(m) = Origin.y - Rowpos1
        Next
        General.y = Origin.y - Rowpos1
        Dim w As Double = Math.Abs(General.x - Origin.x)
        Dim h As Double = Math.Abs(Origin.y - General.y)
        ' A table with no rows or columns, or with all sizes 0, still gets a box 0.01 wide or high
        ' instead of a zero one.
        If w < 0.001 Then w = 0.01
        If h < 0.001 Then h = 0.01
        p3.x = Origin.x
        p3.y = General.y
        Me.BOundingBox.X = p3.x
        Me.BOundingBox.Y = p3.y
        Me.BOundingBox.Width = w
        Me.BOundingBox.Height = h

    End Sub
    Public Overrides Sub Clone(ByRef Obj As Entity)

        ' MemberwiseClone is shallow, so the copy gets its own Cells collection with copies of the
        ' cells, its own size arrays and an empty Handle below.
        Dim T As TableObj = CType(Me.MemberwiseClone(), TableObj)
        ' Missing keys are skipped rather than failing, so a copy of an incomplete grid has the
        ' same gaps.
        T.Cells = New Collection
        Dim m, n As Integer
        For m = 1 To Me.RowCount
            For n = 1 To Me.ColCount
                Dim Anahtar As String = CStr(m) & CellKeySeparator() & CStr(n)
                If Me.Cells.Contains(Anahtar) Then
                    Dim cell1 As CellStructure = Me.Cells(Anahtar)
                    T.Cells.Add(New CellStructure With {.Text = cell1.Text, .Font = cell1.Font, .FontSize = cell1.FontSize, .FontColor = cell1.FontColor, .BackColor = cell1.BackColor, .BorderColor = cell1.BorderColor, .Border = cell1.Border}, Anahtar)
                End If
            Next
        Next
        If Me.Colwidth IsNot Nothing Then T.Colwidth = CType(Me.Colwidth.Clone(), Double())
        If Me.RowWith IsNot Nothing Then T.RowWith = CType(Me.RowWith.Clone(), Double())
        ' The copy holds no GCHandle and is not in any layer's list until a handle is made for it.
        T.Handle = Nothing
        Obj = T
    End Sub
    Public Overrides Sub EkrandaCizim(ByVal PolyPoints() As ObjLib.PolylineVertex, ByVal newMousePt As ObjLib.Vector)

    End Sub
    Public Overrides Sub LineWeightUpdate()

    End Sub
    Public Overrides Sub Mirror(ByVal p1 As ObjLib.Vector, ByVal p2 As ObjLib.Vector)

    End Sub
    Public Overrides Sub MirrorEnd(ByVal p1 As ObjLib.Vector, ByVal p2 As ObjLib.Vector)

    End Sub
    Public Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As ObjLib.Vector, ByVal scale1 As ObjLib.Vector)

    End Sub
    Public Overrides Sub regen()

    End Sub
    ''' <summary>
    ''' Returns five entries in a fixed order: colour index, layer, then three FindLanguage()
    ''' values. SetProperties reads the first two back by position, so the order must match.
    ''' </summary>
    Public Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)
        Dim GeneralProperty As New ArrayList
        GeneralProperty.Add(_Color.Index)
        GeneralProperty.Add(Layer)
        GeneralProperty.Add(FindLanguage())
        GeneralProperty.Add(FindLanguage())
        GeneralProperty.Add(FindLanguage())
        Prop = GeneralProperty
    End Sub
    Public Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)
        ' An entry whose text equals FindLanguage() means no change, so that value can be passed
        ' back untouched. Prop needs at least two entries, or the indexing fails.
        If Prop(0).ToString <> FindLanguage() Then _Color.Index = Prop(0)
        If Prop(1).ToString <> FindLanguage() Then Layer = Prop(1)

    End Sub
#Region "Sabitler"
    ' Placeholders: each holds its own name.
    Private Const DefaultFontName As String = "DefaultFontName"
    Private Const DefaultText As String = "DefaultText"
    ''' <summary>
    ''' Every cell lookup and Add builds its key with this, so all of them must see the same value.
    ''' </summary>
    Private Shared Function CellKeySeparator() As String
        Return "CellKeySeparator"
    End Function
    Private Shared Function ExeScale() As String
        Return "ExeScale"
    End Function
    Private Shared Function ExeFont() As String
        Return "ExeFont"
    End Function
    Private Shared Function FindLanguage() As String
        Return "FindLanguage"
    End Function
#End Region
End Class
