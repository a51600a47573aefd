Imports System.Text
Imports ObjLib
Imports AppHelpers
Imports App.Text

Namespace DxfLib
Partial Public Class DxfMain

#Region "Dxf Alanları"


    'Renkler

#End Region



    ''' <summary>
    ''' dxf dosyasını açın
    ''' </summary>
    Public Function opendxf_stream(ByVal readerSystem As IO.StreamReader, ByVal myMainForm1 As Object, ByVal MyActivedoc1 As Object, ByVal ToolStripKoordinat1 As Object, ByRef ToplamEnt As Integer, ByVal mapConvert1 As Boolean, ByVal KaynakEpsg1 As Integer, ByVal HedefEpgs1 As Integer)
        ' Set before any section is read, so each reader sees this file's transform choice and
        ' EPSG codes.
        CoordinateTransform.IsCustomProjection = mapConvert1
        CoordinateTransform.FromSrid = KaynakEpsg1
        CoordinateTransform.ToSrid = HedefEpgs1

        GroupNumber = ObjLib.DocumentHost.DefaultGroupNo
        ' GetSetting returns True when no stored value exists.
        _isSettingEnabled = GetSetting(StringTable.GetString5(), "DXFUnit_Scale", "lenghtscale", True)

        ' The target reference system is taken from the active main form only when reprojection is
        ' on.
        If CoordinateTransform.IsCustomProjection = True Then CoordinateTransform.ScaleSource = ObjLib.DocumentHost.ActiveMainform1.GetTargetCRS
        _mainForm = myMainForm1
        Document = MyActivedoc1
        ' The three default line types are added only to a document that has none. Their ids 1 to
        ' 3 follow insertion order, and their names are also the keys.
        If Document.LineTypes.Count = 0 Then

            Document.LineTypes.Clear()
            Dim lt As New CizgiTipi
            lt.name = "continuous"
            lt.id = 1
            Document.LineTypes.Add(lt, "continuous")

            lt = New CizgiTipi
            lt.name = "byblock"
            lt.id = 2
            Document.LineTypes.Add(lt, "byblock")

            lt = New CizgiTipi
            lt.name = "bylayer"
            lt.id = 3
            Document.LineTypes.Add(lt, "bylayer")
            CallByName(Document, StringTable.GetString16(), CallType.Let, 3)
            _entityIndex = 0

        End If


        'dxfun rengi
        _defaultColor = New AciColor(256)

        ' VB Collection indexes start at 1, so this is the first line type. When the defaults were
        ' added above, that is "continuous".
        _activeLayout = Document.LineTypes(1)
        Context = CallByName(CallByName(Document, StringTable.GetString17(), CallType.Get), StringTable.GetString18(), CallType.Get)
        _activeLayer = Document.LineTypes
        Context2 = CallByName(CallByName(CallByName(Document, StringTable.GetString17(), CallType.Get), StringTable.GetString18(), CallType.Get), StringTable.GetString19(), CallType.Get, StringTable.GetString20())

        Dim PageSetupSelection As Boolean = False
        _useOffset = False

        Dim dd As Collection = CallByName(ObjLib.DocumentHost.ActiveDoc1, StringTable.GetString21(), CallType.Get)
        Dim bt As Collection = CallByName(ObjLib.DocumentHost.ActiveDoc1, StringTable.GetString22(), CallType.Get)
        Dim lineTypeList As Collection = ObjLib.DocumentHost.ActiveDoc1.LineTypes
        Dim dimStyle As Dictionary(Of String, DimensionStyle) = ObjLib.DocumentHost.ActiveDoc1.DimensionStyles
        Dim TextS As Dictionary(Of String, TextStylesInfo) = ObjLib.DocumentHost.ActiveDoc1.TextStyles
        Dim ly As Dictionary(Of String, Layers) = CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, StringTable.GetString17(), CallType.Get), StringTable.GetString18(), CallType.Get)
        Me._coordinateToolStrip = ToolStripKoordinat1
        _reader = readerSystem

        '----Türkçe---
        Dim textEncoding As Encoding
        textEncoding = Encoding.GetEncoding(1254)
        '----Türkçe---

        readRecord()

        ' Each pass handles one section or moves one record forward.
        While Not _recordValue Is Nothing
            ' An ENDSEC left by a section reader is stepped over first, so the next check sees the
            ' record after it.
            If _recordValue = "ENDSEC" Then
                readRecord()
            End If
            If _lastHandle = _lineLimit Then
                Exit While
            End If


            If (_recordValue = "SECTION") Then '
                ' The record after SECTION holds the section name.
                readRecord() 'reading rec 2 - section
                Select Case _recordValue
                    Case "HEADER"
                        readHeader() 'Read the Rest Of the Header Section
                    Case "CLASSES"
                        readClasses() 'Classes section..
                    Case "TABLES"
                        readTables()
                    Case "BLOCKS"
                        ReadBlocks()
                    Case "ENTITIES"
                        ReadEntities(PageSetupSelection)
                    Case "OBJECTS"
                        ReadObjects()
                    Case Else
                        ' Sections not listed here are skipped up to their ENDSEC without being
                        ' stored.
                        Do While _recordValue IsNot Nothing AndAlso _recordValue <> "ENDSEC"
                            readRecord()
                        Loop
                End Select
            Else
                readRecord()
            End If
        End While
        ' Both lists are emptied after reading so their entries are not carried into the next
        ' file.
        EntityGroups.Clear()
        TextStyleList.Clear()
        ' The returned document is the same object passed in as MyActivedoc1, now filled.
        Return Document

    End Function


    ''' <summary>
    ''' zamanında bir kayıt okur
    ''' </summary>
    Public Sub readRecord()
        ' When _handleSeen is set, this call reads nothing and keeps the current code and value,
        ' so a record already read can be handed back once. The flag is cleared on every call.
        If Not _handleSeen Then
            Dim ki As String = _reader.ReadLine
            ' The line read is taken as the group code, including "0"; at the end of the stream
            ' the code becomes 0. A non-numeric line here fails the conversion to Integer.
            _groupCode = ki

            ' ReadLine returns Nothing at the end of the stream, which ends the main loop.
            _recordValue = _reader.ReadLine
            ' Counts the two lines of each record. The main loop stops when this count equals
            ' _lineLimit.
            _lastHandle += 2
        End If

        _handleSeen = False


    End Sub

    'İlk Bölümü işle

    ''' <summary>
    ''' Ilk bölümü okuyun
    ''' </summary>
    Public Sub readHeader()

        Dim header As MyHeaderVariables = New MyHeaderVariables

        '---
        'Başliğin kendisini okur.
        '---

        While (_recordValue IsNot Nothing AndAlso _recordValue <> "ENDSEC")
            ' After a case reads its value, the current record is that value, so the next pass
            ' falls to Case Else, which moves on.
            Select Case _recordValue
                'The $ACADVER (oldversion) variable is the version number stamp indicating which
                'version of AutoCAD created or last saved the drawing. Every AutoCAD Release has
                'a unique drawing database version number, which increments each time the database
                'changes. AutoCAD checks this number when loading a file.
                'To read the file stamp of an DXF file, you have to interrogate the $ACADVER variable:
                'AC1009 is a drawing made in R12 or LT2. In R13 this was changed to AC1012,
                'AC1013 for R14, AC1014 for 2000. Beginning with 2001 the first 4 digit for
                'the Year of publication are used, ie AC2002, AC2004, AC2007.
                Case "$ACADVER"
                    readRecord() ' push to 1 to get actual values
                    header.AcadVer = _recordValue

                Case "$EXTMIN"
                    Dim exmin_x, exmin_y As Double
                    readRecord()
                    ' Val reads a dot as the decimal point in any culture and gives 0 for text
                    ' that is not a number. Only X and Y are kept, and the Z record that follows
                    ' falls through to Case Else.
                    exmin_x = Val(_recordValue)
                    readRecord()
                    exmin_y = Val(_recordValue)
                    header.EXTMIN = New Vector(exmin_x, exmin_y)
                Case "$EXTMAX"
                    Dim exmax_x, exmax_y As Double
                    readRecord()
                    exmax_x = Val(_recordValue)
                    readRecord()
                    exmax_y = Val(_recordValue)
                    header.EXTMAX = New Vector(exmax_x, exmax_y)

                Case "$HANDSEED"
                    readRecord()
                    header.HandleSeed = _recordValue
                Case "$ANGBASE"
                    readRecord() 'reading rec 
                    header.Angbase = _recordValue
                Case "$ANGDIR"
                    readRecord() 'reading rec 
                    header.Angdir = _recordValue
                Case "$ATTMODE"
                    readRecord() 'reading rec 
                    header.AttMode = _recordValue
                Case "$AUNITS"
                    readRecord() 'reading rec 
                    header.AUnits = _recordValue
                Case "$AUPREC"
                    readRecord() 'reading rec 
                    header.AUprec = _recordValue
                Case "$CECOLOR"
                    readRecord() 'reading rec 
                    header.CeColor = _recordValue
                Case "$CELTSCALE"
                    readRecord() 'reading rec 
                    header.CeLtScale = _recordValue
                Case "$CELWEIGHT"
                    readRecord() 'reading rec 
                    header.CeLweight = _recordValue
                Case "$CELTYPE"
                    readRecord() 'reading rec 
                    header.CeLtype = _recordValue
                Case "$CLAYER"
                    readRecord() 'reading rec 
                    header.CLayer = _recordValue
                Case "$CMLJUST"
                    readRecord() 'reading rec 
                    header.CMLJust = _recordValue
                Case "$CMLSCALE"
                    readRecord() 'reading rec 
                    header.CMLScale = _recordValue
                Case "$CMLSTYLE"
                    readRecord() 'reading rec 
                    header.CMLStyle = _recordValue
                Case "$DIMSTYLE"
                    readRecord() 'reading rec 
                    header.DimStyle = _recordValue
                Case "$TEXTSIZE"
                    readRecord() 'reading rec 
                    header.TextSize = _recordValue
                Case "$TEXTSTYLE"
                    readRecord() 'reading rec 
                    header.TextStyle = _recordValue
                Case "$LUNITS"
                    readRecord() 'reading rec 
                    header.LUnits = _recordValue
                Case "$LUPREC"
                    readRecord() 'reading rec 
                    header.LUprec = _recordValue
                Case "$DWGCODEPAGE"
                    readRecord() 'reading rec 
                    header.DwgCodePage = _recordValue
                Case "$EXTNAMES"
                    readRecord() 'reading rec 
                    header.Extnames = _recordValue
                Case "$INSBASE"
                    readRecord() 'reading rec 
                    ' Only the first record after the name is kept. The remaining coordinate
                    ' records are skipped by Case Else.
                    header.InsBase = _recordValue
                Case "$INSUNITS"
                    readRecord() 'reading rec  Target UnitFactor
                    header.InsUnits = _recordValue
                Case "$LASTSAVEDBY"
                    readRecord() 'reading rec 
                    header.LastSavedBy = _recordValue
                Case "$LWDISPLAY"
                    readRecord() 'reading rec 
                    header.LwDisplay = _recordValue
                Case "$LTSCALE"
                    readRecord() 'reading rec 
                    header.LtScale = _recordValue
                Case "$PDMODE"
                    readRecord() 'reading rec 
                    header.PdMode = _recordValue
                Case "$PDSIZE"
                    readRecord() 'reading rec 
                    header.PdSize = _recordValue
                Case "$PLINEGEN"
                    readRecord() 'reading rec 
                    header.PLineGen = _recordValue
                Case "$PSLTSCALE"
                    readRecord() 'reading rec 
                    header.PsLtScale = _recordValue
                Case "$TDCREATE"
                    readRecord() 'reading rec 
                    header.TdCreate = _recordValue
                Case "$TDUCREATE"
                    readRecord() 'reading rec 
                    header.TduCreate = _recordValue
                Case "$TDUPDATE"
                    readRecord() 'reading rec 
                    header.TdUpdate = _recordValue
                Case "$TDUUPDATE"
                    readRecord() 'reading rec 
                    header.TduUpdate = _recordValue
                Case "$TDINDWG"
                    readRecord() 'reading rec 
                    header.TdinDwg = _recordValue
                Case "$MEASUREMENT"
                    readRecord() 'reading rec 
                    header.Measurement = _recordValue

                Case Else
                    readRecord()

            End Select

        End While

        ' A value of 0 is changed to 1, and only then are the hatch types opened.
        If header.Measurement = 0 Then
            header.Measurement = 1
            ObjLib.DocumentHost.OpenHatchTypes()
        End If
        Document.AcadVerLoaded = header 'assign header to doc

        '---
        'belgenin özelliğini uygular
        '---
        Dim DrawingProperties = New DrawingProperties
        Dim i As Integer = 0

        i = header.LUnits
        DrawingProperties.BackColor = New AciColor(000, 000, 000)
        DrawingProperties.DrawingUnits_LengtType = i
        i = header.LUprec
        DrawingProperties.DrawingUnits_LenghtPrecision = i
        i = header.AUnits
        DrawingProperties.DrawingUnits_AngleType = i
        i = header.AUprec
        DrawingProperties.DrawingUnits_AnglePrecision = i
        i = header.Angdir
        DrawingProperties.DrawingUnits_AngleClockwise = i


        ' An absent or empty value is replaced with 1 before parsing.
        If header.CeLtScale = Nothing Then
            header.CeLtScale = 1
        End If

        ' Dots become commas because Double.Parse follows the current culture. Under a
        ' comma-decimal culture such as Turkish, "0.5" becomes "0,5" and reads as 0.5.
        Dim globalLineScale As Double = Double.Parse(Replace(header.CeLtScale, ".", ","))
        i = header.InsUnits
        DrawingProperties.DrawingUnits_insertionScale = i
        If header.LtScale = Nothing Then
            header.LtScale = 1
        End If

        DrawingProperties.DrawingUnits_LTscale = Val(header.LtScale)
        DrawingProperties.DrawingUnits_iso = header.Measurement

        Document.HeaderProperties = DrawingProperties


        ObjLib.DocumentHost.globalltscale = Document.HeaderProperties.DrawingUnits_LTscale
    End Sub

    ''' <summary>
    ''' Sınıflar bölümünü okuyun
    ''' </summary>
    Public Sub readClasses()

        ' Class records are read and dropped, and nothing from this section is kept.
        Do While _recordValue IsNot Nothing AndAlso _recordValue <> "ENDSEC"
            'reading the actual "classes" section is a little tricky

            readRecord()

        Loop

    End Sub

End Class
End Namespace
