' Reads settings from the attributes of one block insert and draws a fixed sheet of lines,
' circles, arcs and text into the active document, placing every point at an offset from a single
' origin vector. The power attribute chooses a size band that fills four label strings, and the
' spec attribute can replace three of them. The geometry uses two line types, which are created
' here if missing and must exist before they are fetched by name. The calculation attribute lists
' ids separated by "|", and each id is resolved through CableCalculator.FindPolyLine. Each
' resolved polyline's value attribute supplies the numbers for one table column, while the code
' attribute supplies that column's labels by position. A further group of geometry is drawn only
' when the type attribute equals stringkod_ or is absent.
Imports System.Math
Imports ObjLib
Imports ObjLib.Defpoints
Imports ObjLib.Hatch
Imports App2.AttributeKeys

Namespace App.Drawing
Partial Module BlockAttributeUpdater

    ''' <summary>
    ''' Every dimension below is a literal offset from cizim_noktasi, which is the origin, so the
    ''' sheet's size and layout are fixed. Any shape drawn in a different place must be changed
    ''' through those offsets. Nothing is drawn when no document is active.
    ''' </summary>
    Public Sub DrawTitleBlock(ByVal ekle As Vector, ByVal h As BlockInsert)
        Dim kod_ As String
        Dim ozellik_ As String
        Dim tip_ As String
        Dim alan As Double
        Dim _ortalama_alan_ As String
        Dim _kat_adedi As String
        Dim _kesit_katsayi As String
        Dim part_ As String
        Dim r_ As Double
        Dim mahil As String
        Dim hesap_metodu_ As String

        If ActiveDocumentHost.ActiveDoc1 IsNot Nothing Then
            ' Two early exits run before any line type, layer or entity is created: a missing
            ' calculation attribute, and one whose value is no_value. Both show the block's name
            ' followed by msg81, so an invalid block leaves the document unchanged.
            If h.Attributes.ContainsKey(calculation) = False Then
                MsgBox(h.Attributes.Item(block_name).DefaultValue & msg81)
                Exit Sub
            End If
            If h.Attributes.Item(calculation).DefaultValue = no_value Then
                MsgBox(h.Attributes.Item(block_name).DefaultValue & msg81)
                Exit Sub
            End If

            ' The code and spec values default to no_value, and the later checks test against that
            ' value rather than against Nothing. An absent attribute is therefore handled the same
            ' way as one explicitly set to no_value.
            kod_ = no_value
            ozellik_ = no_value

            If h.Attributes.ContainsKey(spec_) Then
                ozellik_ = h.Attributes.Item(spec_).DefaultValue
            End If

            If h.Attributes.ContainsKey(code_) Then
                kod_ = h.Attributes.Item(code_).DefaultValue
            End If

            ' Because the type defaults to stringkod_, a block without a type attribute gets the
            ' extra geometry at the end of the method. Only an explicit, different type value
            ' suppresses it.
            tip_ = stringkod_

            If h.Attributes.ContainsKey(type_) Then
                tip_ = h.Attributes.Item(type_).DefaultValue
            End If

            alan = 0
            _ortalama_alan_ = no_value
            _kat_adedi = no_value
            _kesit_katsayi = no_value
            part_ = no_value
            ' These defaults are what get drawn when the attributes below do not override them. r_
            ' starts at 15, the method label starts at geo3d, and alan starts at 0, which selects
            ' the smallest band.
            r_ = 15
            mahil = no_value
            hesap_metodu_ = geo3d

            ' alan is taken from the power attribute's string value through implicit conversion,
            ' so a non-numeric value would throw here. The block name, and the check that switches
            ' the method label to geo_alt when mode_ converts to 0, happen only when power_ is
            ' present. The mode_ attribute is read without its own ContainsKey check.
            If h.Attributes.ContainsKey(power_) Then
                alan = h.Attributes.Item(power_).DefaultValue
                mahil = h.Attributes.Item(block_name).DefaultValue
                If CInt(h.Attributes.Item(mode_).DefaultValue) = 0 Then
                    hesap_metodu_ = geo_alt
                End If
            End If

            ' The cases are tested from top to bottom, and the first match wins, so each bound is
            ' an exclusive upper limit. For example, 50 and 50.9 select the first band, 100
            ' selects the second, 160 the third, 250 the fourth and 400 the fifth. A negative
            ' value also falls into the first band. A value of 401 or more shows msg_range and
            ' exits before anything is created in the document.
            Select Case alan
                Case Is < 51
                    _ortalama_alan_ = alan_50
                    _kat_adedi = kat_50
                    _kesit_katsayi = kesit_50
                    part_ = part_50
                Case Is < 101
                    _ortalama_alan_ = alan_100
                    _kat_adedi = kat_100
                    _kesit_katsayi = kesit_100
                    ' The 100, 160 and 250 bands share part_100_250 but keep their own area,
                    ' floor-count and section labels.
                    part_ = part_100_250
                Case Is < 161
                    _ortalama_alan_ = alan_160
                    _kat_adedi = kat_160
                    _kesit_katsayi = kesit_160
                    part_ = part_100_250
                Case Is < 251
                    _ortalama_alan_ = alan_250
                    _kat_adedi = kat_250
                    _kesit_katsayi = kesit_250
                    part_ = part_100_250
                Case Is < 401
                    _ortalama_alan_ = alan_400
                    _kat_adedi = kat_400
                    _kesit_katsayi = kesit_400
                    part_ = part_400
                Case Else
                    MsgBox(msg_range)
                    Exit Sub
            End Select

            ' The spec value is cut at its first "|" and the remaining head is split on ";". For
            ' example, "a;b;2.5|rest" gives {"a","b","2.5"}, which sets the section label to a,
            ' the average-area label to b and r_ to 2.5. The head needs at least three fields when
            ' its first field is not no_value, and the third field must convert to Double.
            If ozellik_ <> no_value Then
                Dim _ayar() As String = ozellik_.Split(CChar("|"))(0).Split(CChar(";"))
                If _ayar(0) <> no_value Then
                    _kesit_katsayi = _ayar(0)
                    _ortalama_alan_ = _ayar(1)
                    r_ = CDbl(_ayar(2))
                End If
            End If

            ' The continuous line type is fetched without a Contains check. It is passed to
            ' EnsureLayer as the layer line type.
            Dim sabit_cizgi As CizgiTipi = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(continuous)

            ' The auxiliary line type is built only when absent and is keyed by its own name.
            ' Repeated calls therefore reuse the first definition instead of adding duplicates,
            ' even if the pattern constants have changed since then.
            If ActiveDocumentHost.ActiveDoc1.LineTypes.Contains(yardimci_cizgi) = False Then
                Dim yeni_tip As New CizgiTipi
                yeni_tip.name = yardimci_cizgi
                yeni_tip.LineTypeScale = 1
                yeni_tip.description = yardimci_cizgi_aciklama
                yeni_tip.segments = New Collection
                ' CizgiTipiStringSegmentEkle fills the segments collection from the pattern
                ' string, here with the argument 0.3. The loop then totals the pattern length from
                ' absolute values, so a segment stored with a negative length still adds its size.
                ' For example, segments 0.5 and -0.25 give a length of 0.75.
                LineTypeForm.CizgiTipiStringSegmentEkle(yardimci_cizgi_deseni, 0.3, yeni_tip.segments)
                For Each seg As CizgiTipiSegType In yeni_tip.segments
                    yeni_tip.Lenght += Math.Abs(seg.length)
                Next
                ' The new id is one past the current number of line types, for example 6 when five
                ' exist. This value depends on the collection's count at this moment.
                yeni_tip.id = ActiveDocumentHost.ActiveDoc1.LineTypes.Count + 1
                ActiveDocumentHost.ActiveDoc1.LineTypes.Add(yeni_tip, yardimci_cizgi)
                yeni_tip = Nothing
            End If

            Dim yardimci_tip As CizgiTipi = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(yardimci_cizgi)

            ' This repeats the auxiliary line type setup for the processing line type, using its
            ' own name, description and pattern, and 0.1 as the pattern argument. This line type
            ' is used only for the three lines that link the diagram and the table columns.
            If ActiveDocumentHost.ActiveDoc1.LineTypes.Contains(islem_cizgisi) = False Then
                Dim islem_tipi As New CizgiTipi
                islem_tipi.name = islem_cizgisi
                islem_tipi.LineTypeScale = 1
                islem_tipi.description = islem_cizgisi_aciklama
                islem_tipi.segments = New Collection
                LineTypeForm.CizgiTipiStringSegmentEkle(islem_cizgisi_deseni, 0.1, islem_tipi.segments)
                For Each seg As CizgiTipiSegType In islem_tipi.segments
                    islem_tipi.Lenght += Math.Abs(seg.length)
                Next
                islem_tipi.id = ActiveDocumentHost.ActiveDoc1.LineTypes.Count + 1
                ActiveDocumentHost.ActiveDoc1.LineTypes.Add(islem_tipi, islem_cizgisi)
                islem_tipi = Nothing
            End If

            Dim islem_cizgisi_ As CizgiTipi = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(islem_cizgisi)

            ' Both layers are ensured with color 7, the continuous line type and weight W15. This
            ' runs before the layer lookups, which fetch the layers by name and would not find
            ' them otherwise.
            Dim katman_rengi As New AciColor(7)
            EnsureLayer(cizim_katmani, sabit_cizgi, katman_rengi, LineWeight.W15)
            EnsureLayer(yazi_katmani, sabit_cizgi, katman_rengi, LineWeight.W15)

            Dim yazi_stili_ As Object = ActiveDocumentHost.ActiveDoc1.TextStyles.Item(yazi_stili)
            ' In ACI numbering 256 means ByLayer, so every entity below takes its color from the
            ' layer it is placed on.
            Dim resim As New AciColor(256)
            ' Nearly every entity uses this line type. islem_cizgisi_ is passed in only at the
            ' three places that draw links. All entities and texts go on the katman layer.
            Dim cizgi_tipi__ As Object = ActiveDocumentHost.ActiveDoc1.LineTypes.Item(cizim_cizgi_tipi)
            Dim katman As Layers = ActiveDocumentHost.ActiveDoc1.Tables.Layers.Item(cizim_katmani)
            Dim yazi_katman As Layers = ActiveDocumentHost.ActiveDoc1.Tables.Layers.Item(yazi_katmani)

            Dim cizim_noktasi As New Vector(0, 0, 0)

            Dim p_1 As Vector
            Dim p_2 As Vector
            Dim p_3 As Vector
            Dim p_4 As Vector
            Dim p_5 As Vector
            Dim p_6 As Vector
            Dim p_7 As Vector
            Dim p_8 As Vector
            Dim yazi_noktasi As Vector

            ' The outer frame runs from x -61.75 to 98.75 and from y 21 to -200, which gives a
            ' rectangle 160.5 wide and 221 tall around the origin.
            p_1 = cizim_noktasi + New Vector(-61.75, 21)
            p_2 = cizim_noktasi + New Vector(98.75, 21)
            p_3 = cizim_noktasi + New Vector(98.75, -200)
            p_4 = cizim_noktasi + New Vector(-61.75, -200)

            'dış çerçevesi
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
            CreateLine(katman, cizgi_tipi__, resim, p_2, p_3)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_1)

            'üstteki daire
            Dim dayak As Vector = cizim_noktasi
            ' The two circles have radius 3.5 and centers 5.3 apart. Because 5.3 is less than 7,
            ' they overlap.
            Dim r As Double = 3.5

            CreateCircle(katman, cizgi_tipi__, resim, dayak, r)
            Dim merkez_ As Vector = cizim_noktasi - New Vector(0, 5.3)
            CreateCircle(katman, cizgi_tipi__, resim, merkez_, r)

            ' The three lines form a triangle whose corners lie on a radius of 2.16 at 90°, 210°
            ' and 330°. 2.16·cos30° ≈ 1.87 and 2.16·sin30° = 1.08 give the offsets.
            p_1 = cizim_noktasi + New Vector(1.87, -1.08)
            p_2 = cizim_noktasi + New Vector(0, 2.16)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = cizim_noktasi + New Vector(-1.87, -1.08)
            p_2 = cizim_noktasi + New Vector(0, 2.16)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = cizim_noktasi + New Vector(-1.87, -1.08)
            p_2 = cizim_noktasi + New Vector(1.87, -1.08)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            ' The lines from merkez_ are spokes toward the same three directions as the triangle's
            ' corners, drawn from the lower circle's center.
            p_1 = merkez_
            p_2 = merkez_ + New Vector(1.87, -1.08)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = merkez_
            p_2 = merkez_ + New Vector(-1.87, -1.08)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = merkez_
            p_2 = merkez_ + New Vector(0, 2.16)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            ' The first text line starts with the power value as read from the attribute, followed
            ' by info68. It is the largest text on the sheet, at height 3.
            yazi_noktasi = cizim_noktasi + New Vector(-13.5, 15.9)
            CreateText(alan & info68, yazi_noktasi.X, yazi_noktasi.Y, 3, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = cizim_noktasi + New Vector(-21, 9)
            CreateText(info69, yazi_noktasi.X, yazi_noktasi.Y, 3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = cizim_noktasi + New Vector(78.15, 14.8)
            CreateText(info70, yazi_noktasi.X, yazi_noktasi.Y, 1.85, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' mahil stays no_value unless the power attribute was present, so that is the text
            ' drawn here in that case. The method label on the next line is either geo3d or
            ' geo_alt.
            yazi_noktasi = cizim_noktasi + New Vector(-56.7, 18)
            CreateText(mahil, yazi_noktasi.X, yazi_noktasi.Y, 1.9, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = cizim_noktasi + New Vector(-56.7, 14)
            CreateText(hesap_metodu_ & info71, yazi_noktasi.X, yazi_noktasi.Y, 1.9, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = cizim_noktasi + New Vector(-56.7, 10)
            CreateText(info72, yazi_noktasi.X, yazi_noktasi.Y, 1.9, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            p_1 = merkez_
            ' islem_noktasi lies 20.65 below the lower circle's center, at (0, -25.95) from the
            ' origin. The left, right, arrow and downward branches all start from this point.
            Dim islem_noktasi As Vector = merkez_ + New Vector(0, -20.65)
            CreateLine(katman, islem_cizgisi_, resim, p_1, islem_noktasi)

            yazi_noktasi = cizim_noktasi + New Vector(-1, -25)
            ' The two rotated labels carry the section value and r_. At an angle of 90, they read
            ' upward beside the processing line.
            CreateText(_kesit_katsayi & info73, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 90, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = cizim_noktasi + New Vector(1.8, -19)
            CreateText(r_ & info74, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 90, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The left branch runs 10 to the left and ends at dayak_. A 4.3 by 1.4 rectangle then
            ' extends further left from there. The tick at -2.15 crosses the rectangle's midpoint
            ' and reaches 1.79 above and below it.
            p_1 = islem_noktasi
            p_2 = p_1 + New Vector(-10, 0)

            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi

            Dim dayak_ As Vector = p_2

            p_1 = dayak_ + New Vector(-4.3, 0.7)
            p_2 = dayak_ + New Vector(0, 0.7)
            p_3 = dayak_ + New Vector(0, -0.7)
            p_4 = dayak_ + New Vector(-4.3, -0.7)

            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
            CreateLine(katman, cizgi_tipi__, resim, p_2, p_3)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_1)

            CreateLine(katman, cizgi_tipi__, resim, dayak_ + New Vector(-2.15, 1.79), dayak_ + New Vector(-2.15, -1.79))

            yazi_noktasi = dayak_ + New Vector(-3.8, 2.85)
            CreateText(mahlin, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            'alttaki yatay
            p_1 = dayak_ + New Vector(-4.3, 0)
            p_2 = dayak_ + New Vector(-8.64, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
            CreateCircle(katman, cizgi_tipi__, resim, p_2 + New Vector(-0.36, 0), 0.36)

            p_1 = dayak_ + New Vector(-9, 0.36)
            p_2 = dayak_ + New Vector(-9, 6.15)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            ' dayak__ is the top of that vertical. The slanted line and its crossbars are placed
            ' relative to p_3 and p_5, and p_2 and p_5 are reused as scratch points.
            Dim dayak__ As Vector = p_2
            p_3 = p_2 + New Vector(0.23, 0.63)
            p_4 = p_2 + New Vector(2.62, 3.45)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            p_5 = p_3 + New Vector(0.95, 1.12)
            p_6 = p_5 + New Vector(-2.2, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            p_1 = p_3 + New Vector(1.75, 2.06)
            p_2 = p_5 + New Vector(-2.2, 0.94)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_5 = p_2 + New Vector(0, -1.94)
            p_6 = p_2 + New Vector(0, 1.06)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            ' The two small rings are placed so that they meet the lines. The lower one, centered
            ' 0.36 above dayak__, rests on the vertical's end. The upper one is centered at 5.76,
            ' and the next line starts at its top, 5.76 + 0.36 = 6.12. The line runs up to 13.62.
            CreateCircle(katman, cizgi_tipi__, resim, dayak__ + New Vector(0, 0.36), 0.36)

            CreateCircle(katman, cizgi_tipi__, resim, dayak__ + New Vector(0, 5.760000000000001), 0.36)
            p_3 = dayak__ + New Vector(0, 6.12)
            p_4 = dayak__ + New Vector(0, 13.620000000000001)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            ' A line runs 12.14 to the left and ends at dayak___. There a vertical of ±2.16 and an
            ' arc of radius 2.16 from π/2 to 3π/2 share that height. The vertical spans the arc's
            ' full diameter of 4.32.
            p_5 = dayak__ + New Vector(-0.36, 0.36)
            p_6 = dayak__ + New Vector(-12.5, 0.36)

            Dim dayak___ As Vector = p_6

            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)
            p_7 = p_6 + New Vector(0, 2.16)
            p_8 = p_6 + New Vector(0, -2.16)
            CreateLine(katman, cizgi_tipi__, resim, p_7, p_8)

            CreateArc(katman, cizgi_tipi__, resim, p_6, 2.16, Math.PI / 2, 3 * Math.PI / 2)

            ' The two short lines are placed relative to p_7, the top of the vertical at dayak___,
            ' so they stay tied to the half-circle shape if that shape is moved.
            p_5 = p_7 + New Vector(-2.16, -2.16)
            p_6 = p_7 + New Vector(-4.32, -2.16)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            p_5 = p_7 + New Vector(-3.24, -1.08)
            p_6 = p_7 + New Vector(-3.24, -3.24)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            yazi_noktasi = p_5 + New Vector(-0.65, 2.15)
            CreateText(mahlin, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' Below dayak___ a short drop of 0.7 ends at p_8. Four horizontals of width 2, 1.6,
            ' 0.8 and 0.4 are then stacked down in steps of 0.3.
            p_7 = dayak___ + New Vector(0, -2.16)
            p_8 = dayak___ + New Vector(0, -2.86)

            CreateLine(katman, cizgi_tipi__, resim, p_7, p_8)

            CreateLine(katman, cizgi_tipi__, resim, p_8 + New Vector(-1, 0), p_8 + New Vector(1, 0))
            CreateLine(katman, cizgi_tipi__, resim, p_8 + New Vector(-0.8, -0.3), p_8 + New Vector(0.8, -0.3))

            CreateLine(katman, cizgi_tipi__, resim, p_8 + New Vector(-0.4, -0.6), p_8 + New Vector(0.4, -0.6))
            CreateLine(katman, cizgi_tipi__, resim, p_8 + New Vector(-0.2, -0.9), p_8 + New Vector(0.2, -0.9))

            ' The ring of radius 1.1 is centered 1.1 above the end of the upper vertical, so its
            ' bottom touches the line.
            Dim ring_noktasi As Vector = p_4 + New Vector(0, 1.1)
            CreateCircle(katman, cizgi_tipi__, resim, ring_noktasi, 1.1)

            ' Angles -π/4 and 3π/4 are the two ends of one diameter. Negating the sine on the next
            ' pair mirrors that diameter, so the two lines form an X through the center.
            p_1 = ring_noktasi + 1.1 * New Vector(Cos(-Math.PI / 4), Sin(-Math.PI / 4))
            p_2 = ring_noktasi + 1.1 * New Vector(Cos(3 * Math.PI / 4), Sin(3 * Math.PI / 4))
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = ring_noktasi + 1.1 * New Vector(Cos(-Math.PI / 4), -Sin(-Math.PI / 4))
            p_2 = ring_noktasi + 1.1 * New Vector(Cos(3 * Math.PI / 4), -Sin(3 * Math.PI / 4))
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            ' The five labels sit to the left of the ring. The first is at height 2.35 and the
            ' other four are at 0.9, spaced 1.5 apart.
            yazi_noktasi = ring_noktasi + New Vector(-12.54, 4)
            CreateText(info75, yazi_noktasi.X, yazi_noktasi.Y, 2.35, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = ring_noktasi + New Vector(-11.45, 1.55)
            CreateText(info76, yazi_noktasi.X, yazi_noktasi.Y, 0.9, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = ring_noktasi + New Vector(-11.45, 0.050000000000000044)
            CreateText(info77, yazi_noktasi.X, yazi_noktasi.Y, 0.9, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = ring_noktasi + New Vector(-11.45, -1.45)
            CreateText(info78, yazi_noktasi.X, yazi_noktasi.Y, 0.9, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = ring_noktasi + New Vector(-11.45, -2.95)
            CreateText(info79, yazi_noktasi.X, yazi_noktasi.Y, 0.9, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            p_1 = islem_noktasi
            p_2 = islem_noktasi + New Vector(10, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi

            dayak_ = p_2

            p_1 = dayak_ + New Vector(0, 0.7)
            p_2 = dayak_ + New Vector(4.3, 0.7)
            p_3 = dayak_ + New Vector(4.3, -0.7)
            p_4 = dayak_ + New Vector(0, -0.7)

            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
            CreateLine(katman, cizgi_tipi__, resim, p_2, p_3)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_1)

            CreateLine(katman, cizgi_tipi__, resim, dayak_ + New Vector(2.15, 1.79), dayak_ + New Vector(2.15, -1.79))

            yazi_noktasi = dayak_ + New Vector(0, 2.85)
            CreateText(mahlin, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The arrow shaft starts at x 14.3, which is the right end of the rectangle (10 +
            ' 4.3), and runs to x 31.3. The two head lines go back 2.2 and 1.1 to either side.
            p_1 = islem_noktasi + New Vector(14.3, 0)
            p_2 = islem_noktasi + New Vector(31.3, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi

            Dim ok_1 As Vector
            Dim ok_2 As Vector

            ok_1 = p_2
            ok_2 = p_2 + New Vector(-2.2, 1.1)
            CreateLine(katman, cizgi_tipi__, resim, ok_1, ok_2)
            ok_1 = p_2
            ok_2 = p_2 + New Vector(-2.2, -1.1)
            CreateLine(katman, cizgi_tipi__, resim, ok_1, ok_2)

            yazi_noktasi = p_2 + New Vector(1.2, 1)
            CreateText(info80, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_2 + New Vector(2.5, -1)
            CreateText(info81, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The downward branch drops 6.5 to dikey_dayak. A third rectangle then goes 10 to the
            ' right of that point and gets three ticks at 1.15, 2.15 and 3.15.
            p_1 = islem_noktasi
            p_2 = islem_noktasi + New Vector(0, -6.5)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'dikey çizgi

            Dim dikey_dayak As Vector = p_2

            p_1 = dikey_dayak
            p_2 = dikey_dayak + New Vector(10, 0)

            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi

            dayak_ = p_2

            p_1 = dayak_ + New Vector(0, 0.7)
            p_2 = dayak_ + New Vector(4.3, 0.7)
            p_3 = dayak_ + New Vector(4.3, -0.7)
            p_4 = dayak_ + New Vector(0, -0.7)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
            CreateLine(katman, cizgi_tipi__, resim, p_2, p_3)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_1)

            CreateLine(katman, cizgi_tipi__, resim, dayak_ + New Vector(1.15, 1.79), dayak_ + New Vector(1.15, -1.79))
            CreateLine(katman, cizgi_tipi__, resim, dayak_ + New Vector(2.15, 1.79), dayak_ + New Vector(2.15, -1.79))
            CreateLine(katman, cizgi_tipi__, resim, dayak_ + New Vector(3.15, 1.79), dayak_ + New Vector(3.15, -1.79))

            yazi_noktasi = dayak_ + New Vector(0, 2.85)
            CreateText(mahil2, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            p_1 = dayak_ + New Vector(4.3, 0)
            p_2 = p_1 + New Vector(6, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            ' The circle of radius 0.8 is centered 0.8 past the end of the line, so it touches the
            ' line at its leftmost point.
            Dim daire_merkezi As Vector = p_2 + New Vector(0.8, 0)
            CreateCircle(katman, cizgi_tipi__, resim, daire_merkezi, 0.8)

            p_1 = p_2 + New Vector(-0.46, -2.54)
            ' p_2 is moved in place here. The two short head lines below therefore start at the
            ' far end of the slanted line, not at the circle.
            p_2 += New Vector(2.3, 2.77)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = p_2
            p_3 = p_2 + New Vector(-0.69, -0.39)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_3)
            p_1 = p_2
            p_3 = p_2 + New Vector(0.08, -0.79)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_3)

            yazi_noktasi = daire_merkezi + New Vector(-1.46, -4.68)
            CreateText(mahil3, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The line continues from the small circle's right edge for 5.7. Then a circle of
            ' radius 2.15 is drawn touching its end, with two labels inside and below it.
            p_1 = daire_merkezi + New Vector(0.8, 0)
            p_2 = p_1 + New Vector(5.7, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            daire_merkezi = p_2 + New Vector(2.15, 0)
            CreateCircle(katman, cizgi_tipi__, resim, daire_merkezi, 2.15)

            yazi_noktasi = daire_merkezi + New Vector(-0.8, -1.28)
            CreateText(info82, yazi_noktasi.X, yazi_noktasi.Y, 2.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi += New Vector(-2.2, -3.38)
            CreateText(info83, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The second vertical drops 11 from dikey_dayak. The two rings below it use the same
            ' 0.36 radius and 5.76 spacing as the upper pair.
            p_1 = dikey_dayak
            p_2 = p_1 + New Vector(0, -11)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'dikey çizgi

            ring_noktasi = p_2 + New Vector(0, -0.36)
            CreateCircle(katman, cizgi_tipi__, resim, ring_noktasi, 0.36)
            ring_noktasi = p_2 + New Vector(0, -5.760000000000001)
            CreateCircle(katman, cizgi_tipi__, resim, ring_noktasi, 0.36)

            yazi_noktasi = ring_noktasi + New Vector(-9.3, 0)
            CreateText(_ortalama_alan_ & info84, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The slanted bar with its stepped short lines is placed relative to p_3, which is 5.5
            ' below the vertical's end and 0.25 to the right.
            p_3 = p_2 + New Vector(0.25, -5.5)
            p_4 = p_3 + New Vector(2.62, 3.44)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            p_4 = p_3 + New Vector(0.73, 0.95)
            p_5 = p_3 + New Vector(1.89, 0.07)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_5)
            p_4 = p_5
            p_5 = p_3 + New Vector(1.64, -0.27)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_5)

            p_4 = p_5
            p_5 = p_3 + New Vector(2.69, -1.06)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_5)

            p_4 = p_5
            p_5 = p_3 + New Vector(2.94, -0.74)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_5)

            p_4 = p_5
            p_5 = p_3 + New Vector(4, -1.54)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_5)

            p_4 = p_3 + New Vector(1.87, 2.46)
            p_5 = p_3 + New Vector(4.74, 0.28)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_5)
            p_4 = p_5
            ' p_5 is moved in place before drawing. The final short line starts from p_4, which
            ' still holds the point that p_5 had before the move.
            p_5 += New Vector(-1.43, 0.28)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_5)

            CreateLine(katman, cizgi_tipi__, resim, p_4, p_4 + New Vector(-0.65, 1.31))

            ' This vertical resumes at -6.12, which is the bottom of the lower ring (5.76 + 0.36),
            ' and drops 7.3 more.
            p_1 = p_2 + New Vector(0, -6.12)
            p_2 = p_1 + New Vector(0, -7.3)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'dikey çizgi

            ' The large ring of radius 2.15 hangs from that line's end. Its three labels, starting
            ' with the floor-count band value, sit 9.8 to the left.
            ring_noktasi = p_2 + New Vector(0, -2.15)
            CreateCircle(katman, cizgi_tipi__, resim, ring_noktasi, 2.15)

            yazi_noktasi = ring_noktasi + New Vector(-9.8, 2)
            CreateText(_kat_adedi & info85, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = ring_noktasi + New Vector(-9.8, 0)
            CreateText(info86, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = ring_noktasi + New Vector(-9.8, -2)
            CreateText(info87, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The line restarts at the ring's bottom (2 × 2.15 = 4.3) and drops 14 to ilk_dayak.
            ' ilk_dayak is the anchor for every remaining part of the sheet.
            p_1 = p_2 + New Vector(0, -4.3)
            p_2 = p_1 + New Vector(0, -14)

            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'dikey çizgi

            Dim ilk_dayak As Vector = p_2
            ' From the ring's right edge, a line runs 40 to the right and rises 4.3. There a 9
            ' wide, 10 tall box is drawn, starting 3.2 to the left. It has an inner rule 8.56 up
            ' and three labels.
            p_1 = ring_noktasi + New Vector(2.15, 0)
            p_2 = p_1 + New Vector(40, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi

            p_1 = p_2
            p_2 = p_1 + New Vector(0, 4.3)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = p_2 + New Vector(-3.2, 0)
            p_2 = p_1 + New Vector(9, 0)

            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi dayanak

            p_3 = p_1 + New Vector(0, 0)
            p_4 = p_1 + New Vector(0, 10)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
            p_3 = p_2 + New Vector(0, 0)
            p_4 = p_2 + New Vector(0, 10)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            p_3 = p_1 + New Vector(0, 10)
            p_4 = p_2 + New Vector(0, 10)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            p_3 = p_1 + New Vector(0, 8.56)
            p_4 = p_2 + New Vector(0, 8.56)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            yazi_noktasi = p_1 + New Vector(1.36, 6.28)
            CreateText(info88, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_1 + New Vector(2.2600000000000002, 4.28)
            CreateText(info89, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_1 + New Vector(1.36, 2.28)
            CreateText(info90, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' A second line runs 45.6 to the right, 7 below the ring's center. The glyph above it
            ' has a 1.46 wide, 4.32 tall frame and three crossbars 3.6 wide, 1 apart.
            p_1 = ring_noktasi + New Vector(0, -7)
            p_2 = p_1 + New Vector(45.6, 0)

            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi

            p_1 = p_2
            p_2 = p_1 + New Vector(0, 1.74)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_1 = p_2 + New Vector(0, 4.32)
            p_2 = p_1 + New Vector(0, 5.24)
            CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)

            p_3 = p_1 + New Vector(-0.73, 0)
            p_4 = p_1 + New Vector(0.73, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            p_5 = p_1 + New Vector(-0.73, -4.32)
            p_6 = p_1 + New Vector(0.73, -4.32)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            CreateLine(katman, cizgi_tipi__, resim, p_3, p_5)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_6)

            p_5 = p_1 + New Vector(-1.8, -2.16)
            p_6 = p_1 + New Vector(1.8, -2.16)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            p_5 = p_1 + New Vector(-1.8, -1.1600000000000001)
            p_6 = p_1 + New Vector(1.8, -1.1600000000000001)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            p_5 = p_1 + New Vector(-1.8, -3.16)
            p_6 = p_1 + New Vector(1.8, -3.16)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            yazi_noktasi = p_1 + New Vector(2.5, -2.5)
            CreateText(info91, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The loop draws three 3 by 3 boxes spaced 3.83 apart. Their tops are at 31, 27.17 and
            ' 23.34 above ilk_dayak, and each holds the adet_ text.
            For c As Integer = 0 To 2

                p_5 = ilk_dayak + New Vector(50, 31 - c * 3.83)
                p_6 = ilk_dayak + New Vector(53, 31 - c * 3.83)
                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

                p_5 = ilk_dayak + New Vector(50, 28 - c * 3.83)
                p_6 = ilk_dayak + New Vector(53, 28 - c * 3.83)
                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

                p_5 = ilk_dayak + New Vector(50, 31 - c * 3.83)
                p_6 = ilk_dayak + New Vector(50, 28 - c * 3.83)
                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

                p_5 = ilk_dayak + New Vector(53, 31 - c * 3.83)
                p_6 = ilk_dayak + New Vector(53, 28 - c * 3.83)
                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

                yazi_noktasi = ilk_dayak + New Vector(51, 29 - c * 3.83)
                CreateText(adet_, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            Next

            ' This 100 long line is centered on ilk_dayak. It is the baseline that the table
            ' columns below hang from, and info92 and the part label sit above it.
            p_5 = ilk_dayak + New Vector(-50, 0)
            p_6 = ilk_dayak + New Vector(50, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            yazi_noktasi = ilk_dayak + New Vector(-50, 1.5)
            CreateText(info92, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = ilk_dayak + New Vector(35, 1.5)
            CreateText(part_ & info93, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            If h.Attributes.ContainsKey(calculation) Then
                Dim __name As String
                __name = h.Attributes.Item(calculation).DefaultValue
                If __name <> no_value Then
                    ' If the trimmed value ends in blok_stringsplit, the last character is removed
                    ' before the value is split on "|".
                    If Right(__name.Trim, 1) = blok_stringsplit Then
                        __name = Left(__name, __name.Length - 1)
                    End If

                    ' Each "|" entry must convert with CInt, or the loop throws. With no code
                    ' attribute, _temp_kod holds just no_value, so its Count is 1.
                    Dim _temp_values() As String = __name.Split(CChar("|"))
                    Dim _temp_kod() As String = {no_value}

                    If kod_ <> no_value Then
                        _temp_kod = kod_.Split(CChar("|"))
                    End If

                    ' The first pass totals field 2 of every resolved polyline's value attribute.
                    ' Ids that do not resolve, or polylines without the attribute, add nothing.
                    ' For example, lengths 4000 and 8345 give uzunluk_ = 12345.
                    Dim uzunluk_ As Double = 0

                    For Each deger As String In _temp_values
                        Dim _kabul As PolyLineObj = CableCalculator.FindPolyLine(CInt(deger))
                        If _kabul IsNot Nothing Then
                            If _kabul.Attributes.ContainsKey(attrpl_value) Then
                                Dim __uzunluk As Double
                                __uzunluk = _kabul.Attributes.Item(attrpl_value).DefaultValue.Split(blok_stringsplit)(2)
                                uzunluk_ = uzunluk_ + __uzunluk
                            End If
                        End If
                    Next

                    ' _count advances only for polylines that have the value attribute. It selects
                    ' the matching code entry and the column position, so ids that fail to resolve
                    ' do not shift later columns.
                    Dim _count As Integer = 0

                    yazi_noktasi = ilk_dayak + New Vector(-60, -60)
                    CreateText(length_table, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                    yazi_noktasi = ilk_dayak + New Vector(-60, -63)
                    CreateText(metre_table, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                    For Each deger As String In _temp_values
                        Dim _kabul As PolyLineObj = CableCalculator.FindPolyLine(CInt(deger))

                        If _kabul IsNot Nothing Then
                            If _kabul.Attributes.ContainsKey(attrpl_value) Then
                                Dim _temp() As String = _kabul.Attributes.Item(attrpl_value).DefaultValue.Split(blok_stringsplit)
                                ' Fields 0 to 3 are required and field 4 is optional, defaulting
                                ' to 0. Fields 0, 1 and 2 must convert to Double.
                                Dim seksavol As Double = _temp(0)
                                Dim ikiside As Double = _temp(1)
                                Dim uzunluk As Double = _temp(2)
                                Dim alansal As String = _temp(3)
                                Dim ekhacim As Double = 0
                                If _temp.Count > 4 Then
                                    ekhacim = _temp(4)
                                End If

                                ' The displayed quantity is the sum of fields 0, 1 and 4. For
                                ' example, 200 + 300 + 100 = 600, which appears at the column foot
                                ' as Round(600/1000, 2) = 0.6.
                                ikiside = seksavol + ikiside + ekhacim

                                ' Columns are drawn only when the code list has more than six
                                ' entries. Otherwise the loop still runs and counts, but draws
                                ' nothing.
                                If _temp_kod.Count > 6 Then
                                    ' An entry whose summed fields and field 0 are zero, but whose
                                    ' length is positive, gets no column. Instead, info94 is
                                    ' written at a fixed spot with the total length in thousands,
                                    ' to one decimal. For example, 12345 gives 12.3.
                                    If ikiside = 0 And uzunluk > 0 And seksavol = 0 Then
                                        yazi_noktasi = ilk_dayak + New Vector(34, -30)
                                        CreateText(info94 & Math.Round(uzunluk_ / 1000, 1) & table_4, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)
                                    Else

                                        ' A code entry is split on ";" into symbol (field 0),
                                        ' count (field 1) and scaled length (field 2). Field 3,
                                        ' when present, replaces the default CM unit, so each
                                        ' entry needs at least three fields.
                                        Dim sembol As String = _temp_kod(_count).Split(CChar(";"))(0)
                                        Dim ölçekli_boy As String = _temp_kod(_count).Split(CChar(";"))(2)
                                        Dim donati As String = _temp_kod(_count).Split(CChar(";"))(1)
                                        Dim cu_ As String = CM
                                        If _temp_kod(_count).Split(CChar(";")).Count > 3 Then
                                            cu_ = _temp_kod(_count).Split(CChar(";"))(3)
                                        End If

                                        Dim pos_ As Vector
                                        ' Columns are 12 apart from x -50 + 12 = -38. For example,
                                        ' _count 0, 1 and 2 place columns at -38, -26 and -14
                                        ' relative to ilk_dayak.
                                        pos_ = ilk_dayak + New Vector(-50 + (_count + 1) * 12, 0)

                                        yazi_noktasi = pos_ + New Vector(1.61, -2)
                                        CreateText(donati & adet_, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                                        yazi_noktasi = pos_ + New Vector(-1.7, -40)
                                        CreateText(sembol & info96 & cu_, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 90, katman, resim, cizgi_tipi__, yazi_stili_)

                                        yazi_noktasi = pos_ + New Vector(3, -32.5)
                                        CreateText(ölçekli_boy & info74, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 90, katman, resim, cizgi_tipi__, yazi_stili_)

                                        ' A processing line drops 4.5 from the baseline, and a
                                        ' ring of radius 0.36 is centered just below it at -4.86.
                                        Dim pos_alt As Vector = pos_ + New Vector(0, -4.5)

                                        CreateLine(katman, islem_cizgisi_, resim, pos_, pos_alt)
                                        ring_noktasi = pos_ + New Vector(0, -4.86)
                                        CreateCircle(katman, cizgi_tipi__, resim, ring_noktasi, 0.36)

                                        ' The glyph below is the same slanted bar, parallelogram
                                        ' and three hatch lines that the stringkod_ section draws.
                                        ' The hatch lines are stepped by (0.35, 0.46) for c = -1,
                                        ' 0 and 1.
                                        pos_ = ilk_dayak + New Vector(-50 + (_count + 1) * 12, -9.14)

                                        Dim pos_ust As Vector = pos_ + New Vector(2.62, 3.44)
                                        CreateLine(katman, cizgi_tipi__, resim, pos_, pos_ust)

                                        Dim p_4_ As Vector = pos_ + New Vector(0.04, 0.94)
                                        Dim p_5_ As Vector = pos_ + New Vector(0.9, 0.29)
                                        CreateLine(katman, cizgi_tipi__, resim, p_4_, p_5_)

                                        Dim p_6_ As Vector = pos_ + New Vector(1.78, 3.23)
                                        Dim p_7_ As Vector = pos_ + New Vector(2.64, 2.58)
                                        CreateLine(katman, cizgi_tipi__, resim, p_6_, p_7_)
                                        CreateLine(katman, cizgi_tipi__, resim, p_4_, p_6_)
                                        CreateLine(katman, cizgi_tipi__, resim, p_5_, p_7_)

                                        For c As Integer = -1 To 1
                                            p_6_ = pos_ + New Vector(0.48 + 0.35 * c, 2.41 + 0.46 * c)
                                            p_7_ = pos_ + New Vector(2.2 + 0.35 * c, 1.11 + 0.46 * c)
                                            CreateLine(katman, cizgi_tipi__, resim, p_6_, p_7_)
                                        Next

                                        yazi_noktasi = pos_ + New Vector(1.61, -2.42)
                                        CreateText(info97, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                                        ' The long processing line runs from -9.14 down to -56.
                                        ' Field 3 and the rounded sum are written beneath its end.
                                        p_4_ = ilk_dayak + New Vector(-50 + (_count + 1) * 12, -9.14)
                                        p_5_ = ilk_dayak + New Vector(-50 + (_count + 1) * 12, -56)

                                        CreateLine(katman, islem_cizgisi_, resim, p_4_, p_5_)

                                        yazi_noktasi = p_5_ + New Vector(-0.3, -3.5)
                                        CreateText(alansal, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                                        yazi_noktasi = p_5_ + New Vector(-0.5, -7)
                                        CreateText(CStr(Math.Round(ikiside / 1000, 2)), yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)
                                    End If
                                End If

                                ' _count is incremented outside the drawing condition. Entries
                                ' counted while the code list is too short, and entries handled by
                                ' the total-length branch, still advance the column index.
                                _count = _count + 1
                            End If
                        End If

                    Next

                End If
            End If


            ' Everything in this block is placed from ilk_dayak. Its first vertical is at x 40,
            ' just left of the right end of the 100 long baseline.
            If tip_ = stringkod_ Then
                p_5 = ilk_dayak + New Vector(40, 0)
                p_6 = ilk_dayak + New Vector(40, -4.5)

                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6) 'dikey çizgi

                ' A ring of radius 0.36 sits under the 4.5 drop. The next vertical starts 4.28
                ' below the ring's center and runs 14.8 down, then turns 22.55 to the right and
                ' rises 44.39.
                ring_noktasi = p_6 + New Vector(0, -0.36)
                CreateCircle(katman, cizgi_tipi__, resim, ring_noktasi, 0.36)
                p_5 = ring_noktasi + New Vector(0, -4.28)
                p_6 = p_5 + New Vector(0, -14.8)

                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6) 'dikey çizgi

                p_1 = p_6
                p_2 = p_6 + New Vector(22.55, 0)

                CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'yatay çizgi

                p_1 = p_2
                p_2 = p_1 + New Vector(0, 44.39)

                CreateLine(katman, cizgi_tipi__, resim, p_1, p_2) 'dikey çizgi

                yazi_noktasi = ilk_dayak + New Vector(41.61, -2)
                CreateText(zemin, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                p_5 = p_5
                ' The glyph here is the same shape drawn in each table column, anchored at p_5
                ' instead of a column position.
                p_6 = p_5 + New Vector(2.62, 3.44)

                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

                p_1 = p_5 + New Vector(0.04, 0.94)
                p_2 = p_5 + New Vector(0.9, 0.29)

                CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
                p_3 = p_5 + New Vector(1.78, 3.23)
                p_4 = p_5 + New Vector(2.64, 2.58)
                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
                CreateLine(katman, cizgi_tipi__, resim, p_1, p_3)
                CreateLine(katman, cizgi_tipi__, resim, p_2, p_4)

                For c As Integer = -1 To 1
                    p_3 = p_5 + New Vector(0.48 + 0.35 * c, 2.41 + 0.46 * c)
                    p_4 = p_5 + New Vector(2.2 + 0.35 * c, 1.11 + 0.46 * c)
                    CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
                Next

                yazi_noktasi = p_5 + New Vector(1.61, -2.42)
                CreateText(info98, yazi_noktasi.X, yazi_noktasi.Y, 1.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                ' A 10 by 10 box is drawn at (59.89, 30.45) from ilk_dayak. It has a header rule
                ' 1.44 below its top and repeats the three labels used in the box drawn earlier.
                p_1 = ilk_dayak + New Vector(59.89, 30.450000000000003)
                p_2 = p_1 + New Vector(10, 0)
                p_3 = p_1 + New Vector(10, -10)
                p_4 = p_1 + New Vector(0, -10)
                CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
                CreateLine(katman, cizgi_tipi__, resim, p_2, p_3)
                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
                CreateLine(katman, cizgi_tipi__, resim, p_4, p_1)

                p_3 = p_1 + New Vector(0, -1.44)
                p_4 = p_2 + New Vector(0, -1.44)
                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

                yazi_noktasi = p_1 + New Vector(1.25, -3.86)
                CreateText(info88, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)
                yazi_noktasi = p_1 + New Vector(2.15, -5.86)
                CreateText(info89, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)
                yazi_noktasi = p_1 + New Vector(1.25, -7.86)
                CreateText(info90, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                'yukarı çıkış yapan zemin donatı
                p_3 = p_1 + New Vector(10, -6.96)
                p_4 = p_3 + New Vector(4, 0)

                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

                Dim donatı_kısa As Vector = p_4

                p_3 = p_4
                p_4 = p_3 + New Vector(0, -14)

                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

                p_3 = p_4 + New Vector(-3, 0)
                p_4 += New Vector(3, 0)

                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

                p_5 = p_3 + New Vector(0, -3)
                p_6 = p_4 + New Vector(0, -3)
                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

                CreateLine(katman, cizgi_tipi__, resim, p_3, p_5)
                CreateLine(katman, cizgi_tipi__, resim, p_4, p_6)

                CreateLine(katman, cizgi_tipi__, resim, donatı_kısa + New Vector(-0.6, -5), donatı_kısa + New Vector(0.6, -5))
                CreateLine(katman, cizgi_tipi__, resim, donatı_kısa + New Vector(-0.6, -9), donatı_kısa + New Vector(0.6, -9))
                CreateLine(katman, cizgi_tipi__, resim, donatı_kısa + New Vector(-0.6, -5), donatı_kısa + New Vector(-0.6, -9))
                CreateLine(katman, cizgi_tipi__, resim, donatı_kısa + New Vector(0.6, -5), donatı_kısa + New Vector(0.6, -9))

                CreateLine(katman, cizgi_tipi__, resim, donatı_kısa + New Vector(-1, -7), donatı_kısa + New Vector(1, -7))

                yazi_noktasi = donatı_kısa + New Vector(1.8, -7.5)
                CreateText(info91, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                yazi_noktasi = p_3 + New Vector(0.5, -1.9)
                CreateText(dai_donati, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                ' The long vertical drops 44.39, the same height as the rising line drawn earlier
                ' in this block. A ring sits at its end, and the next segment starts 4.41 lower
                ' and runs 12 down to donatı_bacak.
                p_5 = p_1 + New Vector(7.34, -10)
                p_6 = p_5 + New Vector(0, -44.39)

                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6) 'dikey çizgi

                CreateCircle(katman, cizgi_tipi__, resim, p_6 + New Vector(0, -0.36), 0.36)
                p_5 = p_6 + New Vector(0, -4.41)
                p_6 = p_5 + New Vector(0, -12)

                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6) 'dikey çizgi

                Dim donatı_bacak As Vector = p_6

                p_3 = p_5
                p_4 = p_5 + New Vector(2.5, 3.26)

                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

                p_3 = p_5 + New Vector(1.25, 1.63)
                p_4 = p_3 + New Vector(1.7, 0)
                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

                p_5 = p_4 + New Vector(0, 0.55)
                p_6 = p_4 + New Vector(0, -0.55)
                CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

                ' bacak_sag_üst is the midpoint of the right side of the small 2.71 by 1.1 frame.
                ' The 3 by 3 count box and its three labels are placed from that point.
                p_1 = p_4 + New Vector(2.71, 0.55)
                p_2 = p_4 + New Vector(2.71, -0.55)
                Dim bacak_sag_üst As Vector = p_4 + New Vector(2.71, 0)

                CreateLine(katman, cizgi_tipi__, resim, p_1, p_2)
                CreateLine(katman, cizgi_tipi__, resim, p_1, p_5)
                CreateLine(katman, cizgi_tipi__, resim, p_2, p_6)
                CreateLine(katman, cizgi_tipi__, resim, p_6, p_1)

                p_3 = p_5 + New Vector(1.36, 0)
                p_4 = p_5 + New Vector(1.36, 0.8)
                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

                CreateCircle(katman, cizgi_tipi__, resim, p_4 + New Vector(0, 0.36), 0.36)
                yazi_noktasi = p_4 + New Vector(1.5, 0)
                CreateText(info101, yazi_noktasi.X, yazi_noktasi.Y, 1.1, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                p_3 = p_6 + New Vector(1.36, 0)
                p_4 = p_6 + New Vector(1.36, -0.8)
                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
                CreateCircle(katman, cizgi_tipi__, resim, p_4 + New Vector(0, -0.36), 0.36)

                p_3 = bacak_sag_üst
                p_4 = bacak_sag_üst + New Vector(2.75, 0)
                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)
                CreateLine(katman, cizgi_tipi__, resim, p_4 + New Vector(0, 1.5), p_4 + New Vector(0, -1.5))
                CreateLine(katman, cizgi_tipi__, resim, p_4 + New Vector(0, 1.5), p_4 + New Vector(3, 1.5))
                CreateLine(katman, cizgi_tipi__, resim, p_4 + New Vector(3, 1.5), p_4 + New Vector(3, -1.5))
                CreateLine(katman, cizgi_tipi__, resim, p_4 + New Vector(3, -1.5), p_4 + New Vector(0, -1.5))

                yazi_noktasi = p_4 + New Vector(0.75, -1)
                CreateText(adet_, yazi_noktasi.X, yazi_noktasi.Y, 2, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                yazi_noktasi = p_4 + New Vector(6.4, 1.1)
                CreateText(dai_bacak, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)
                yazi_noktasi = p_4 + New Vector(6.4, -0.8999999999999999)
                CreateText(kısa_bacak, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)
                yazi_noktasi = p_4 + New Vector(6.4, -2.9)
                CreateText(uzun_bacak, yazi_noktasi.X, yazi_noktasi.Y, 1.3, 0, katman, resim, cizgi_tipi__, yazi_stili_)

                p_3 = donatı_bacak + New Vector(-7.5, 0)
                p_4 = donatı_bacak + New Vector(7.5, 0)

                CreateLine(katman, cizgi_tipi__, resim, p_3, p_4) 'yatay çizgi dayanak

                For c As Integer = 0 To 3

                    p_3 = donatı_bacak + New Vector(-7.5 + c * 5, 0)
                    p_4 = donatı_bacak + New Vector(-7.5 + c * 5, -18)

                    CreateLine(katman, cizgi_tipi__, resim, p_3, p_4) 'dikey çizgi dayanak

                Next

            End If

            ' The bottom table is drawn for every block, whatever the type. It is 80 wide at (-21,
            ' -77) from ilk_dayak, with horizontal rules 7.12, 17.99 and 21.7 down.
            p_3 = ilk_dayak + New Vector(-21, -77)
            p_4 = p_3 + New Vector(80, 0)
            CreateLine(katman, cizgi_tipi__, resim, p_3, p_4)

            p_5 = p_3 + New Vector(0, -7.12)
            p_6 = p_4 + New Vector(0, -7.12)

            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            p_5 = p_3 + New Vector(0, -17.99)
            p_6 = p_4 + New Vector(0, -17.99)

            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            p_5 = p_3 + New Vector(0, -21.7)
            p_6 = p_4 + New Vector(0, -21.7)

            CreateLine(katman, cizgi_tipi__, resim, p_5, p_6)

            CreateLine(katman, cizgi_tipi__, resim, p_3, p_5)
            CreateLine(katman, cizgi_tipi__, resim, p_4, p_6)

            ' The column dividers at 25.9 and 46.2 span the full height of the table. The divider
            ' at 62.7 starts at the first inner rule, and a partial rule at -10.9 splits only the
            ' cell between 25.9 and 46.2.
            CreateLine(katman, cizgi_tipi__, resim, p_3 + New Vector(25.9, 0), p_5 + New Vector(25.9, 0))

            CreateLine(katman, cizgi_tipi__, resim, p_3 + New Vector(25.9, -10.9), p_3 + New Vector(46.2, -10.9))

            CreateLine(katman, cizgi_tipi__, resim, p_3 + New Vector(46.2, 0), p_5 + New Vector(46.2, 0))

            CreateLine(katman, cizgi_tipi__, resim, p_3 + New Vector(62.7, -7.12), p_5 + New Vector(62.7, 0))

            yazi_noktasi = p_3 + New Vector(8, -3)
            CreateText(fl, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(10, -5.5)
            CreateText(info102, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(26.7, -3)
            CreateText(fr, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(32.7, -5.5)
            CreateText(info103, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(49.7, -4.45)
            CreateText(alt_font, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(6.1, -10.5)
            CreateText(info104, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(7.1, -13)
            CreateText(le, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(12.1, -15.5)
            CreateText(info105, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(11, -20.9)
            CreateText(info106, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(26.3, -9.45)
            CreateText(info107, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(28, -15.2)
            CreateText(zemin, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(28, -20.9)
            CreateText(info108, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(38.5, -15.2)
            CreateText(info109, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(38.5, -20.9)
            CreateText(info110, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(50.7, -11)
            CreateText(info111, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(51.120000000000005, -13.5)
            CreateText(info112, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(52.300000000000004, -16)
            CreateText(info113, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(49, -20.9)
            CreateText(info114, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(66.28, -12)
            CreateText(info115, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(68.98, -14.5)
            CreateText(info116, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(68.86, -20.9)
            CreateText(info117, yazi_noktasi.X, yazi_noktasi.Y, 1.7, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            ' The final block of notes sits left of and below the table. It has a heading at
            ' height 2.5, then six lines at height 1.4, spaced 2 apart.
            yazi_noktasi = p_3 + New Vector(-33.7, -28)
            CreateText(info118, yazi_noktasi.X, yazi_noktasi.Y, 2.5, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(-35.6, -31.8)
            CreateText(info119, yazi_noktasi.X, yazi_noktasi.Y, 1.4, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(-35.6, -33.8)
            CreateText(info120, yazi_noktasi.X, yazi_noktasi.Y, 1.4, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(-35.6, -35.8)
            CreateText(info121, yazi_noktasi.X, yazi_noktasi.Y, 1.4, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(-35.6, -37.8)
            CreateText(info122, yazi_noktasi.X, yazi_noktasi.Y, 1.4, 0, katman, resim, cizgi_tipi__, yazi_stili_)

            yazi_noktasi = p_3 + New Vector(-35.6, -39.8)
            CreateText(info123, yazi_noktasi.X, yazi_noktasi.Y, 1.4, 0, katman, resim, cizgi_tipi__, yazi_stili_)
            yazi_noktasi = p_3 + New Vector(-35.6, -41.8)
            CreateText(info124, yazi_noktasi.X, yazi_noktasi.Y, 1.4, 0, katman, resim, cizgi_tipi__, yazi_stili_)

        End If
    End Sub

End Module
End Namespace
