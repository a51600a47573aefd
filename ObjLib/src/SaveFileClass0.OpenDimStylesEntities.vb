Imports System.IO
Imports TriPhaseCADKern.Objects
Imports System.Runtime.Serialization.Formatters.Binary
Imports ObjLib.Objects
Imports System.Text

Partial Public Class SaveFileClass0
    ''' <summary>
    ''' Text styles read earlier, keyed by their id as a string. open_dim_styles resolves each
    ''' dimension style's text style through it, falling back to its first item when the id is
    ''' missing.
    ''' </summary>
    Dim cjb As Collection
    Dim B As Collection
    ''' <summary>
    ''' Dimension styles read by open_dim_styles, keyed by id string. When cji is False they are
    ''' copied into the active document after the loop.
    ''' </summary>
    Dim C As Collection
    Dim f As Collection
    Dim G As Collection
    ''' <summary>
    ''' When False, open_dim_styles replaces the document's dimension styles with the ones read.
    ''' When True, the styles stay in C, and open_entities_xdata rewrites the clone-replaced
    ''' attribute from cjj.
    ''' </summary>
    Private cji As Boolean
    ''' <summary>
    ''' Split on "|" in open_entities_xdata. The part after the first "|" becomes the value of the
    ''' clone-replaced attribute.
    ''' </summary>
    Private cjj As String
    ''' <summary>
    ''' The entity that a following xdata record (tag 772) attaches its attributes to. open_entities
    ''' clears it after each such record.
    ''' </summary>
    Private cjk As Entity

    Public Sub open_dim_styles(ByVal FileNo As Integer)
        Dim FontCikartma As Integer = 13
        Dim FontCikartma2 As Integer = 0
        FileGet(FileNo, FontCikartma2)
        ' FontCikartma starts nonzero only so the loop is entered. The loop ends on a zero tag,
        ' not on the integer read just before it, and the integer after that zero is consumed
        ' before leaving.
        While FontCikartma <> 0
            Dim fIle As New Ver1DimensionStyle
            FileGet(FileNo, FontCikartma)
            If FontCikartma = 0 Then
                FileGet(FileNo, FontCikartma)
                Exit While
            End If
            Dim nameLenght As Integer
            fIle.name = New Byte(nameLenght) {}

            ' Each byte array is sized from the length read just before it. New Byte(n) {} holds n
            ' + 1 bytes, which also covers the trailing null the writer leaves out of the count.
            ' All of them are sized before the structure read below.
            Dim prefixLenght As Integer
            FileGet(FileNo, prefixLenght)
            fIle.prefix = New Byte(prefixLenght) {}

            Dim suffixLenght As Integer
            FileGet(FileNo, suffixLenght)
            fIle.suffix = New Byte(suffixLenght) {}

            Dim DecimalSeparatorLenght As Integer
            FileGet(FileNo, DecimalSeparatorLenght)
            fIle.DecimalSeparator = New Byte(DecimalSeparatorLenght) {}

            Dim m_dimpostLenght As Integer
            FileGet(FileNo, m_dimpostLenght)
            fIle.m_dimpost = New Byte(m_dimpostLenght) {}

            FileGet(FileNo, fIle)
            Dim style As New DimensionStyle
            ' The name is decoded as UTF-8, and trailing nulls and spaces are cut, matching how
            ' the line type names are stored.
            style.name = Encoding.UTF8.GetString(fIle.name).TrimEnd(ChrW(0)).Trim
            style.id = fIle.id

            ' T selects between the two color forms. With T set, the stored R, G, B build a true
            ' color; otherwise the stored index i builds an indexed color. The same rule is used
            ' for the extension line and text colors below.
            If fIle.DimLineColor.T Then
                style.DimLineColor = New AciColor(fIle.DimLineColor.R, fIle.DimLineColor.G, fIle.DimLineColor.B)
            Else
                style.DimLineColor = New AciColor(fIle.DimLineColor.i)
            End If
            style.DimLineLineweight = fIle.DimLineLineweight
            style._DimLineKalinlik = fIle._DimLineKalinlik
            style.BaseLineSpacing = fIle.BaseLineSpacing
            If fIle.ExtLineColor.T Then
                style.ExtLineColor = New AciColor(fIle.ExtLineColor.R, fIle.ExtLineColor.G, fIle.ExtLineColor.B)
            Else
                style.ExtLineColor = New AciColor(fIle.ExtLineColor.i)
            End If
            style.ExtLineLineweight = fIle.ExtLineLineweight
            style._ExtLineKalinlik = fIle._ExtLineKalinlik
            style.ExtLineOffset = fIle.ExtLineOffset
            style.ExtLineExtend = fIle.ExtLineExtend
            style.ArrowSize = fIle.ArrowSize
            style.CenterMarkSize = fIle.CenterMarkSize
            style.MarkerType = fIle.MarkerType
            ' The arrow table is built on demand so that the DimArrows lookups below find their
            ' keys.
            If Not mainFrmKernel.DimArrows.ContainsKey(AppStrings.DefaultArrowName()) Then
                DimentionModule.CreateDimArrows()
            End If

            ' Any LeaderArrow value not listed keeps the default arrow. The leader and both
            ' dimension arrows all get the same arrow object from DimArrows.
            Dim Cal As String = AppStrings.DefaultArrowName()
            Select Case fIle.LeaderArrow
                Case Ver1DimensionArrowStyle.Dot
                    Cal = AppStrings.DotArrowName()
                Case Ver1DimensionArrowStyle.Slash
                    Cal = AppStrings.SlashArrowName()
                Case Ver1DimensionArrowStyle.Oblique
                    Cal = AppStrings.ObliqueArrowName()
                Case Ver1DimensionArrowStyle.Arrow
                    Cal = AppStrings.DefaultArrowName()
            End Select

            style.LeaderArrow = mainFrmKernel.DimArrows(Cal)

            style.DimArrow1 = mainFrmKernel.DimArrows(Cal)
            style.DimArrow2 = mainFrmKernel.DimArrows(Cal)


            ' The stored text style is an id. Its string form is the key into cjb, and when it is
            ' absent the first text style is used. That fallback throws if cjb is empty.
            If cjb.Contains(fIle.TextStyle.ToString) Then
                style.TextStyle = CType(cjb.Item(fIle.TextStyle.ToString), TextStylesInfo)
            Else
                style.TextStyle = CType(cjb.Item(1), TextStylesInfo)
            End If

            If fIle.TextColor.T Then
                style.TextColor = New AciColor(fIle.TextColor.R, fIle.TextColor.G, fIle.TextColor.B)
            Else
                style.TextColor = New AciColor(fIle.TextColor.i)
            End If
            style.TextHeight = fIle.TextHeight
            style.DIMJUST = fIle.DIMJUST
            style.DIMTAD = fIle.DIMTAD
            style.TextOffset = fIle.TextOffset
            style.DimScaleOverall = fIle.DimScaleOverall
            style.DIMTIH = fIle.DIMTIH
            style.DIMTOH = fIle.DIMTOH
            ' Prefix, suffix and dimpost keep any trailing null bytes, because only Trim is
            ' applied here, unlike the name, which also cuts ChrW(0).
            style.prefix = Encoding.UTF8.GetString(fIle.prefix).Trim
            style.suffix = Encoding.UTF8.GetString(fIle.suffix).Trim
            style.AngularPrecision = fIle.AngularPrecision
            style.LengthPrecision = fIle.LengthPrecision
            style.m_dimpost = Encoding.UTF8.GetString(fIle.m_dimpost).Trim
            ' CChar keeps only the first character of the decoded separator.
            style.DecimalSeparator = CChar(Encoding.UTF8.GetString(fIle.DecimalSeparator).Trim)
            style.DimScaleLinear = fIle.DimScaleLinear
            style.DimLengthUnits = fIle.DimLengthUnits
            style.DimAngularUnits = fIle.DimAngularUnits
            style.FractionalType = fIle.FractionalType
            style.suppressLinearLeadingZeros = fIle.suppressLinearLeadingZeros
            style.suppressLinearTrailingZeros = fIle.suppressLinearTrailingZeros
            style.suppressAngularLeadingZeros = fIle.suppressAngularLeadingZeros
            style.suppressAngularTrailingZeros = fIle.suppressAngularTrailingZeros
            style.suppressZeroFeet = fIle.suppressZeroFeet
            style.suppressZeroInches = fIle.suppressZeroInches
            style.DimRoundoff = fIle.DimRoundoff
            ' A repeated id is replaced by C.Count plus a random value from 0 to 9999. For
            ' example, with 3 styles held and Rnd giving 0.25, the new id is 3 + 2500 = 2503. The
            ' check on the next line keeps Collection.Add from throwing if that id is also taken;
            ' such a style is then not added.
            If C.Contains(style.id.ToString) Then
                style.id = CInt(C.Count + Math.Abs(Int(Rnd() * 10000)))
            End If
            If Not C.Contains(style.id.ToString) Then C.Add(style, style.id.ToString)

        End While

        ' The collection and its clear and add members are reached by name through CallByName.
        ' Arrows are rebuilt after the clear, and each style is then added under its name, in the
        ' order read.
        If cji = False Then
            CallByName(CallByName(mainFrmKernel.ActiveDoc1, AppStrings.DimStylesMember(), CallType.Get), AppStrings.DimStylesClearMember(), CallType.Method)
            DimentionModule.CreateDimArrows()
            For Each style As DimensionStyle In C
                CallByName(CallByName(mainFrmKernel.ActiveDoc1, AppStrings.DimStylesMember(), CallType.Get), AppStrings.DimStylesAddMember(), CallType.Method, style.name, style)
            Next

        End If

    End Sub
    ''' <summary>
    ''' The font is looked up in the loaded collection first. Otherwise it is read from a file under
    ''' the startup folder, built from a prefix, the name and an extension, and deserialized with
    ''' BinaryFormatter. Empty names and names holding invalid file-name characters or ".." return
    ''' Nothing before any path is built.
    ''' </summary>
    Public Function FontAl(ByVal fontName As String) As FontConnectionInfo
        Try

            If mainFrmKernel.FontCollections.Contains(fontName) Then Return CType(mainFrmKernel.FontCollections.Item(fontName), FontConnectionInfo)
            If String.IsNullOrEmpty(fontName) OrElse fontName.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse fontName.Contains("..") Then Return Nothing
            Dim passThroughPath As String = Application.StartupPath
            Dim sampleStream As BinaryFormatter = New BinaryFormatter()
            Dim TransferFileStream As New FileStream(passThroughPath & AppStrings.FontPathPrefix() & fontName & AppStrings.FontFileExtension(), FileMode.Open)
            ' The inner Finally closes the stream whether or not deserialization succeeds. Any
            ' exception, including a missing file or a wrong type in CType, falls to the outer
            ' Catch and yields Nothing.
            Try
                Dim TFrame As FontConnectionInfo = CType(sampleStream.Deserialize(TransferFileStream), FontConnectionInfo)
                Return TFrame
            Finally
                TransferFileStream.Close()
            End Try
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Each loop pass reads one integer tag and hands the stream to the reader for that entity
    ''' type, which consumes the record. A zero tag ends the list, and one more integer is consumed
    ''' after it. A tag not listed reads nothing more, so the next integer in the stream is taken as
    ''' a tag.
    ''' </summary>
    Public Sub open_entities(ByVal Fileno As Integer)
        ' The start value 100 only makes the first While test pass. The real first tag is read
        ' inside the loop.
        Dim Integer0 As Integer = 100
        Dim Integer1 As Integer = 0
        FileGet(Fileno, Integer1)
        While Integer0 <> 0
            Try
                FileGet(Fileno, Integer0)
                If Integer0 = 0 Then
                    FileGet(Fileno, Integer1)
                    Exit While
                End If

                Select Case Integer0
                    Case 1
                        open_entities_line(Fileno)

                    Case 2
                        open_entities_point(Fileno)
                    Case 3
                        open_entities_polyline(Fileno)
                    Case 4
                        open_entities_circle(Fileno)
                    Case 44
                        open_entities_arc(Fileno)
                    Case 7
                        open_entities_text(Fileno)
                    Case 8
                        open_entities_mtext(Fileno)
                    Case 13
                        open_entities_multiline(Fileno)
                    Case 14
                        open_entities_Spline(Fileno)
                    Case 45
                        open_entities_ellipse(Fileno)
                    Case 40
                        open_entities_image(Fileno)
                    Case 400
                        open_entities_image2(Fileno)

                    Case 22
                        open_entities_point2(Fileno)

                    Case 23
                        open_entities_point3(Fileno)
                    Case 46
                        ' When the member fetched by name returns Nothing, the profile reader is
                        ' not called, and the loop goes straight to reading the next tag.
                        If CallByName(mainFrmKernel.ActiveMainform1, AppStrings.EnhProfileCheckMember(), CallType.Get) Is Nothing Then
                            Continue While
                        End If
                        open_entities_enh_profile(Fileno)
                    Case 9
                        open_entities_insert(Fileno)

                    Case 10
                        open_entities_Hatch(Fileno)
                    Case 100
                        open_entities_Hatch2(Fileno)
                    Case 101
                        open_entities_Hatch3(Fileno)
                    Case 18

                        open_entities_Leader(Fileno)
                    Case 19
                        open_entities_dimention(Fileno)
                    Case 190
                        open_entities_dimention2(Fileno)

                    Case 41
                        open_entities_Ray(Fileno)
                    Case 42
                        open_entities_ConsRay(Fileno)

                    Case 3303
                        open_entities_polyline2(Fileno)
                    Case 3304
                        open_entities_polyline3(Fileno)
                    Case 3305
                        open_entities_polyline4(Fileno)
                    Case 3306
                        open_entities_polyline5(Fileno)
                    Case 3307
                        open_entities_polyline6(Fileno)
                    Case 4404
                        open_entities_circle2(Fileno)
                    Case 7777
                        open_entities_text2(Fileno)
                    Case 9404
                        open_entities_insert2(Fileno)
                    ' xdata carries no entity of its own. It adds attributes to cjk, the entity
                    ' left by an earlier reader, and cjk is then cleared so a later xdata record
                    ' cannot attach to the same entity.
                    Case 772
                        open_entities_xdata(Fileno, cjk)
                        cjk = Nothing
                End Select
            Catch ex As Exception
                MsgBox(AppStrings.EntityReadErrorText() & ex.Message)
                Exit While
            End Try
        End While


    End Sub
    ''' <summary>
    ''' Each attribute is stored as insert point, name length, name bytes, value length, value bytes
    ''' and type. Every length n is followed by n + 1 bytes. All fields are read even when
    ''' activeEntity is Nothing, so the stream stays aligned for the next tag.
    ''' </summary>
    Public Sub open_entities_xdata(ByVal Fileno As Integer, ByVal activeEntity As Entity)
        Dim LayerName As Integer = 0
        Dim AttributeCount As Integer = 0
        FileGet(Fileno, AttributeCount)
        For lay As Integer = 1 To AttributeCount
            Dim okunanAttribute As New AttributeStructureShort
            FileGet(Fileno, okunanAttribute.InsertPt)
            FileGet(Fileno, LayerName)
            Dim LayerNameString() As Byte = New Byte(LayerName) {}
            FileGet(Fileno, LayerNameString)
            okunanAttribute.Name = Encoding.UTF8.GetString(LayerNameString).Trim
            FileGet(Fileno, LayerName)
            Dim okunanAttributeValueString() As Byte = New Byte(LayerName) {}

            ' The name is compared after Trim and ToLower. Only the line-link attribute gets its
            ' value parsed into an EdsHatBagliBilgi; every other value stays a string.
            If okunanAttribute.Name.Trim.ToLower <> AppStrings.HatBagliAttributeKey() Then
                FileGet(Fileno, okunanAttributeValueString)
                okunanAttribute.DefaultValue = Encoding.UTF8.GetString(okunanAttributeValueString).Trim
            Else

                FileGet(Fileno, okunanAttributeValueString)
                ' The value is a ";" separated list of key:value pairs. For example, a part "k:7"
                ' splits into "k" and "7", and the converter for that key, such as CInt, is
                ' applied to "7". Unknown keys are ignored. A known key with no ":" makes
                ' Slbsplitted(1) throw; under open_entities that ends the entity loop through its
                ' Catch.
                Dim okunanAttributeValueStringSplit() As String = Encoding.UTF8.GetString(okunanAttributeValueString).Trim.Split(";"c)
                Dim cet As New EdsHatBagliBilgi
                For sp As Integer = 0 To okunanAttributeValueStringSplit.Count - 1
                    Dim Slbsplitted As String() = okunanAttributeValueStringSplit(sp).Split(":"c)
                    Select Case Slbsplitted(0)
                        Case AppStrings.BagliDirekNoKey()
                            cet.BagliDirekNo = CInt(Slbsplitted(1))
                        Case AppStrings.BagliHatIDlerKey()
                            cet.BagliHatIDler = Slbsplitted(1)
                        Case AppStrings.BagliTrIDKey()
                            cet.BagliTrID = CInt(Slbsplitted(1))
                        Case AppStrings.EnerjiAldigiHatIDKey()
                            cet.EnerjiAldigiHatID = CInt(Slbsplitted(1))
                        Case AppStrings.EnerjiliKey()
                            cet.Enerjili = CBool(Slbsplitted(1))
                        Case AppStrings.JFaktoruCiftKey()
                            cet.jfaktoru_cift = CBool(Slbsplitted(1))
                        Case AppStrings.JFaktoruGelismislikKey()
                            cet.jfaktoru_gelismislik = CInt(Slbsplitted(1))
                        Case AppStrings.JFaktoruSagKey()
                            cet.jfaktoru_sag = Slbsplitted(1)
                        Case AppStrings.JFaktoruSolKey()
                            cet.jfaktoru_sol = Slbsplitted(1)
                        Case AppStrings.JFaktoruToplamKey()
                            cet.jfaktoru_toplam = CDbl(Slbsplitted(1))
                        Case AppStrings.TopluYukDiversiteKey()
                            cet.TopluYuk_diversite = CDbl(Slbsplitted(1))
                        Case AppStrings.TopluYukFazKey()
                            cet.TopluYuk_Faz = CInt(Slbsplitted(1))
                        Case AppStrings.TopluYukPKey()
                            cet.TopluYuk_P = CDbl(Slbsplitted(1))
                        Case AppStrings.TopluYukRKey()
                            cet.TopluYuk_R = CDbl(Slbsplitted(1))
                        Case AppStrings.TopluYukTarifeTipiKey()
                            cet.TopluYuk_tarifetipi = CInt(Slbsplitted(1))
                        Case AppStrings.JRenkKey()
                            ' The color is three numbers joined by "/", for example "255/0/0",
                            ' which gives Vector(255, 0, 0).
                            Dim reskch As String() = Slbsplitted(1).Split("/"c)
                            cet.jrenk = New Vector(CDbl(reskch(0)), CDbl(reskch(1)), CDbl(reskch(2)))
                    End Select
                Next
                okunanAttribute.DefaultValue = cet
            End If
            FileGet(Fileno, okunanAttribute.Type)
            If Not activeEntity Is Nothing Then
                If activeEntity.Attributes Is Nothing Then
                    activeEntity.Attributes = New Dictionary(Of String, AttributeStructureShort)
                End If
                ' When a name repeats within one entity, the first value read is kept and later
                ' ones are dropped.
                If Not activeEntity.Attributes.ContainsKey(okunanAttribute.Name) Then
                    ' With cji set, the clone-replaced attribute takes the text after the first
                    ' "|" in cjj; "a|b" gives "b". A cjj without "|" throws here.
                    If cji = True Then
                        If okunanAttribute.Name = AppStrings.CloneReplacedAttributeKey() Then
                            Dim dege As String() = cjj.Split("|"c)
                            Dim ioyt As String = dege(1)
                            okunanAttribute.DefaultValue = ioyt
                        End If

                    End If
                    activeEntity.Attributes.Add(okunanAttribute.Name, okunanAttribute)
                End If
            End If
        Next
        If Not activeEntity Is Nothing Then

            If Not activeEntity.Attributes Is Nothing Then
                ' The presence of this key marks the older layout, in which ten boolean attributes
                ' are folded into one flag attribute. Every one of the ten keys must exist and
                ' convert with CBool. A missing key throws KeyNotFoundException, which the empty
                ' Catch swallows, and nothing is removed because the removals come after all ten
                ' reads.
                If activeEntity.Attributes.ContainsKey(AppStrings.CokluTanimliKey()) Then
                    Try


                        ' Kuye starts at zero, and each true attribute adds its flag value. For
                        ' example, when only the single-defined and pump attributes are true, Kuye
                        ' is TekTanımlı + Pompa.
                        Dim Kuye As DirekOzellikFlag
                        If CBool(activeEntity.Attributes(AppStrings.TekTanimliKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.TekTanımlı
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.CokluTanimliKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.CokluTanımlı
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.OrtakSanalDirekKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.OrtakSanalDirekMi
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.CiftTesisatKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.ÇiftTesisat
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.PompaKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.Pompa
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.CozdurmeKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.Çözdürme
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.TedastanKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.TEDAŞtan
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.KirliKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.Kirli
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.AutoCadIsaretKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.AutoCAD_İşaretlendi
                        End If
                        If CBool(activeEntity.Attributes(AppStrings.KaloriferKey()).DefaultValue) Then
                            Kuye += DirekOzellikFlag.Kalorifer
                        End If

                        activeEntity.Attributes.Remove(AppStrings.TekTanimliKey())
                        activeEntity.Attributes.Remove(AppStrings.CokluTanimliKey())
                        activeEntity.Attributes.Remove(AppStrings.OrtakSanalDirekKey())
                        activeEntity.Attributes.Remove(AppStrings.CiftTesisatKey())
                        activeEntity.Attributes.Remove(AppStrings.PompaKey())
                        activeEntity.Attributes.Remove(AppStrings.CozdurmeKey())
                        activeEntity.Attributes.Remove(AppStrings.TedastanKey())
                        activeEntity.Attributes.Remove(AppStrings.KirliKey())
                        activeEntity.Attributes.Remove(AppStrings.AutoCadIsaretKey())
                        activeEntity.Attributes.Remove(AppStrings.KaloriferKey())

                        ' Any existing flag attribute is removed first, so the Add at the end does
                        ' not throw on a repeated key.
                        If activeEntity.Attributes.ContainsKey(AppStrings.OzellikFlagKey()) Then
                            activeEntity.Attributes.Remove(AppStrings.OzellikFlagKey())
                        End If

                        ' The two extra attributes are added with their default values only when
                        ' absent, so values already read from the file are kept.
                        If Not activeEntity.Attributes.ContainsKey(AppStrings.ExtraAttribute1Key()) Then
                            Dim newMaxAtt As New AttributeStructureShort
                            newMaxAtt.Name = AppStrings.ExtraAttribute1Key()
                            newMaxAtt.DefaultValue = AppStrings.ExtraAttribute1Default()
                            activeEntity.Attributes.Add(AppStrings.ExtraAttribute1Key(), newMaxAtt)
                        End If
                        If Not activeEntity.Attributes.ContainsKey(AppStrings.ExtraAttribute2Key()) Then
                            Dim newMaxAtt As New AttributeStructureShort
                            newMaxAtt.Name = AppStrings.ExtraAttribute2Key()
                            newMaxAtt.DefaultValue = AppStrings.ExtraAttribute2Default()
                            activeEntity.Attributes.Add(AppStrings.ExtraAttribute2Key(), newMaxAtt)
                        End If

                        ' The rebuilt flag value is stored under the flag key in place of the ten
                        ' removed booleans.
                        Dim newAtt1 As New AttributeStructureShort
                        newAtt1.DefaultValue = Kuye
                        newAtt1.Name = AppStrings.OzellikFlagKey()
                        newAtt1.DefaultValue = Kuye
                        activeEntity.Attributes.Add(AppStrings.OzellikFlagKey(), newAtt1)
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub
End Class
