' Draws a tabular drawing entity whose top-left corner is its stored X/Y position. The table has a
' fixed header block and one row for each entry in the Direkler list of the active document's
' profile object. The layout comes from a 29-element column-width array. Running sums of that
' array give each column's right edge, and a column of width zero adds nothing and is skipped.
' drawalt renders the table with OpenGL lines and one shared TextObj; Draw calls it directly, or
' regen compiles it into a display list. enhDirekListesiRxplode builds the same layout as separate
' Line and TextObj entities shifted by xp/yp, and both passes write a computed DirekAort back into
' the entries. Option Compare Text makes every string comparison here, including Select Case on
' strings, case-insensitive.
Option Compare Text
Imports ObjLib
Imports ObjLib.AppSession
Imports ProjectText
Imports Tao.OpenGl.Gl


Namespace EnhProfil
''' <summary>
''' Point entity holding the table's anchor in _x/_y; every drawn coordinate is relative to that
''' anchor, with positive x to the right and rows growing toward negative y.
''' </summary>
Public Class Enh_Direk_Listesi
    Inherits PointEnt

    ''' <summary>
    ''' The full constructor sets these to 500 and 1000. Only BBoxupdate reads them; the drawn
    ''' table's size comes from the column widths and the entry count instead.
    ''' </summary>
    Public Width, Height As Double
    ''' <summary>
    ''' This single TextObj is reused for every on-screen label. Each textyaz call overwrites its
    ''' size, angle, string and origin before drawing, so any setting not overwritten carries over
    ''' to the next label.
    ''' </summary>
    Public TextObj As New TextObj

    ''' <summary>
    ''' Leaves ID at 0, so Draw renders immediately and regen returns at once. Width, Height and the
    ''' text style stay at their defaults.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Copies the position, layer, color, line type and weight into the base fields, fixes the line
    ''' type scale at 1 and sets the default box size.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Pt As Vector, ByVal LayerName As Layers, ByVal colors As AciColor, ByVal CizgiTip As CizgiTipi, ByVal lineweight1 As LineWeight)
        Me.ID = ID
        Me._x = Pt.X
        Me._y = Pt.Y
        Me.Width = 500
        Me.Height = 1000
        Me._Layer = LayerName
        Me._Color = colors
        Me.MyLineType = CizgiTip
        Me._LineTypeScale = 1
        Me._LineWeight = lineweight1
        ' Reads the text style through a late-bound chain of two property gets on ActiveDoc1,
        ' using names taken from TextResources, so ActiveDoc1 must be set when this constructor
        ' runs.
        Me.TextObj.TextStyle = CallByName(CallByName(ActiveDoc1, TextResources.dX(), CallType.Get), TextResources.dx(), CallType.Get)
        ' Type and every style field are assigned before the entity is passed to
        ' Drafting.ProfileDrawer.InitializeEntity, so that call receives a fully populated object.
        Me.Type = EntityType.ENH_Direk_Listesi
        Drafting.ProfileDrawer.InitializeEntity(Me)
    End Sub

    ''' <summary>
    ''' Boxes the area from Y-Height up to 100 units above Y. With the defaults 500 and 1000, the
    ''' box is 500 wide and runs from Y-1000 to Y+100.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        Me.BOundingBox.X = Me.X
        Me.BOundingBox.Y = Me.Y - Me.Height
        Me.BOundingBox.Width = Me.Width
        Me.BOundingBox.Height = Me.Height + 100
    End Sub

    ''' <summary>
    ''' MemberwiseClone copies fields shallowly, so the clone shares the same TextObj instance as
    ''' the original.
    ''' </summary>
    Public Overrides Sub Clone(ByRef Obj As Entity)
        Obj = Me.MemberwiseClone
    End Sub

    ''' <summary>
    ''' With ID 0 there is no display list, so the table is drawn immediately. Otherwise the list
    ''' compiled by regen is replayed, which shows whatever drawalt produced at the last regen.
    ''' </summary>
    Public Overrides Sub Draw()
        If Me.ID = 0 Then
            drawalt()
        Else
            glCallList(Me.ID)
        End If
    End Sub
    ''' <summary>
    ''' Renders the whole table around a pushed matrix translated to (X, Y). The steps run in a
    ''' fixed order: fixed header frame, column dividers, outer border, column headings from
    ''' DrawPoleHeader, then one row per entry. Nothing beyond the push and pop runs unless both the
    ''' main-form and document properties return an object.
    ''' </summary>
    Public Overrides Sub drawalt()
        ' The push here is balanced by the glPopMatrix at the end of this method, whichever branch
        ' runs, so the translation does not leak to later drawing.
        glPushMatrix()
        glTranslated(Me.X, Me.Y, 0)

        ' Column widths indexed 0 to 28. Each column's right edge is the running sum of widths up
        ' to and including it, and a width of 0 hides the column in every loop that checks for a
        ' width above 0.
        Dim colonlar(0 To 28) As Double
        colonlar(0) = 10 '"Sıra"
        colonlar(1) = 30 '"Hat Kotları"
        colonlar(2) = 15 '"Bast.Mes."
        colonlar(3) = 15 '"Aç.(soll)"
        colonlar(4) = 15 '"Aç.(sağl)"
        colonlar(5) = 15 '"Aç.(orta)"
        colonlar(6) = 15 '"Açı"
        colonlar(7) = 12 '"Nokta"
        colonlar(8) = 25 '"lehçet"
        colonlar(9) = 15 '"iletken"
        colonlar(10) = 15 '"Sol İzol.Tipi",
        colonlar(11) = 15 '"Sağ İzol.Tipi",
        colonlar(12) = 10 '"İzol.Boyu",
        colonlar(13) = 15 '"Trv.Tipi",
        colonlar(14) = 25 '"Trv.Tipi Alt"
        colonlar(15) = 40 '  "Yük Durumu"
        ' Columns 16 to 28 are all zero. They add nothing to any running sum, and the width check
        ' skips their header and row cases as long as they stay zero.
        colonlar(16) = 0 '"Sıra"
        colonlar(17) = 0 '"Enlem",
        colonlar(18) = 0 '"Boylam",
        colonlar(19) = 0 '"Direk Tipi",
        colonlar(20) = 0 '"Derinlik",
        colonlar(21) = 00 '"Aı.derinlig",
        colonlar(22) = 00 '"Ağırlık açık.",
        colonlar(23) = 00 '"Bağ.for.is.kuv"
        colonlar(24) = 00 ' "P0",
        colonlar(25) = 00 '"Pnom"
        colonlar(26) = 00 ' "Pkar"
        colonlar(27) = 00 '"Uygulanan.kuv."
        colonlar(28) = 00 '  "Diken tipi"

        ' Total table width. With the widths above:
        ' 10+30+15+15+15+15+15+12+25+15+15+15+10+15+25+40 = 287.
        Dim toplamuzu As Double = 0
        For i = 0 To 28
            toplamuzu += colonlar(i)
        Next

        ' Both late-bound gets must return an object before anything is drawn. If either is
        ' Nothing, only the matrix push and pop run and the entity appears empty.
        If CallByName(ActiveMainform1, TextResources.DR(), CallType.Get) IsNot Nothing Then

            If CallByName(ActiveDoc1, TextResources.Dr(), CallType.Get) IsNot Nothing Then

                ' The same property that passed the check above supplies the profile object; its
                ' Direkler list drives the row count and every row's values.
                Dim enhprofilobj As ENH_profil = CallByName(ActiveDoc1, TextResources.Dr(), CallType.Get)
                Dim hatkotu As Double
                hatkotu = Me.Y
                ''-------------LİNE
                glBegin(GL_LINES)

                ' Fixed frame of the top block: full-width horizontal lines at y 0 and -40. Their
                ' left ends are at the anchor and their right ends at the total width.
                glVertex2f(0, 0)
                glVertex2f(0 + toplamuzu, 0)
                glVertex2f(0, -40)
                glVertex2f(0 + toplamuzu, -40)
                glVertex2f(0, -40)
                glVertex2f(0 + toplamuzu, -40)
                ' These two verticals split the top block (y 0 to -40) into cells at x 70 and x
                ' 170.
                glVertex2f(70, 0)
                glVertex2f(70, -40)
                glVertex2f(170, 0)
                glVertex2f(170, -40)
                ' Four more full-width lines, at -50, -60, -70 and -80, create four 10-unit bands
                ' under the top block; -80 is where the column headings begin.
                glVertex2f(0, -50)
                glVertex2f(0 + toplamuzu, -50)
                glVertex2f(0, -60)
                glVertex2f(0 + toplamuzu, -60)
                glVertex2f(0, -70)
                glVertex2f(0 + toplamuzu, -70)
                glVertex2f(0, -80)
                glVertex2f(0 + toplamuzu, -80)


                ' Verticals at x 17 and 45 divide the four bands between y -40 and -80 into a
                ' narrow label cell and further cells.
                glVertex2f(17, -40)
                glVertex2f(17, -80)
                glVertex2f(45, -40)
                glVertex2f(45, -80)

                glEnd()
                If CallByName(CallByName(ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.[do](), CallType.Get) = gerilimtip.CiftDevre Then
                End If

                ' Top-block texts at fixed coordinates. Two larger ones sit at x 85, and two
                ' stacks of seven sit at x 180 and x 240, spaced 5.5 units apart from -5 down to
                ' -38.
                textyaz(TextResources.eL(), 85, -24, 4, 0)
                textyaz(TextResources.el(), 85, -35, 4.3, 0)
                textyaz(TextResources.eM(), 180, -5, 2.7, 0)
                textyaz(TextResources.em(), 180, -10.5, 2.7, 0)
                textyaz(TextResources.eN(), 180, -16, 2.7, 0)
                textyaz(TextResources.en(), 180, -21.5, 2.7, 0)
                textyaz(TextResources.eO(), 180, -27, 2.7, 0)
                textyaz(TextResources.eo(), 180, -32.5, 2.7, 0)
                textyaz(TextResources.eP(), 180, -38, 2.7, 0)

                textyaz(TextResources.ep(), 240, -5, 2.7, 0)
                textyaz(TextResources.eQ(), 240, -10.5, 2.7, 0)
                textyaz(TextResources.eq(), 240, -16, 2.7, 0)
                textyaz(TextResources.eR(), 240, -21.5, 2.7, 0)
                textyaz(TextResources.er(), 240, -27, 2.7, 0)
                textyaz(TextResources.eS(), 240, -32.5, 2.7, 0)
                textyaz(TextResources.es(), 240, -38, 2.7, 0)

                ' One text per band at x 5, each 3 units below its band's top line. For example,
                ' the band from -40 to -50 gets its text at -47.
                textyaz(TextResources.eT(), 5, -47, 3, 0)
                textyaz(TextResources.et(), 5, -57, 3, 0)
                textyaz(TextResources.eU(), 5, -67, 3, 0)
                textyaz(TextResources.eu(), 5, -77, 3, 0)

                Dim yaziyuksekligi, cubuklength As Double
                ' Bottom of the table, which allows for two rows beyond the entries. With 3
                ' entries: -90 - (3+2)*10 = -140. Row i's separator lies at -108-(i+1)*10, so the
                ' last one (i=2) is at -138, just above it.
                cubuklength = -90 - (enhprofilobj.Direkler.Count + 2) * 10

                ' Double defaults to 0, so konum starts at the left edge and becomes each column's
                ' right edge as widths are added.
                Dim konum As Double
                glBegin(GL_LINES)

                ' Stops at 27, so column 28 gets no divider of its own; once the widths run out,
                ' the later passes all repeat x = 287.
                For i = 0 To 27
                    konum = konum + colonlar(i)

                    ' Dividers listed here start at -80, the top of the heading band. The others
                    ' start at -95, below a grouping line drawn by the next Select, so those
                    ' columns share one heading cell above -95.
                    Select Case i
                        Case 0, 1, 5, 6, 7, 8, 9, 11, 14, 17, 18, 23, 25, 26, 27, 28

                            yaziyuksekligi = -80
                        Case Else
                            yaziyuksekligi = -95
                    End Select

                    ' The grouping lines run at -95 (the divider start minus 15), from a column's
                    ' right edge across the widths of the columns that follow it.
                    Select Case i
                        ' After column 1, konum is 40 and columns 2 to 5 add 60, so the line runs
                        ' from x 40 to 100. Columns 2 to 4 then get dividers only from -95 down,
                        ' at 55, 70 and 85.
                        Case 1
                            Dim topmesafe As Double = 0
                            For j = 2 To 5
                                topmesafe = topmesafe + colonlar(j)
                            Next
                            glVertex2f(konum, yaziyuksekligi - 15)
                            glVertex2f(konum + topmesafe, yaziyuksekligi - 15)

                        ' konum is 167 here and columns 10 and 11 add 30, so the grouping line
                        ' runs from 167 to 197.
                        Case 9
                            Dim topmesafe As Double = 0
                            For j = 10 To 11
                                topmesafe = topmesafe + colonlar(j)
                            Next
                            glVertex2f(konum, yaziyuksekligi - 15)
                            glVertex2f(konum + topmesafe, yaziyuksekligi - 15)

                        ' From 197 across columns 12 to 14 (50 units) to 247. Column 11 starts at
                        ' -80, so its line is also at -95.
                        Case 11
                            Dim topmesafe As Double = 0
                            For j = 12 To 14
                                topmesafe = topmesafe + colonlar(j)
                            Next
                            glVertex2f(konum, yaziyuksekligi - 15)
                            glVertex2f(konum + topmesafe, yaziyuksekligi - 15)

                        ' From 247 across columns 15 to 17, which add 40 only from column 15, so
                        ' the line ends at the right border, 287.
                        Case 14
                            Dim topmesafe As Double = 0
                            For j = 15 To 17
                                topmesafe = topmesafe + colonlar(j)
                            Next
                            glVertex2f(konum, yaziyuksekligi - 15)
                            glVertex2f(konum + topmesafe, yaziyuksekligi - 15)

                        ' With columns 19 to 25 at zero width, the grouping lines for columns 18
                        ' and 23 have zero length.
                        Case 18
                            Dim topmesafe As Double = 0
                            For j = 19 To 23
                                topmesafe = topmesafe + colonlar(j)
                            Next
                            glVertex2f(konum, yaziyuksekligi - 15)
                            glVertex2f(konum + topmesafe, yaziyuksekligi - 15)
                        Case 23
                            Dim topmesafe As Double = 0
                            For j = 24 To 25

                                topmesafe = topmesafe + colonlar(j)
                            Next
                            glVertex2f(konum, yaziyuksekligi - 15)
                            glVertex2f(konum + topmesafe, yaziyuksekligi - 15)

                    End Select

                    ' Each column's right divider runs from its heading start (-80 or -95) to the
                    ' table bottom computed above.
                    glVertex2f(konum, yaziyuksekligi)
                    glVertex2f(konum, cubuklength)
                Next
                glEnd()
                Dim cubukBaslangicY As Double
                ' Horizontal line at -110 separating the heading band (-80 to -110) from the first
                ' row. Row 0's text sits at -115.
                cubukBaslangicY = -110
                glBegin(GL_LINES)
                ' Left and right borders from the top line to the bottom, plus the heading/row
                ' separator and the closing bottom line, all full width.
                glVertex2f(0, 0)
                glVertex2f(0, cubuklength)
                glVertex2f(0 + toplamuzu, 0)
                glVertex2f(0 + toplamuzu, cubuklength)
                glVertex2f(0, cubukBaslangicY)
                glVertex2f(0 + toplamuzu, cubukBaslangicY)
                glVertex2f(0, cubuklength)
                glVertex2f(0 + toplamuzu, cubuklength)
                glEnd()
                'direk başlık yazma
                DrawPoleHeader(colonlar)
                ' Text angle is reset after the headings, because DrawPoleHeader may leave it at
                ' 90 from a rotated heading.
                TextObj.Angle.Z = 0
                ' One row per entry. Row i's text baseline is -105-(i+1)*10, so i=0 draws at -115
                ' and i=1 at -125, each row 10 units tall.
                For i = 0 To enhprofilobj.Direkler.Count - 1

                    ' The running x restarts at the left edge for each row, so konum is again the
                    ' right edge of column l.
                    konum = 0
                    Dim mevcutdirek As Direk = enhprofilobj.Direkler(i)
                    For l = 0 To 28
                        konum += colonlar(l)
                        Dim bakilacakcizgimesafe As Double
                        bakilacakcizgimesafe = colonlar(l)

                        ' Only columns with a positive width draw row content, so a column can be
                        ' hidden by setting its width to 0 without touching these cases.
                        If bakilacakcizgimesafe > 0 Then

                            TextObj.Angle.Z = 0
                            TextObj.FontSize = 3

                            Select Case l

                                Case 0
                                    ' Row number, counted from 1. The integer converts implicitly
                                    ' to the String parameter. The row separator runs from column
                                    ' 0's left edge (0) to the right edge of column 1 (10+30 =
                                    ' 40).
                                    textyaz(i + 1, konum - 5, -105 - (i + 1) * 10, 3, 0)
                                    glBegin(GL_LINES)
                                    glVertex2f(konum - colonlar(l), -108 - (i + 1) * 10)
                                    glVertex2f(konum + (colonlar(l + 1)), -108 - (i + 1) * 10)
                                    glEnd()

                                Case 1

                                    Dim miktar As String
                                    ' Splits DirekBastanMesafe by 1000: the whole part, then the
                                    ' TextResources.eV text, then the remainder rounded to 2
                                    ' decimals. For 12345.678 this gives 12, that text, and
                                    ' 345.68.
                                    miktar = Int(mevcutdirek.DirekBastanMesafe / 1000) & TextResources.eV() & Math.Round(((mevcutdirek.DirekBastanMesafe / 1000) - Int(mevcutdirek.DirekBastanMesafe / 1000)) * 1000, 2)

                                    ' Placed 28 units left of column 1's right edge, that is, 2
                                    ' units from the left of the 30-wide column.
                                    textyaz(miktar, konum - 28, -105 - (i + 1) * 10, 2, 0)

                                Case 2

                                    ' A line at -103 across column 2 (x 40 to 55), then a line at
                                    ' -108 from 55 across columns 3 and 4 to 85. These split the
                                    ' row into sub-cells.
                                    glBegin(GL_LINES)
                                    glVertex2f(konum - colonlar(l), -103 - (i + 1) * 10)
                                    glVertex2f(konum, -103 - (i + 1) * 10)
                                    glVertex2f(konum, -108 - (i + 1) * 10)   '<>
                                    glVertex2f(konum + (colonlar(l + 1) + colonlar(l + 2)), -108 - (i + 1) * 10)
                                    glEnd()

                                    ' The first row (i=0) gets no span values, so these cells stay
                                    ' empty for it.
                                    If i > 0 Then
                                        'aç.(soll) & aç.(sağl)
                                        textyaz(Math.Round(mevcutdirek.DirekSolAciklik, 2), konum - 13, -105 - (i + 1) * 10 + 5, 2, 0)

                                        Dim aciklik As Double
                                        ' Mean of the left and right spans, printed 15 units right
                                        ' of the left-span text, at x 57.
                                        aciklik = (mevcutdirek.DirekSolAciklik + mevcutdirek.DirekSagAciklik) / 2
                                        textyaz(Math.Round(aciklik, 2), konum - 13 + 15, -105 - (i + 1) * 10, 2, 0)

                                        ' 45*2/3 evaluates to 30, so this value lands at x
                                        ' 55-13+30 = 72.
                                        textyaz(Math.Round(mevcutdirek.DirekAgirlikAcikligi, 2), konum - 13 + 45 * 2 / 3, -105 - (i + 1) * 10, 2, 0)
                                        'aça.(ort)

                                        If mevcutdirek.Direktasiyicitip = direktasimatip.direkli Or
                                        mevcutdirek.Direktasiyicitip = direktasimatip.demirciynik Then
                                            ' Collects the current entry and walks back over
                                            ' directly preceding entries whose Direktasiyicitip is
                                            ' duz. The walk stops at the first other type, or
                                            ' after index 0.
                                            Dim m As New ArrayList
                                            m.Add(mevcutdirek)
                                            For j = i - 1 To 0 Step -1
                                                Dim aradirek As Direk = enhprofilobj.Direkler(j)
                                                If aradirek.Direktasiyicitip = direktasimatip.duz Then
                                                    m.Add(aradirek)
                                                Else
                                                    Exit For

                                                End If


                                            Next
                                            ' With no duz run before it, the value is just the
                                            ' entry's own left span.
                                            If m.Count = 1 Then
                                                Dim aort As Double
                                                aort = mevcutdirek.DirekSolAciklik

                                                ' Rotated 90 degrees at x 55+38 = 93. The y position
                                                ' rises 5 units for each entry collected, so with
                                                ' m.Count 1 and i=1 it is -125+5 = -120.
                                                textyaz(Math.Round(aort, 2), konum - 13 + 45 + 6, -105 - (i + 1) * 10 + 5 * m.Count, 2, 90)
                                                mevcutdirek.DirekAort = aort


                                            End If
                                            ' With more than one entry, the value is sqrt(Σa³ /
                                            ' Σa) over the collected left spans a. For spans 100
                                            ' and 200: (1,000,000+8,000,000)/300 = 30,000, giving
                                            ' about 173.21.
                                            If m.Count > 1 Then
                                                Dim toplam As Double = 0
                                                Dim toplamsol As Double = 0
                                                For Each otherdirek As Direk In m
                                                    toplam = toplam + otherdirek.DirekSolAciklik ^ 3
                                                    toplamsol = toplamsol + otherdirek.DirekSolAciklik

                                                Next
                                                Dim aort As Double
                                                aort = Math.Sqrt(toplam / toplamsol)




                                                ' Every collected entry, the current one included,
                                                ' first gets -i as DirekAort. Only the current entry
                                                ' is then overwritten with the computed value, so
                                                ' the preceding duz entries keep -i after this draw.
                                                For Each otherdirek As Direk In m

                                                    otherdirek.DirekAort = i * -1
                                                Next
                                                textyaz(Math.Round(aort, 2), konum - 13 + 45 + 6, -105 - (i + 1) * 10 + 5 * m.Count, 2, 90)

                                                ' Drawing is not read-only: this writes into the
                                                ' profile's entry object. Any reader of DirekAort
                                                ' sees the value from the most recent draw or
                                                ' explode pass.
                                                mevcutdirek.DirekAort = aort

                                            End If


                                            m = Nothing

                                            ' The left span is repeated at x 87 inside a small box
                                            ' whose lines at -103 and -110 run from 85 to 100, the
                                            ' width of column 2.
                                            textyaz(Math.Round(mevcutdirek.DirekSolAciklik, 2), konum - 13 + 45, -108 - (i + 1) * 10, 2, 0)
                                            glBegin(GL_LINES)

                                            glVertex2f(konum - 15 + 45, -103 - (i + 1) * 10)
                                            glVertex2f(konum - 15 + 45 + colonlar(l), -103 - (i + 1) * 10)
                                            glVertex2f(konum - 15 + 45, -110 - (i + 1) * 10)
                                            glVertex2f(konum - 15 + 45 + colonlar(l), -110 - (i + 1) * 10)

                                            glEnd()

                                        End If


                                    End If


                                Case 6

                                    ' The angle appears only when SomeNokta.SomeNo is above 0. The
                                    ' separator under it runs from 100 to the right edge of column
                                    ' 7 (115+12 = 127).
                                    If mevcutdirek.SomeNokta.SomeNo > 0 Then
                                        textyaz(Math.Round(mevcutdirek.DirekAci, 2), konum - 12, -105 - (i + 1) * 10, 2, 0)
                                    End If
                                    glBegin(GL_LINES)
                                    glVertex2f(konum - colonlar(l), -108 - (i + 1) * 10)
                                    glVertex2f((konum + (colonlar(l + 1))), -108 - (i + 1) * 10)
                                    glEnd()


                                Case 7

                                    ' When SomeNo is above 0, or DirekNo is 0, the label is looked
                                    ' up in KotPtler at index SomeNo, so KotPtler must hold that
                                    ' index in either case.
                                    If mevcutdirek.SomeNokta.SomeNo > 0 Or mevcutdirek.DirekNo = 0 Then


                                        textyaz(enhprofilobj.KotPtler(mevcutdirek.SomeNokta.SomeNo).label, konum - 10, -105 - (i + 1) * 10, 2, 0)
                                    End If

                                ' Same sub-cell pattern as column 2: a line at -103 from 127 to
                                ' 152, then a line at -108 from 152 across columns 9 and 10 to
                                ' 182.
                                Case 8
                                    glBegin(GL_LINES)
                                    glVertex2f(konum - colonlar(l), -103 - (i + 1) * 10)
                                    glVertex2f(konum, -103 - (i + 1) * 10)
                                    glVertex2f(konum, -108 - (i + 1) * 10)   '<>
                                    glVertex2f(konum + (colonlar(l + 1) + colonlar(l + 2)), -108 - (i + 1) * 10)
                                    glEnd()


                                ' The separator runs from column 9's left edge (152) to the right
                                ' border (287), so it also underlines every later column.
                                Case 9
                                    glBegin(GL_LINES)
                                    glVertex2f(konum - colonlar(l), -108 - (i + 1) * 10)
                                    glVertex2f(toplamuzu, -108 - (i + 1) * 10)
                                    glEnd()

                                    textyaz(mevcutdirek.iletkenTespiti, konum - 12, -105 - (i + 1) * 10, 2, 0)

                                ' Defaults to TextResources.dK and chooses the text by matching
                                ' iletkenTespiti against resource strings. If nothing matches,
                                ' neither text is drawn.
                                Case 10
                                    Dim sag_sol As String
                                    sag_sol = TextResources.dK()
                                    Select Case mevcutdirek.iletkenTespiti
                                        Case TextResources.ev(), TextResources.eW()

                                            ' Each side is taken only when it differs from dK. The
                                            ' right side is checked second, so it wins when both
                                            ' are set.
                                            If mevcutdirek.izolatorTipi_sol <> TextResources.dK() Then
                                                sag_sol = mevcutdirek.izolatorTipi_sol
                                            End If
                                            If mevcutdirek.izolatorTipi_sag <> TextResources.dK() Then
                                                sag_sol = mevcutdirek.izolatorTipi_sag
                                            End If
                                            textyaz(sag_sol, konum - 12, -105 - (i + 1) * 10, 2, 0)
                                            textyaz(TextResources.ew(), konum + 5, -105 - (i + 1) * 10, 2, 0)

                                        ' For these four matches, both sides are joined with the
                                        ' dQ text between them.
                                        Case TextResources.eX(), TextResources.ex(), TextResources.eY(), TextResources.ey()
                                            sag_sol = mevcutdirek.izolatorTipi_sol & TextResources.dQ() & mevcutdirek.izolatorTipi_sag
                                            textyaz(sag_sol, konum - 12, -105 - (i + 1) * 10, 2, 0)
                                            textyaz(TextResources.ew(), konum + 5, -105 - (i + 1) * 10, 2, 0)

                                        ' For these two matches, the middle type is used.
                                        Case TextResources.eZ(), TextResources.ez()
                                            sag_sol = mevcutdirek.izolatorTipi_orta
                                            textyaz(sag_sol, konum - 12, -105 - (i + 1) * 10, 2, 0)
                                            textyaz(TextResources.ew(), konum + 5, -105 - (i + 1) * 10, 2, 0)


                                    End Select

                                ' Prints i+1, the same 1-based row number as column 0, at the left
                                ' of column 12 (x 201).
                                Case 12
                                    textyaz(i + 1, konum - 6, -105 - (i + 1) * 10, 2, 0)

                                    Dim direkstr As String
                                    direkstr = TextResources.dK()
                                    ' Picks a resource text by Direktasiyicitip. For direkli, an
                                    ' angle above 170 selects Fa and anything else selects FB;
                                    ' unlisted types keep dK.
                                    Select Case mevcutdirek.Direktasiyicitip
                                        Case direktasimatip.duz
                                            direkstr = TextResources.FA()
                                        Case direktasimatip.direkli
                                            If mevcutdirek.DirekAci > 170 Then
                                                direkstr = TextResources.Fa()
                                            Else
                                                direkstr = TextResources.FB()
                                            End If

                                        Case direktasimatip.demirciynik
                                            direkstr = TextResources.Fb()
                                        Case direktasimatip.dk
                                            direkstr = TextResources.dK()

                                    End Select
                                    textyaz(direkstr, konum + 5, -105 - (i + 1) * 10, 2, 0)

                                    ' A DirekTepeKuvveti of exactly 0 shows DirekBoyu; any other
                                    ' value shows DirekTipi.
                                    If mevcutdirek.DirekTepeKuvveti = 0 Then
                                        textyaz(mevcutdirek.DirekBoyu, konum + 20, -105 - (i + 1) * 10, 2, 0)
                                    Else
                                        textyaz(mevcutdirek.DirekTipi, konum + 20, -105 - (i + 1) * 10, 2, 0)

                                    End If
                                ' Both traverse fields joined by the FC text, starting 35 units
                                ' left of column 15's right edge (x 252).
                                Case 15
                                    textyaz(mevcutdirek.TraversTipi & TextResources.FC() & mevcutdirek.TraversTipiAlt, konum - 35, -105 - (i + 1) * 10, 2, 0)

                            End Select

                        End If

                    Next

                Next

                ' Leaves the shared TextObj unrotated for whatever draws it next.
                TextObj.Angle.Z = 0

            End If

        End If
        ' Restores the matrix pushed at the start, which also ends the translation baked into a
        ' display list compiled by regen.
        glPopMatrix()
    End Sub
    ''' <summary>
    ''' Draws the column headings into the heading band through the shared TextObj. Each heading is
    ''' placed relative to its column's right edge, given by the running sum, and columns of width 0
    ''' get no heading.
    ''' </summary>
    Public Sub DrawPoleHeader(ByVal colonlar() As Double)
        ' Declared as Integer but accumulates Double widths; since the widths are whole numbers,
        ' the sums stay exact.
        Dim toplamuzu As Integer = 0
        Dim enhprofilobj As ENH_profil = CallByName(ActiveDoc1, TextResources.Dr(), CallType.Get)
        For i = 0 To 28
            toplamuzu += colonlar(i)

            ' Size 3 and angle 0 are reset for each visible column. The cases below that set
            ' textStr and Origin directly rely on these values.
            If colonlar(i) > 0 Then
                TextObj.Angle.Z = 0

                TextObj.FontSize = 3


                Select Case i
                    Case 0
                        ' Column 0's right edge is 10, so this heading is drawn rotated 90 degrees
                        ' at x 5, y -105.
                        textyaz(TextResources.Fc(), toplamuzu - 5, -105 - 0, 3, 90)
                    Case 1
                        textyaz(TextResources.FD(), toplamuzu - 20, -105 + 15, 3, 0)
                        textyaz(TextResources.Fd(), toplamuzu - 20, -105 + 9, 3, 0)
                        textyaz(TextResources.FE(), toplamuzu - 20, -105 + 3, 3, 0)

                    Case 2
                        textyaz(TextResources.Fe(), toplamuzu - 3, -105 + 16, 3, 0)
                        textyaz(TextResources.FF(), toplamuzu - 8, -105 - 0, 3, 0)


                    Case 6
                        textyaz(TextResources.Ff(), toplamuzu - 12, -105 + 15, 3, 0)
                        textyaz(TextResources.FG(), toplamuzu - 12, -105 + 9, 3, 0)
                        textyaz(TextResources.Fg(), toplamuzu - 10, -105 + 3, 3, 0)

                    Case 7
                        textyaz(TextResources.FH(), toplamuzu - 10, -105 + 10, 3, 0)
                        textyaz(TextResources.Fh(), toplamuzu - 8, -105 + 4, 3, 0)

                    Case 8
                        textyaz(TextResources.FI(), toplamuzu - 20, -105 + 7, 3, 0)

                    Case 9
                        textyaz(TextResources.Fi(), toplamuzu - 13, -105 + 10, 3, 0)
                        textyaz(TextResources.FJ(), toplamuzu - 12, -105 + 4, 3, 0)

                    ' These headings set the text and origin directly instead of calling textyaz,
                    ' so they draw with the size and angle set at the top of this iteration.
                    Case 10
                        TextObj.textStr = TextResources.Fe()
                        TextObj.Origin = New Vector(toplamuzu - 13, -105 + 16, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.Fj()
                        TextObj.Origin = New Vector(toplamuzu - 13, -105 + 5, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.FK()
                        TextObj.Origin = New Vector(toplamuzu - 13, -105 - 1, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.Fk()
                        TextObj.Origin = New Vector(toplamuzu + 6 - 1, -105 + 2, 0)
                        TextObj.drawalt()

                    Case 12
                        TextObj.textStr = TextResources.eC()
                        TextObj.Origin = New Vector(toplamuzu + 5, -105 + 16, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.Fh()
                        TextObj.Origin = New Vector(toplamuzu - 7, -105 - 0, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.FL()
                        TextObj.Origin = New Vector(toplamuzu - 7 + 11 - 1, -105 - 0, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.Fk()
                        TextObj.Origin = New Vector(toplamuzu - 7 + 32 - 1, -105 - 0, 0)
                        TextObj.drawalt()

                    Case 15
                        TextObj.textStr = TextResources.Fl()
                        TextObj.Origin = New Vector(toplamuzu - 37, -105 + 16, 0)
                        TextObj.drawalt()
                    ' Angle.Z set to 90 here stays in effect for both texts of this case, until
                    ' the next visible column resets it. With the current widths, cases 18 to 28
                    ' never run.
                    Case 18

                        TextObj.Angle.Z = 90
                        TextObj.textStr = TextResources.FM()
                        TextObj.Origin = New Vector(toplamuzu - 12, -105 - 0, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.Fm()
                        TextObj.Origin = New Vector(toplamuzu - 5, -105 + 3, 0)
                        TextObj.drawalt()
                    Case 19
                        TextObj.textStr = TextResources.FN()
                        TextObj.Origin = New Vector(toplamuzu - 10, -105 + 19, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.Fn()
                        TextObj.Origin = New Vector(toplamuzu + 5, -105 + 13, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.FO()
                        TextObj.Origin = New Vector(toplamuzu - 10, -105 - 0, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.eZ()
                        TextObj.Origin = New Vector(toplamuzu - 10 + 15 - 1, -105 - 0, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.Fo()
                        TextObj.Origin = New Vector(toplamuzu - 10 + 25 - 1, -105 - 0, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.FP()
                        TextObj.Origin = New Vector(toplamuzu - 10 + 35 - 1, -105 - 0, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.Fa()
                        TextObj.Origin = New Vector(toplamuzu - 10 + 45 - 1, -105 - 0, 0)
                        TextObj.drawalt()
                    Case 24

                        TextObj.textStr = TextResources.Fp()
                        TextObj.Origin = New Vector(toplamuzu - 8, -105 + 21, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.FQ()
                        TextObj.Origin = New Vector(toplamuzu - 10, -105 + 16, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.FK()
                        TextObj.Origin = New Vector(toplamuzu - 6, -105 + 12, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.Fq()
                        TextObj.Origin = New Vector(toplamuzu - 10, -105 - 0, 0)
                        TextObj.drawalt()

                        TextObj.textStr = TextResources.FR()
                        TextObj.Origin = New Vector(toplamuzu - 10 + 15 - 1, -105 - 0, 0)
                        TextObj.drawalt()

                    Case 26
                        TextObj.textStr = TextResources.Fr()
                        TextObj.Origin = New Vector(toplamuzu - 14, -105 + 21, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.FS()
                        TextObj.Origin = New Vector(toplamuzu - 14, -105 + 15, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.Fs()
                        TextObj.Origin = New Vector(toplamuzu - 16, -105 + 9, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.FT()
                        TextObj.Origin = New Vector(toplamuzu - 13, -105 + 3, 0)
                        TextObj.drawalt()
                        TextObj.textStr = TextResources.ed()
                        TextObj.Origin = New Vector(toplamuzu - 12, -105 - 3, 0)
                        TextObj.drawalt()

                    ' Columns 27 and 28 set the rotation after the text but before drawing, so it
                    ' still applies.
                    Case 27
                        TextObj.textStr = TextResources.Ft()
                        TextObj.Angle.Z = 90
                        TextObj.Origin = New Vector(toplamuzu - 6, -105 - 0, 0)
                        TextObj.drawalt()
                    Case 28
                        TextObj.textStr = TextResources.FU()
                        TextObj.Angle.Z = 90
                        TextObj.Origin = New Vector(toplamuzu - 4, -105 - 0, 0)
                        TextObj.drawalt()
                End Select

            End If

        Next

    End Sub
    ''' <summary>
    ''' Draws one label with the shared TextObj by setting its size, angle, string and X/Y origin. Z
    ''' and other properties keep whatever they held before.
    ''' </summary>
    Public Sub textyaz(ByVal txt1 As String, ByVal x1 As Double, ByVal y1 As Double, ByVal FontSize1 As Double, ByVal angle1 As Double)
        TextObj.FontSize = FontSize1
        TextObj.Angle.Z = angle1
        TextObj.textStr = txt1
        TextObj.Origin.X = x1
        TextObj.Origin.Y = y1
        TextObj.drawalt()
    End Sub

    ''' <summary>
    ''' Drag preview: redraws under a temporary x and y translation without changing the stored position.
    ''' </summary>
    Public Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        ' Because Draw replays the display list when ID is non-zero, the preview shows the
        ' position compiled at the last regen, shifted by dx and dy.
        glPushMatrix()
        glTranslatef(dx, dy, 0)
        Draw()
        glPopMatrix()
    End Sub

    ''' <summary>
    ''' Only x and y are stored; dz is ignored. A compiled display list still holds the old
    ''' translation until regen runs again.
    ''' </summary>
    Public Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        Me._x += dx
        Me._y += dy
    End Sub

    ''' <summary>
    ''' Without an ID there is no list to rebuild. Otherwise the old list is freed and drawalt is
    ''' recorded again, which also captures the current X, Y and the Direkler data at this moment.
    ''' </summary>
    Public Overrides Sub regen()
        If Me.ID = 0 Then Exit Sub
        glDeleteLists(Me.ID, 1)
        glNewList(Me.ID, GL_COMPILE)
        drawalt()
        glEndList()
    End Sub

    ''' <summary>
    ''' Always returns TextResources.dK, whatever the entity's content.
    ''' </summary>
    Public Overrides Function GetList() As String
        Return TextResources.dK()
    End Function

    ''' <summary>
    ''' Creates one Line entity from p1 to p2, scaled by olcek and then shifted by (xp, yp), with a
    ''' fresh GL id from GetGlID, then compiles and boxes it. Every caller here passes scale 1.
    ''' </summary>
    Public Sub cizgiciz(ByVal olcek As Double, ByVal p1 As Vector, ByVal p2 As Vector, ByVal layer As Layers, ByVal color1 As AciColor, ByVal linetype1 As CizgiTipi)
        Dim line1 As New Line(p1 * olcek + New Vector(xp, yp, 0), p2 * olcek + New Vector(xp, yp, 0), 0, GetGlID, layer, color1, linetype1, LineWeight.None)


        line1.regen()
        line1.BBoxupdate()

    End Sub
    ''' <summary>
    ''' Offset applied by cizgiciz and the nine-argument textyaz. enhDirekListesiRxplode sets it
    ''' first, so these helpers must not run before it does.
    ''' </summary>
    Dim xp, yp As Double
    ''' <summary>
    ''' Nine-argument overload used by the explode path. It creates a separate TextObj at (x, y) +
    ''' (xp, yp) with height h and Z angle d, then boxes and compiles it, leaving the shared TextObj
    ''' untouched.
    ''' </summary>
    Private Sub textyaz(ByVal Str As String, ByVal x As Double, ByVal y As Double, ByVal h As Double, ByVal d As Double, ByVal layer As Layers, ByVal color1 As AciColor, ByVal linetype1 As CizgiTipi, ByVal texstyle1 As TextStylesInfo)

        Dim angle1 As New Vector
        Dim h1 As Double = h
        angle1.Z = d

        Dim Str1 As String = Str


        Dim origin As Vector = New Vector(x, y, 0) + New Vector(xp, yp, 0)


        Dim textobje1 As New TextObj(origin, 0, GetGlID, layer, color1, linetype1, LineWeight.None, texstyle1, h1, Str1, angle1, False)
        textobje1.BBoxupdate()
        textobje1.regen()

    End Sub

    ''' <summary>
    ''' Rebuilds the on-screen table as standalone Line and TextObj entities placed at (dx, dy),
    ''' taking rows from the given profile instead of the active document. Layers, text style and
    ''' line type are looked up by name from ActiveDoc1.
    ''' </summary>
    Public Sub enhDirekListesiRxplode(ByVal dx As Double, ByVal dy As Double, ByVal profilobj As ENH_profil)

        ' These must be assigned before any helper call, because every coordinate below is
        ' relative and the helpers add this offset.
        xp = dx
        yp = dy

        Dim colonlar(0 To 28) As Double
        colonlar(0) = 10 '"Sıra"
        colonlar(1) = 30 '"Hat Kotları"
        colonlar(2) = 15 '"Bast.Mes."
        colonlar(3) = 15 '"Aç.(soll)"
        colonlar(4) = 15 '"Aç.(sağl)"
        colonlar(5) = 15 '"Aç.(orta)"
        colonlar(6) = 15 '"Açı"
        colonlar(7) = 12 '"Nokta"
        colonlar(8) = 25 '"lehçet"
        colonlar(9) = 15 '"iletken"
        colonlar(10) = 15 '"Sol İzol.Tipi",
        colonlar(11) = 15 '"Sağ İzol.Tipi",
        colonlar(12) = 10 '"İzol.Boyu",
        colonlar(13) = 15 '"Trv.Tipi",
        colonlar(14) = 25 '"Trv.Tipi Alt"
        colonlar(15) = 40 '  "Yük Durumu"
        colonlar(16) = 0 '"Sıra"
        colonlar(17) = 0 '"Enlem",
        colonlar(18) = 0 '"Boylam",
        colonlar(19) = 0 '"Direk Tipi",
        colonlar(20) = 0 '"Derinlik",
        colonlar(21) = 00 '"Aı.derinlig",
        colonlar(22) = 00 '"Ağırlık açık.",
        colonlar(23) = 00 '"Bağ.for.is.kuv"
        colonlar(24) = 00 ' "P0",
        colonlar(25) = 00 '"Pnom"
        colonlar(26) = 00 ' "Pkar"
        colonlar(27) = 00 '"Uygulanan.kuv."
        colonlar(28) = 00 '  "Diken tipi"




        Dim toplamuzu As Double = 0
        For i = 0 To 28
            toplamuzu += colonlar(i)
        Next

        ' One color object is shared by every line and text created in this pass.
        Dim renk As New AciColor(1, 1, 1)

        Dim verts As New List(Of PolylineVertex)

        Dim layerenh, layerdirekyazi, textstyle, linetype1 As Object

        ' The two layers are fetched through a late-bound chain of property gets on ActiveDoc1
        ' with resource names. They are held as Object and converted when passed to the Layers
        ' parameters.
        layerenh = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.FW())
        layerdirekyazi = CallByName(CallByName(CallByName(ActiveDoc1, TextResources.Fu(), CallType.Get), TextResources.FV(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Fw())

        ' Text style and line type are looked up the same way, with an indexed get on each
        ' collection.
        textstyle = CallByName(CallByName(ActiveDoc1, TextResources.FX(), CallType.Get), TextResources.Fv(), CallType.Get, TextResources.Fx())
        linetype1 = CallByName(CallByName(ActiveDoc1, TextResources.FY(), CallType.Get), TextResources.Fy(), CallType.Get, TextResources.FZ())

        Dim hatkotu As Double
        hatkotu = Me.Y

        ''-------------LİNE -------------------------------------------------


        cizgiciz(1, New Vector(0, 0, 0), New Vector(0 + toplamuzu, 0, 0), layerenh, renk, linetype1)
        ' Same fixed frame as drawalt, at the same relative coordinates: full-width lines at 0 and
        ' -40, verticals at 70 and 170, bands down to -80, and verticals at 17 and 45.
        cizgiciz(1, New Vector(0, -40, 0), New Vector(0 + toplamuzu, -40, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(0, -40, 0), New Vector(0 + toplamuzu, -40, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(70, 0, 0), New Vector(70, -40, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(170, 0, 0), New Vector(170, -40, 0), layerenh, renk, linetype1)

        cizgiciz(1, New Vector(0, -50, 0), New Vector(0 + toplamuzu, -50, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(0, -60, 0), New Vector(0 + toplamuzu, -60, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(0, -70, 0), New Vector(0 + toplamuzu, -70, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(0, -80, 0), New Vector(0 + toplamuzu, -80, 0), layerenh, renk, linetype1)


        cizgiciz(1, New Vector(17, -40, 0), New Vector(17, -80, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(45, -40, 0), New Vector(45, -80, 0), layerenh, renk, linetype1)

        ''---------------------------------------------------------------------------------------------
        If CallByName(CallByName(ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.[do](), CallType.Get) = gerilimtip.CiftDevre Then
        End If


        ' Top-block and band texts use the same positions and sizes as the on-screen pass, on the
        ' text layer.
        textyaz(TextResources.eL(), 85, -24, 4, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.el(), 85, -35, 4.3, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eM(), 180, -5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.em(), 180, -10.5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eN(), 180, -16, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.en(), 180, -21.5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eO(), 180, -27, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eo(), 180, -32.5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eP(), 180, -38, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)

        textyaz(TextResources.ep(), 240, -5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eQ(), 240, -10.5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eq(), 240, -16, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eR(), 240, -21.5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.er(), 240, -27, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eS(), 240, -32.5, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.es(), 240, -38, 2.7, 0, layerdirekyazi, renk, linetype1, textstyle)

        textyaz(TextResources.eT(), 5, -47, 3, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.et(), 5, -57, 3, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eU(), 5, -67, 3, 0, layerdirekyazi, renk, linetype1, textstyle)
        textyaz(TextResources.eu(), 5, -77, 3, 0, layerdirekyazi, renk, linetype1, textstyle)


        Dim yaziyuksekligi, cubuklength As Double
        Dim enhprofilobj As ENH_profil = profilobj
        ' Row count comes from the passed profile, so the bottom line is -90 - (Count+2)*10, for
        ' example -140 for 3 entries.
        cubuklength = -90 - (enhprofilobj.Direkler.Count + 2) * 10
        '-------------------------------------------------------------------------------------

        Dim konum As Double

        ' Same divider and grouping-line rules as drawalt. Each segment becomes its own Line
        ' entity on layerenh.
        For i = 0 To 27
            konum = konum + colonlar(i)

            Select Case i
                Case 0, 1, 5, 6, 7, 8, 9, 11, 14, 17, 18, 23, 25, 26, 27, 28

                    yaziyuksekligi = -80
                Case Else
                    yaziyuksekligi = -95
            End Select

            Select Case i
                Case 1
                    Dim topmesafe As Double = 0
                    For j = 2 To 5
                        topmesafe = topmesafe + colonlar(j)
                    Next
                    cizgiciz(1, New Vector(konum, yaziyuksekligi - 15, 0), New Vector(konum + topmesafe, yaziyuksekligi - 15, 0), layerenh, renk, linetype1)


                Case 9
                    Dim topmesafe As Double = 0
                    For j = 10 To 11
                        topmesafe = topmesafe + colonlar(j)
                    Next

                    cizgiciz(1, New Vector(konum, yaziyuksekligi - 15, 0), New Vector(konum + topmesafe, yaziyuksekligi - 15, 0), layerenh, renk, linetype1)


                Case 11
                    Dim topmesafe As Double = 0
                    For j = 12 To 14
                        topmesafe = topmesafe + colonlar(j)
                    Next
                    cizgiciz(1, New Vector(konum, yaziyuksekligi - 15, 0), New Vector(konum + topmesafe, yaziyuksekligi - 15, 0), layerenh, renk, linetype1)

                Case 14
                    Dim topmesafe As Double = 0
                    For j = 15 To 17
                        topmesafe = topmesafe + colonlar(j)
                    Next
                    cizgiciz(1, New Vector(konum, yaziyuksekligi - 15, 0), New Vector(konum + topmesafe, yaziyuksekligi - 15, 0), layerenh, renk, linetype1)

                Case 18
                    Dim topmesafe As Double = 0
                    For j = 19 To 23
                        topmesafe = topmesafe + colonlar(j)
                    Next
                    cizgiciz(1, New Vector(konum, yaziyuksekligi - 15, 0), New Vector(konum + topmesafe, yaziyuksekligi - 15, 0), layerenh, renk, linetype1)

                Case 23
                    Dim topmesafe As Double = 0
                    For j = 24 To 25

                        topmesafe = topmesafe + colonlar(j)
                    Next

                    cizgiciz(1, New Vector(konum, yaziyuksekligi - 15, 0), New Vector(konum + topmesafe, yaziyuksekligi - 15, 0), layerenh, renk, linetype1)

            End Select

            ' Each column's right divider runs from its heading start to the bottom, as in the
            ' on-screen pass.
            cizgiciz(1, New Vector(konum, yaziyuksekligi, 0), New Vector(konum, cubuklength, 0), layerenh, renk, linetype1)

        Next
        Dim cubukBaslangicY As Double
        cubukBaslangicY = -110

        ' Borders, the -110 heading/row separator and the bottom line, each as a separate Line.
        cizgiciz(1, New Vector(0, 0, 0), New Vector(0, cubuklength, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(toplamuzu, 0, 0), New Vector(toplamuzu, cubuklength, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(0, cubukBaslangicY, 0), New Vector(toplamuzu, cubukBaslangicY, 0), layerenh, renk, linetype1)
        cizgiciz(1, New Vector(0, cubuklength, 0), New Vector(toplamuzu, cubuklength, 0), layerenh, renk, linetype1)

        ' Column headings are created as entities by the explode variant, which also adds a title
        ' above the table.
        direkbaslikyaz_explode(colonlar, layerdirekyazi, layerenh, renk, linetype1, textstyle, profilobj)

        ' Same row layout as drawalt (baseline -105-(i+1)*10), reading entries from the passed
        ' profile.
        For i = 0 To enhprofilobj.Direkler.Count - 1

            konum = 0
            Dim mevcutdirek As Direk = enhprofilobj.Direkler(i)
            For l = 0 To 28
                konum += colonlar(l)
                Dim bakilacakcizgimesafe As Double
                bakilacakcizgimesafe = colonlar(l)

                If bakilacakcizgimesafe > 0 Then

                    TextObj.Angle.Z = 0

                    TextObj.FontSize = 3

                    Select Case l

                        Case 0


                            ' Row number from 1, with the row separator spanning columns 0 and 1
                            ' (x 0 to 40).
                            textyaz(i + 1, konum - 5, -105 - (i + 1) * 10, 3, 0, layerdirekyazi, renk, linetype1, textstyle)

                            cizgiciz(1, New Vector(konum - colonlar(l), -108 - (i + 1) * 10, 0), New Vector(konum + (colonlar(l + 1)), -108 - (i + 1) * 10, 0), layerenh, renk, linetype1)


                        Case 1

                            Dim miktar As String
                            ' Same whole/remainder split as on screen: 12345.678 becomes 12, the
                            ' eV text, then 345.68.
                            miktar = Int(mevcutdirek.DirekBastanMesafe / 1000) & TextResources.eV() & Math.Round(((mevcutdirek.DirekBastanMesafe / 1000) - Int(mevcutdirek.DirekBastanMesafe / 1000)) * 1000, 2)

                            textyaz(miktar, konum - 28, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                        Case 2
                            cizgiciz(1, New Vector(konum - colonlar(l), -103 - (i + 1) * 10, 0), New Vector(konum, -103 - (i + 1) * 10, 0), layerenh, renk, linetype1)
                            ' Sub-cell lines for column 2: at -103 across x 40 to 55, and at -108
                            ' from 55 to 85.
                            cizgiciz(1, New Vector(konum, -108 - (i + 1) * 10, 0), New Vector(konum + (colonlar(l + 1) + colonlar(l + 2)), -108 - (i + 1) * 10, 0), layerenh, renk, linetype1)

                            ' As on screen, the first entry (i=0) gets no span values.
                            If i > 0 Then
                                'aç.(soll) & aç.(sağl)
                                textyaz(Math.Round(mevcutdirek.DirekSolAciklik, 2), konum - 13, -105 - (i + 1) * 10 + 5, 2, 0, layerdirekyazi, renk, linetype1, textstyle)


                                Dim aciklik As Double
                                aciklik = (mevcutdirek.DirekSolAciklik + mevcutdirek.DirekSagAciklik) / 2
                                ' A non-zero aw_azaltmali replaces the mean of the left and right
                                ' spans; zero keeps the mean.
                                If mevcutdirek.aw_azaltmali <> 0 Then
                                    aciklik = mevcutdirek.aw_azaltmali

                                End If
                                textyaz(Math.Round(aciklik, 2), konum - 13 + 15, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                                ' The offset of 30 matches the on-screen 45*2/3, so this value
                                ' lands at x 72 in both passes.
                                textyaz(Math.Round(mevcutdirek.DirekAgirlikAcikligi, 2), konum - 13 + 30, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                                'aça.(ort)

                                If mevcutdirek.Direktasiyicitip = direktasimatip.direkli Or
                                mevcutdirek.Direktasiyicitip = direktasimatip.karsiagirmatasiyici1 Or
                                mevcutdirek.Direktasiyicitip = direktasimatip.demirciynik Or
                                mevcutdirek.Direktasiyicitip = direktasimatip.karsiagirmatasiyici3 Or
                                mevcutdirek.Direktasiyicitip = direktasimatip.karsiagirmatasiyici2 Then
                                    ' Starts the run with the current entry, for a wider set of
                                    ' types than on screen (three karsiagirmatasiyici values as
                                    ' well).
                                    Dim m As New ArrayList
                                    m.Add(mevcutdirek)
                                    ' The walk back also accepts direkli_de entries besides duz,
                                    ' and stops at the first other type or after index 0.
                                    For j = i - 1 To 0 Step -1
                                        Dim aradirek As Direk = enhprofilobj.Direkler(j)
                                        If aradirek.Direktasiyicitip = direktasimatip.duz Or aradirek.Direktasiyicitip = direktasimatip.direkli_de Then
                                            m.Add(aradirek)
                                        Else
                                            Exit For

                                        End If


                                    Next
                                    ' Single entry: the value is its own left span, as on screen.
                                    If m.Count = 1 Then
                                        Dim aort As Double
                                        aort = mevcutdirek.DirekSolAciklik

                                        textyaz(Math.Round(aort, 2), konum - 13 + 45 + 6, -105 - (i + 1) * 10 + 5 * m.Count, 2, 90, layerdirekyazi, renk, linetype1, textstyle)

                                        mevcutdirek.DirekAort = aort


                                    End If
                                    ' Several entries: sqrt(Σa³ / Σa). Spans 100 and 200 give
                                    ' sqrt(30,000), about 173.21.
                                    If m.Count > 1 Then
                                        Dim toplam As Double = 0
                                        Dim toplamsol As Double = 0
                                        For Each otherdirek As Direk In m
                                            toplam = toplam + otherdirek.DirekSolAciklik ^ 3
                                            toplamsol = toplamsol + otherdirek.DirekSolAciklik

                                        Next
                                        Dim aort As Double
                                        aort = Math.Sqrt(toplam / toplamsol)



                                        ' As on screen, the collected entries are all marked -i
                                        ' first, then the current entry alone receives the
                                        ' computed value, so exploding also writes into the
                                        ' profile's entries.
                                        For Each otherdirek As Direk In m

                                            otherdirek.DirekAort = i * -1
                                        Next
                                        textyaz(Math.Round(aort, 2), konum - 13 + 45 + 6, -105 - (i + 1) * 10 + 5 * m.Count, 2, 90, layerdirekyazi, renk, linetype1, textstyle)

                                        mevcutdirek.DirekAort = aort

                                    End If


                                    m = Nothing


                                    ' Repeats the left span at x 87 with the same two boxing lines
                                    ' at -103 and -110, from 85 to 100.
                                    textyaz(Math.Round(mevcutdirek.DirekSolAciklik, 2), konum - 13 + 45, -108 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)


                                    cizgiciz(1, New Vector(konum - 15 + 45, -103 - (i + 1) * 10, 0), New Vector(konum - 15 + 45 + colonlar(l), -103 - (i + 1) * 10, 0), layerenh, renk, linetype1)
                                    cizgiciz(1, New Vector(konum - 15 + 45, -110 - (i + 1) * 10, 0), New Vector(konum - 15 + 45 + colonlar(l), -110 - (i + 1) * 10, 0), layerenh, renk, linetype1)

                                End If

                            End If


                        Case 6
                            ' The angle appears only for SomeNo above 0. The separator runs from
                            ' 100 to 127.
                            If mevcutdirek.SomeNokta.SomeNo > 0 Then
                                textyaz(Math.Round(mevcutdirek.DirekAci, 2), konum - 12, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)
                            End If
                            cizgiciz(1, New Vector(konum - colonlar(l), -108 - (i + 1) * 10, 0), New Vector((konum + (colonlar(l + 1))), -108 - (i + 1) * 10, 0), layerenh, renk, linetype1)

                        Case 7

                            ' The same KotPtler index rule as on screen: index SomeNo must exist
                            ' when DirekNo is 0 or SomeNo is positive.
                            If mevcutdirek.SomeNokta.SomeNo > 0 Or mevcutdirek.DirekNo = 0 Then


                                textyaz(enhprofilobj.KotPtler(mevcutdirek.SomeNokta.SomeNo).label, konum - 10, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)
                            End If

                        Case 8

                            ' Sub-cell lines for column 8: at -103 from 127 to 152, and at -108
                            ' from 152 to 182.
                            cizgiciz(1, New Vector(konum - colonlar(l), -103 - (i + 1) * 10, 0), New Vector(konum, -103 - (i + 1) * 10, 0), layerenh, renk, linetype1)
                            cizgiciz(1, New Vector(konum, -108 - (i + 1) * 10, 0), New Vector(konum + (colonlar(l + 1) + colonlar(l + 2)), -108 - (i + 1) * 10, 0), layerenh, renk, linetype1)

                        Case 9

                            ' The separator runs from 152 to the full table width.
                            cizgiciz(1, New Vector(konum - colonlar(l), -108 - (i + 1) * 10, 0), New Vector(toplamuzu, -108 - (i + 1) * 10, 0), layerenh, renk, linetype1)

                            textyaz(mevcutdirek.iletkenTespiti, konum - 12, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)


                        Case 10
                            Dim sag_sol, sag As String
                            Dim izolatorlar() As String
                            ' The two insulator texts come from a late-bound indexed get on a
                            ' main-form object, passing the entry itself. The result must hold at
                            ' least two strings, for indexes 0 and 1.
                            izolatorlar = CallByName(CallByName(ActiveMainform1, TextResources.dV(), CallType.Get), TextResources.Fz(), CallType.Get, mevcutdirek)
                            sag_sol = izolatorlar(0)
                            sag = izolatorlar(1)
                            textyaz(sag_sol, konum - 12, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)
                            textyaz(sag, konum + 5, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                        Case 12
                            textyaz(i + 1, konum - 6, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                            Dim direkstr As String
                            direkstr = TextResources.dK()
                            ' This mapping differs from the on-screen one: direkli always gives
                            ' Fa, and direkli_de, karsiagirmatasiyici1 and karsiagirmatasiyici3
                            ' get their own texts. Unlisted types keep dK.
                            Select Case mevcutdirek.Direktasiyicitip
                                Case direktasimatip.duz
                                    direkstr = TextResources.FA()
                                Case direktasimatip.direkli_de
                                    direkstr = TextResources.fA()
                                Case direktasimatip.direkli
                                    direkstr = TextResources.Fa()
                                Case direktasimatip.demirciynik
                                    direkstr = TextResources.Fb()
                                Case direktasimatip.karsiagirmatasiyici1
                                    direkstr = TextResources.FB()
                                Case direktasimatip.karsiagirmatasiyici3
                                    direkstr = TextResources.fa()
                                Case direktasimatip.dk
                                    direkstr = TextResources.dK()

                            End Select
                            textyaz(direkstr, konum + 5, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                            ' A DirekTepeKuvveti of exactly 0 shows DirekBoyu; any other value
                            ' shows DirekTipi.
                            If mevcutdirek.DirekTepeKuvveti = 0 Then
                                textyaz(mevcutdirek.DirekBoyu, konum + 20, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)
                            Else
                                textyaz(mevcutdirek.DirekTipi, konum + 20, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                            End If
                        Case 15

                            ' Traverse fields joined by the FC text, at x 252.
                            textyaz(mevcutdirek.TraversTipi & TextResources.FC() & mevcutdirek.TraversTipiAlt, konum - 35, -105 - (i + 1) * 10, 2, 0, layerdirekyazi, renk, linetype1, textstyle)

                    End Select

                End If

            Next

        Next

    End Sub
    ''' <summary>
    ''' Creates the column headings as TextObj entities, using the same positions as DrawPoleHeader.
    ''' Each rotation is passed per call, so no angle carries over between texts.
    ''' </summary>
    Public Sub direkbaslikyaz_explode(ByVal colonlar() As Double, ByVal direklistesilayer_yazi As Layers, ByVal direklistesilayer As Layers, ByVal color1 As AciColor, ByVal linetype1 As CizgiTipi, ByVal texstyle1 As TextStylesInfo, ByVal profilobj As ENH_profil)
        ' Title drawn just above the table's top line (y 3) at the left edge, with its own color
        ' instead of color1.
        textyaz(TextResources.fB(), 0, 3, 3, 0, direklistesilayer_yazi, New AciColor(0, 0, 1), linetype1, texstyle1)
        Dim toplamuzu As Integer = 0
        '-------------------------------------------------------------------------
        For i = 0 To 28
            toplamuzu += colonlar(i)

            ' Only columns with a positive width get headings; the running sum already includes
            ' the current column, so offsets are measured from its right edge.
            If colonlar(i) > 0 Then

                Select Case i
                    Case 0
                        textyaz(TextResources.Fc(), toplamuzu - 5, -105 - 0, 3, 90, direklistesilayer_yazi, color1, linetype1, texstyle1)
                    Case 1
                        textyaz(TextResources.FD(), toplamuzu - 20, -105 + 15, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fd(), toplamuzu - 20, -105 + 9, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FE(), toplamuzu - 20, -105 + 3, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 2
                        textyaz(TextResources.Fe(), toplamuzu - 3, -105 + 16, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FF(), toplamuzu - 8, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 6


                        textyaz(TextResources.Ff(), toplamuzu - 12, -105 + 15, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FG(), toplamuzu - 12, -105 + 9, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fg(), toplamuzu - 10, -105 + 3, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)


                    Case 7
                        textyaz(TextResources.FH(), toplamuzu - 10, -105 + 10, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fh(), toplamuzu - 8, -105 + 4, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)


                    Case 8
                        textyaz(TextResources.FI(), toplamuzu - 20, -105 + 7, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 9
                        textyaz(TextResources.Fi(), toplamuzu - 13, -105 + 10, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FJ(), toplamuzu - 12, -105 + 4, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 10
                        textyaz(TextResources.Fe(), toplamuzu - 13, -105 + 16, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fj(), toplamuzu - 13, -105 + 5, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FK(), toplamuzu - 13, -105 - 1, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fk(), toplamuzu + 6 - 1, -105 + 2, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 12
                        textyaz(TextResources.eC(), toplamuzu + 5, -105 + 16, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fh(), toplamuzu - 7, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FL(), toplamuzu - 7 + 11 - 1, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fk(), toplamuzu - 7 + 32 - 1, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 15
                        textyaz(TextResources.Fl(), toplamuzu - 37, -105 + 16, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 18
                        ' Here only the first text of column 18 is rotated; the second is passed
                        ' angle 0.
                        textyaz(TextResources.FM(), toplamuzu - 12, -105 - 0, 3, 90, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fm(), toplamuzu - 5, -105 + 3, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 19

                        textyaz(TextResources.FN(), toplamuzu - 10, -105 + 19, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fn(), toplamuzu + 5, -105 + 13, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FO(), toplamuzu - 10, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.eZ(), toplamuzu - 10 + 15 - 1, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fo(), toplamuzu - 10 + 25 - 1, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1) '25
                        textyaz(TextResources.FP(), toplamuzu - 10 + 35 - 1, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1) '35
                        ' The texts of column 19 step right by 10 units (offsets 15, 25, 35, 45,
                        ' minus 1) from a base 10 units left of the column's right edge.
                        textyaz(TextResources.Fa(), toplamuzu - 10 + 45 - 1, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1) '45

                    Case 24
                        textyaz(TextResources.Fp(), toplamuzu - 8, -105 + 21, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FQ(), toplamuzu - 10, -105 + 16, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FK(), toplamuzu - 6, -105 + 12, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fq(), toplamuzu - 10, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FR(), toplamuzu - 10 + 15 - 1, -105 - 0, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 26
                        textyaz(TextResources.Fr(), toplamuzu - 14, -105 + 21, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FS(), toplamuzu - 14, -105 + 15, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.Fs(), toplamuzu - 16, -105 + 9, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.FT(), toplamuzu - 13, -105 + 3, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)
                        textyaz(TextResources.ed(), toplamuzu - 12, -105 - 3, 3, 0, direklistesilayer_yazi, color1, linetype1, texstyle1)

                    Case 27
                        ' Columns 27 and 28 have single headings rotated 90 degrees, close to
                        ' their right edges.
                        textyaz(TextResources.Ft(), toplamuzu - 6, -105 - 0, 3, 90, direklistesilayer_yazi, color1, linetype1, texstyle1)
                    Case 28
                        textyaz(TextResources.FU(), toplamuzu - 4, -105 - 0, 3, 90, direklistesilayer_yazi, color1, linetype1, texstyle1)


                End Select

            End If

        Next
    End Sub

End Class
End Namespace
