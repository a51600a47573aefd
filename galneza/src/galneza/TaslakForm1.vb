' Builds single-line diagram pieces in the shared ActiveDoc1 by copying template content held in a
' TaslakForm1 instance. Each instance keeps its own template pages, block definitions and
' attribute definitions, and every Create method follows the same path: copy the attribute and
' block definitions that ActiveDoc1 lacks, then clone each block insert found on the template page
' under AttributeKeys.sl(), move the clone to the requested offset, fill its attributes and add it
' to layer aJ() of ActiveDoc1's active page. The two transformer methods read cable data from a
' transformer symbol's attributes and pick label strings by power band. They then call
' CreateTr_Cikis_ToDrawing once per outlet, and optionally CreateTr_Sokak_Cikis_ToDrawing, on
' other TaslakForm1 instances taken from edsClass.TekHatKaynakDosyalari. The methods write into
' ActiveDoc1 rather than into this instance, so ActiveDoc1 must point at the target drawing and
' its active page must hold a layer under aJ() before any of them runs.
Imports System.Runtime.InteropServices
Imports ObjLib
Imports ObjLib.ActiveDocumentHost
Imports App2
Imports App.Drawing

Namespace galneza
''' <summary>
''' Holds one template drawing and the routines that stamp its contents into ActiveDoc1. The public
''' fields are filled from outside. The Create methods read ActivePages, BlokCollection and
''' AttributeCollection, and they also relink each template insert's blok1 while copying, so the
''' template is not left fully untouched.
''' </summary>
Public Class TaslakForm1

    Public epsg_code As Integer

    Public utm_epsg_code As Integer

    Public ViewCenterPt As Vector

    ''' <summary>
    ''' view genişliğinin yarısı
    ''' </summary>
    Public width_half As Double

    ''' <summary>
    ''' Untyped VB Collection; items come back as Object and are bound at run time.
    ''' </summary>
    Public ColorCollection As New Collection

    Public DrawingProperties As New DrawingProperties

    Public activePage As New SayfaStructure

    ''' <summary>
    ''' Block definitions of this template, keyed by block name. The Create methods use it in two
    ''' ways: they copy every entry that ActiveDoc1.Blocks lacks, and they look up each template
    ''' insert's BlockName here. A VB Collection lookup with a missing key throws, so every insert
    ''' on the template page needs a matching entry.
    ''' </summary>
    Public BlokCollection As New Collection
    Public BlockInsertImageList As New ImageList

    ''' <summary>
    ''' Attribute definitions of this template. Each Create method copies every entry whose Name is
    ''' not yet in ActiveDoc1.HeaderVariables. Items are untyped, so each must expose Name,
    ''' DefaultValue, Promt, TextJustification, TextHeight, TextRotation, Verify, Lock, Constant and
    ''' InsertPt, or the late-bound copy fails when it reaches that item.
    ''' </summary>
    Public AttributeCollection As New Collection
    Public LineTypesCollection As New Collection

    Public DrawingVariable As New MyHeaderVariables

    Public multilineCollection As New Collection

    ''' <summary>
    ''' Template pages by key; the Create methods only read the page stored under
    ''' AttributeKeys.sl(), so that key must be present before any of them is called.
    ''' </summary>
    Public ActivePages As New Dictionary(Of String, SayfaStructure)

    Public DimentionStyles As New Dictionary(Of String, DimensionStyle)

    Public TextStyles As New Dictionary(Of String, TextStylesInfo)

    ''' <summary>
    ''' Starts at the same Sc() key that the Create methods use to pick the text style for copied
    ''' header attributes.
    ''' </summary>
    Public CurrentTextStyle As String = AttributeKeys.Sc()

    Public CurrentDimStyle As DimensionStyle

    Public LineTypeidCount As Integer

    ''' <summary>
    ''' ortamda kullanılan son çizgi numarasına 1 eklenmiş hali. Yeni çizilecek çizgi için Gl_ID olarak kullanılır
    ''' </summary>
    Public SonGlListNo As Integer = 2800000

    Public activeviewport As ViewPortStructure


    ''' <summary>
    ''' Recreates the first four viewport slots of Page1 as new ViewPortStructure objects. It then
    ''' sets BaseViewPort to a Left view with pan at the origin and scale 20 on all three axes. Slot
    ''' 0 gets a Top view with the same pan and scale only when activeViewPortSay is 0. Otherwise
    ''' slot 0 stays the freshly created, unconfigured structure, because the loop has already
    ''' replaced whatever was there.
    ''' </summary>
    Public Sub createViewPort(ByVal Doc1 As Object, ByVal Page1 As SayfaStructure)

        ' Page1.ViewPort must already have at least four elements; the loop overwrites slots 0 to
        ' 3 and does not resize the array.
        For i = 0 To 3
            Page1.ViewPort(i) = New ViewPortStructure
        Next
        With Page1.BaseViewPort
            .Left = 0
            .Top = 0
            .PanPt = New Vector(0, 0)
            .ScaleFactor = New Vector(20, 20, 20)
            .View = ViewPortName.Left
            .Wireframe = False
            .ID = 0
        End With
        ' The zero test means only a page reporting no active viewports gets slot 0 configured;
        ' any other count leaves all four slots at their constructor defaults.
        If Page1.activeViewPortSay = 0 Then
            With Page1.ViewPort(0)
                .Left = 0
                .Top = 0
                .PanPt = New Vector(0, 0)
                .ScaleFactor = New Vector(20, 20, 20)
                .View = ViewPortName.Top
                .Wireframe = False
                .ID = 0
            End With

        End If

    End Sub


    ''' <summary>
    ''' Builds a page whose name is GetStr(aAF()) followed by Ie(), gives it a fresh layer
    ''' dictionary and selection list, and places one layer under aJ() in it. The layer uses the
    ''' line type stored in Doc.LineTypes under rx(). Doc is typed Object, so LineTypes and Item are
    ''' bound at run time.
    ''' </summary>
    Public Sub OrnekLayerEkle(ByVal Doc As Object)

        Dim Page1 As New SayfaStructure
        Page1.SayfaAdi = GetStr(AttributeKeys.aAF()) & AttributeKeys.Ie()

        Page1.LayerCollection = New Dictionary(Of String, Layers)

        Page1.SecilenCizgiler = New List(Of IntPtr)

        ' The rx() entry must already exist. OrnekCizgiTipiEkle adds it when missing, so calling
        ' that method first makes this lookup find an entry.
        Dim LType As CizgiTipi = Doc.LineTypes.Item(AttributeKeys.rx())

        ' Owner is set from Page1.id so the layer points back to this page. aJ() is also the key
        ' the Create methods use when they pick the target layer on ActiveDoc1's active page.
        Dim Layerc1 As New Layers(AttributeKeys.aJ(), New AciColor(7), False, False, True, LType) With {.Owner = Page1.id}
        Page1.LayerCollection.Add(AttributeKeys.aJ(), Layerc1)

        Layerc1 = Nothing
        Page1 = Nothing


    End Sub
    ''' <summary>
    ''' Makes sure Doc.LineTypes holds three line types, under SD(), Uy() and rx(). Each absent one
    ''' is added with id 1, 2 or 3, scale 1, an empty segment collection and the ai() description.
    ''' Entries already present are left as they are, so a second call adds nothing. The method ends
    ''' by making the first entry of the collection current.
    ''' </summary>
    Public Sub OrnekCizgiTipiEkle(ByVal Doc As Object)


        ' Each check uses the same key that is later passed to Add, so the test and the insert
        ' agree and a duplicate key is never added.
        If Doc.LineTypes.ContainsKey(AttributeKeys.SD()) = False Then
            Dim linetp As New CizgiTipi

            linetp.name = AttributeKeys.SD()

            linetp.LineTypeScale = 1
            linetp.segments = New Collection
            linetp.description = AttributeKeys.ai()

            linetp.id = 1

            ' Add takes the item first and the key second.
            Doc.LineTypes.Add(linetp, AttributeKeys.SD())

            linetp = Nothing
        End If


        If Doc.LineTypes.ContainsKey(AttributeKeys.Uy()) = False Then
            Dim linetp As New CizgiTipi

            linetp.name = AttributeKeys.Uy()

            linetp.LineTypeScale = 1
            linetp.segments = New Collection
            linetp.description = AttributeKeys.ai()

            linetp.id = 2

            Doc.LineTypes.Add(linetp, AttributeKeys.Uy())

            linetp = Nothing

        End If

        ' The rx() type is the one OrnekLayerEkle looks up, so this block is what lets that method
        ' run on a document that started without it.
        If Doc.LineTypes.ContainsKey(AttributeKeys.rx()) = False Then
            Dim linetp As New CizgiTipi
            linetp.name = AttributeKeys.rx()
            linetp.LineTypeScale = 1
            linetp.segments = New Collection
            linetp.description = AttributeKeys.ai()

            linetp.id = 3
            Doc.LineTypes.Add(linetp, AttributeKeys.rx())

            linetp = Nothing

        End If

        ' First returns whatever entry the collection yields first. When Doc.LineTypes already
        ' held entries before this call, that need not be one of the three added above.
        Doc.CurrentLinetype = Doc.LineTypes.First

    End Sub


    ''' <summary>
    ''' Draws the single-line block of a transformer symbol at dxVector and then draws one outlet
    ''' per cable group. The cable, section and metre strings come from attributes of TrafoSembol.
    ''' The label set is chosen by TrGucu in bands below 51, 101, 161 and 251, or exactly 400.
    ''' Outlets are stamped through the template stored under st() in
    ''' edsClass.TekHatKaynakDosyalari. A street outlet is added through the template under sU()
    ''' when the symbol's aaK() attribute converts to True.
    ''' </summary>
    Public Sub Create_TR_Tekhat_ToDrawing(ByVal TrafoSembol As BlockInsert, ByVal TrGucu As Double, ByVal TR_BOX_NO As String, ByVal dxVector As Vector)

        ' Both strings start from ai() and are replaced only when the symbol carries the matching
        ' attribute, so a symbol without CI() or CJ() goes through the split steps below with that
        ' starting value.
        Dim KABLO_BILGI As String = AttributeKeys.ai()

        Dim TRFO_TEK_HAT_KABLO_KESIT As String = AttributeKeys.ai()

        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.CI()) Then
            TRFO_TEK_HAT_KABLO_KESIT = TrafoSembol.Attributes.Item(AttributeKeys.CI()).DefaultValue
        End If


        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.CJ()) Then
            KABLO_BILGI = TrafoSembol.Attributes.Item(AttributeKeys.CJ()).DefaultValue
        End If

        ' SPL is read at indexes 0, 1 and 2 once a block insert is processed, so the CI() value
        ' must have at least three ';'-separated parts. SPL(0) also decides whether the band's own
        ' labels or the symbol's values are used.
        Dim SPL As String() = TRFO_TEK_HAT_KABLO_KESIT.Split(";")

        ' kablo_olcu_say is the number of '|' separators in the CJ() value. For example,
        ' "a;b;c|d;e;f|" splits into three parts and gives two outlets, at indexes 0 and 1. A
        ' value with no '|' gives zero, and no outlet is drawn.
        Dim kablo_olcus As String() = KABLO_BILGI.Split("|")
        Dim kablo_olcu_say As Integer = kablo_olcus.Count - 1

        Dim TRFO_TEK_HAT_KABLO_METRE As String = AttributeKeys.ai()


        ' The aAG() value is copied unchanged into trfo_sec_text in every power band below.
        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.aAG()) Then
            TRFO_TEK_HAT_KABLO_METRE = TrafoSembol.Attributes.Item(AttributeKeys.aAG()).DefaultValue
        End If


        ' Starts as a one-element array holding ai(). Without a bI() attribute the outlet loop
        ' still passes its bounds guard for index 0, skips the polyline lookup because that
        ' element equals ai(), and draws the outlet with its default strings.
        Dim TR_TEKHAT_KABLO_METERSAY() As String = {AttributeKeys.ai()}
        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.bI()) Then ' Tekhat bilgisi gruplanıyor.
            Dim KABLO_DIZI As String = TrafoSembol.Attributes.Item(AttributeKeys.bI()).DefaultValue
            If KABLO_DIZI <> AttributeKeys.ai() Then
                ' When the trimmed list ends with the bC() key, one character is cut from the end
                ' of the untrimmed string before the '|' split.
                If Right(KABLO_DIZI.Trim, 1) = AttributeKeys.bC() Then KABLO_DIZI = Left(KABLO_DIZI, KABLO_DIZI.Length - 1)
                TR_TEKHAT_KABLO_METERSAY = KABLO_DIZI.Split("|")

                Dim kablo_toplam As Double = 0
                ' Every element goes through CInt, so a non-numeric id throws here. Ids with no
                ' matching polyline are skipped. For each found polyline, the third bC()-separated
                ' field of its SP() value is added to the running total, which requires at least
                ' three fields in that value.
                For Each gobID In TR_TEKHAT_KABLO_METERSAY
                    Dim git_obj As PolyLineObj = CableCalculator.FindPolyLine(CInt(gobID))
                    If git_obj IsNot Nothing Then
                        If git_obj.Attributes.ContainsKey(AttributeKeys.SP()) Then
                            Dim kablo_metre As Double = git_obj.Attributes.Item(AttributeKeys.SP()).DefaultValue.Split(AttributeKeys.bC())(2)
                            kablo_toplam = kablo_toplam + kablo_metre
                        End If
                    End If
                Next
            End If

        End If

        ' Copies each template attribute definition whose name ActiveDoc1.HeaderVariables lacks as
        ' a new AttributeStructure. The copy gets Type 50, is invisible and uses the Sc() text
        ' style. Names already present are skipped, so repeated calls, including the nested outlet
        ' calls below, never add the same header variable twice.
        For Each attx In AttributeCollection
            With ActiveDoc1.HeaderVariables
                If .ContainsKey(attx.Name) = False Then

                    Dim amav As New AttributeStructure
                    With amav
                        .Type = 50
                        .Name = attx.Name
                        .DefaultValue = attx.DefaultValue
                        .Promt = attx.Promt
                        .TextStyle = ActiveDoc1.textStyles.item(AttributeKeys.Sc())
                        .TextJustification = attx.TextJustification
                        .TextHeight = attx.TextHeight
                        .TextRotation = attx.TextRotation
                        .Invisible = True
                        .Verify = attx.Verify 'verify atributunu verify yaptığında kullanırdı
                        .Lock = attx.Lock 'inplace edit edileceğinde kullanılırdı
                        .Constant = attx.Constant
                        .InsertPt = attx.InsertPt
                    End With
                    ActiveDoc1.HeaderVariables.Add(amav, attx.Name)
                End If
            End With

        Next


        ' Block definitions missing from ActiveDoc1 are added as clones under their own name, so
        ' the target gets its own Block object rather than the template's entry; names already
        ' present keep the target's definition.
        For Each bl1 As Block In BlokCollection

            If ActiveDoc1.Blocks.ContainsKey(bl1.Name) = False Then
                Dim bln2 = bl1.Clone
                ActiveDoc1.Blocks.Add(bln2, bln2.Name)
            End If
        Next

        ' Walks every layer of the template page under sl(). Entries whose Target is Nothing are
        ' skipped. Only entities of type BLOKEKLE are copied; every other entity type on the
        ' template page is ignored.
        For Each Layer_t In ActivePages(AttributeKeys.sl()).LayerCollection.Values
            For Each MyHande As GCHandle In Layer_t.CollectionEntities
                Dim gObject As Entity = MyHande.Target
                If gObject Is Nothing = False Then

                    Select Case gObject.Type
                        Case ObjLib.EntityType.BLOKEKLE
                            Dim TrSembol1 As BlockInsert = gObject
                            ' Relinks the template insert to this template's definition by
                            ' BlockName before cloning. A name missing from BlokCollection throws
                            ' here.
                            TrSembol1.blok1 = BlokCollection.Item(TrSembol1.BlockName)
                            Dim YeniTrSembol As New BlockInsert

                            ' Clone fills the new instance from the template insert; the template
                            ' insert stays on its page.
                            TrSembol1.Clone(YeniTrSembol)

                            ' Each clone gets a fresh id from GetGlID. The origin is set
                            ' absolutely to dxVector, so the template insert's own origin is not
                            ' kept. The bounding box is then updated and the geometry regenerated
                            ' for the new position.
                            Dim gid1 As Integer = GetGlID()
                            YeniTrSembol.ID = gid1
                            YeniTrSembol.Origin = New Vector(0, 0, 0) + dxVector
                            YeniTrSembol.BBoxupdate()
                            YeniTrSembol.regen()
                            ' SPL needs three parts here. With only one or two parts, the index 1
                            ' or 2 read throws before any band is chosen.
                            Dim Tr1 As String = SPL(0)
                            Dim Tr3 As String = SPL(2)
                            Dim Tr2 As String = SPL(1)

                            Dim secString As String
                            Dim trfo_sec_text As String
                            Dim tk_sigorta As String
                            Dim kablo_bilgi_1 As String
                            Dim kablo_bilgi_2 As String
                            Dim kablo_bilgi_3 As String
                            Dim kablo_bilgi_4 As String
                            Dim tek_noktalama As String
                            Dim cift_noktalama As String
                            Dim toprak_hatti As String
                            Dim kablo_bilgi_5 As String
                            Dim kablo_bilgi_6 As String

                            ' Cases are tried in order, so each branch covers the range from the
                            ' previous bound up. For example, TrGucu 100 falls in the second
                            ' branch because it is not below 51 but is below 101, while 160 falls
                            ' in the third branch.
                            Select Case TrGucu

                                Case Is < 51
                                    secString = AttributeKeys.aAk()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    ' When SPL(0) equals ai(), the band's fixed strings are used
                                    ' for fuse and first two cable labels; otherwise the first
                                    ' three SPL parts are used, with SPL(2) going to kablo_bilgi_1
                                    ' and SPL(1) to kablo_bilgi_2.
                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aAL()
                                        kablo_bilgi_1 = AttributeKeys.aAl()
                                        kablo_bilgi_2 = AttributeKeys.aAM()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    ' Fields set after the If are the same whichever source fed
                                    ' tk_sigorta and the first two cable labels.
                                    kablo_bilgi_4 = AttributeKeys.aAm()

                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aAN()

                                    toprak_hatti = AttributeKeys.aAn()

                                    kablo_bilgi_5 = AttributeKeys.fH()
                                    kablo_bilgi_6 = AttributeKeys.aAO()
                                    kablo_bilgi_3 = AttributeKeys.aAo()

                                Case Is < 101
                                    secString = AttributeKeys.aAk()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aAP()
                                        kablo_bilgi_1 = AttributeKeys.aAl()
                                        kablo_bilgi_2 = AttributeKeys.aAp()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aAN()
                                    toprak_hatti = AttributeKeys.aAQ()
                                    kablo_bilgi_5 = AttributeKeys.aAq()
                                    kablo_bilgi_6 = AttributeKeys.aAR()
                                    kablo_bilgi_3 = AttributeKeys.aAo()

                                Case Is < 161
                                    secString = AttributeKeys.aAk()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aAr()
                                        kablo_bilgi_1 = AttributeKeys.aAl()
                                        kablo_bilgi_2 = AttributeKeys.aAS()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aAs()
                                    toprak_hatti = AttributeKeys.aAT()
                                    kablo_bilgi_5 = AttributeKeys.aAt()
                                    kablo_bilgi_6 = AttributeKeys.aAU()
                                    kablo_bilgi_3 = AttributeKeys.aAu()

                                Case Is < 251
                                    secString = AttributeKeys.aAV()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aAv()
                                        kablo_bilgi_1 = AttributeKeys.aAl()
                                        kablo_bilgi_2 = AttributeKeys.aAW()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aAs()
                                    toprak_hatti = AttributeKeys.aAT()
                                    kablo_bilgi_5 = AttributeKeys.aAt()
                                    kablo_bilgi_6 = AttributeKeys.aAw()
                                    kablo_bilgi_3 = AttributeKeys.aAX()

                                ' Unlike the bands above, this case is an exact match and is taken
                                ' only when TrGucu equals 400.
                                Case 400
                                    secString = AttributeKeys.aAx()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aAY()
                                        kablo_bilgi_1 = AttributeKeys.aAl()
                                        kablo_bilgi_2 = AttributeKeys.aAy()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    cift_noktalama = AttributeKeys.aAZ()
                                    toprak_hatti = AttributeKeys.aAz()
                                    kablo_bilgi_5 = AttributeKeys.aaA()
                                    kablo_bilgi_6 = AttributeKeys.aaa()
                                    kablo_bilgi_3 = AttributeKeys.aaB()

                            End Select

                            'Blok idsi verilmiş. Yeni blok genişliğine uygla.
                            Dim att As AttributeStructureShort
                            ' Each attribute is read, changed and written back under the same key,
                            ' so the change reaches the insert's attribute collection whether
                            ' AttributeStructureShort is a class or a structure. Keys other than
                            ' aaH() are read without a ContainsKey check, so the template block is
                            ' expected to carry them.
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aab())
                            att.DefaultValue = TR_BOX_NO
                            YeniTrSembol.Attributes.Item(AttributeKeys.aab()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaC())
                            att.DefaultValue = secString
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaC()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aac())
                            att.DefaultValue = TrGucu
                            YeniTrSembol.Attributes.Item(AttributeKeys.aac()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaD())
                            att.DefaultValue = trfo_sec_text
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaD()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aad())
                            att.DefaultValue = kablo_bilgi_4
                            YeniTrSembol.Attributes.Item(AttributeKeys.aad()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaE())
                            att.DefaultValue = tek_noktalama
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaE()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aae())
                            att.DefaultValue = tk_sigorta
                            YeniTrSembol.Attributes.Item(AttributeKeys.aae()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaF())
                            att.DefaultValue = kablo_bilgi_1
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaF()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaf())
                            att.DefaultValue = cift_noktalama
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaf()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaG())
                            att.DefaultValue = toprak_hatti
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaG()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aag())
                            att.DefaultValue = kablo_bilgi_5
                            YeniTrSembol.Attributes.Item(AttributeKeys.aag()) = att
                            ' aaH() is the one optional attribute here; a template block without
                            ' it still draws, just without the kablo_bilgi_2 text.
                            If YeniTrSembol.Attributes.ContainsKey(AttributeKeys.aaH()) Then
                                att = YeniTrSembol.Attributes.Item(AttributeKeys.aaH())
                                att.DefaultValue = kablo_bilgi_2
                                YeniTrSembol.Attributes.Item(AttributeKeys.aaH()) = att
                            End If
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aah())
                            att.DefaultValue = kablo_bilgi_6
                            YeniTrSembol.Attributes.Item(AttributeKeys.aah()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaI())
                            att.DefaultValue = kablo_bilgi_3
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaI()) = att
                            ' GCHandle.Alloc makes a normal handle that keeps the new insert
                            ' reachable. Its IntPtr form is stored on the insert and in the
                            ' layer's entity list, which is how the layer refers to the object.
                            Dim glHandle As New GCHandle
                            glHandle = GCHandle.Alloc(YeniTrSembol)
                            YeniTrSembol.Handle = GCHandle.ToIntPtr(glHandle)
                            ' The target layer comes from ActiveDoc1's active page, not from this
                            ' template's pages.
                            Dim layer_act As Layers = ActiveDoc1.activePage.LayerCollection.Item(AttributeKeys.aJ()) ' katman açılıyor.
                            YeniTrSembol._Layer = layer_act
                            layer_act.CollectionEntities.Add(YeniTrSembol.Handle)
                            ' Clearing the local variables does not free the handle; the insert
                            ' stays alive through the pointer stored in the layer.
                            glHandle = Nothing
                            YeniTrSembol = Nothing
                    End Select
                End If
            Next


        Next

        ' The outlet template is another TaslakForm1 stored under st(); its
        ' CreateTr_Cikis_ToDrawing copies its own template page into ActiveDoc1.
        Dim Trfo_cikis As TaslakForm1 = edsClass.TekHatKaynakDosyalari.Item(AttributeKeys.st())
        ' Sixteen entries indexed by sayac. The index stays in range for as many outlets as the
        ' bI() list has elements, up to sixteen.
        Dim cikis_kol_tipi() As String = {AttributeKeys.bm(), AttributeKeys.bO(), AttributeKeys.ca(), AttributeKeys.br(), AttributeKeys.cB(), AttributeKeys.cb(), AttributeKeys.Iz(), AttributeKeys.iA(), AttributeKeys.pC(), AttributeKeys.pc(), AttributeKeys.pD(), AttributeKeys.pd(), AttributeKeys.pE(), AttributeKeys.pe(), AttributeKeys.pF(), AttributeKeys.rH()}
        Dim sayac As Integer = 0

        ' Runs once per '|' separator of the CJ() value, with sayac counting from 0 alongside
        ' tr_sayisi.
        For tr_sayisi As Integer = 1 To kablo_olcu_say

            ' Each outlet starts from these default strings; they are replaced only when a
            ' polyline is found for this index.
            Dim TR_CIKIS_KOL_ADI As String = AttributeKeys.rf()


            Dim TR_CIKIS_DSYA_SIGORTA As String = AttributeKeys.qg()
            Dim TR_CIKIS_KABLO_KESIT As String = AttributeKeys.Cm()
            Dim TR_CIKIS_KOL_GUCU As String = AttributeKeys.aai()
            Dim TR_CIKIS_DSYA_ALTLIK As String = AttributeKeys.aaJ()
            Dim TR_CIKIS_KABLO_METRE As String = AttributeKeys.aaj()

            ' Equivalent to tr_sayisi being at most the element count of the bI() list, which
            ' keeps the index sayac inside that array. Outlets beyond the list are drawn with the
            ' defaults.
            If tr_sayisi < TR_TEKHAT_KABLO_METERSAY.Count + 1 Then

                ' The polyline lookup runs with ActiveDoc1 set to
                ' edsClass.mevcut_Class1_ActiveDoc1, and the previous document is put back after
                ' it, also when the lookup or a parse in between throws.
                Dim eski_doc As Object = ActiveDoc1
                ActiveDoc1 = edsClass.mevcut_Class1_ActiveDoc1
                Try
                Dim gObj_TR As PolyLineObj = Nothing
                ' The lookup is skipped when the element equals ai(). CInt throws on a non-numeric
                ' id, and the Finally below restores ActiveDoc1 in that case too.
                If TR_TEKHAT_KABLO_METERSAY(sayac) <> AttributeKeys.ai() Then gObj_TR = CableCalculator.FindPolyLine(CInt(TR_TEKHAT_KABLO_METERSAY(sayac)))
                If gObj_TR IsNot Nothing Then
                    ' kablo_olcus(sayac) must have at least three ';'-separated parts; part 0
                    ' becomes the section text and part 2, followed by re(), the power text.
                    Dim TR_IC_CAP As String = kablo_olcus(sayac).Split(";")(0)
                    Dim TR_DSYA_TIPI As String = kablo_olcus(sayac).Split(";")(2)
                    Dim TR_SCADA_DB As String = kablo_olcus(sayac).Split(";")(1)

                    TR_CIKIS_KABLO_KESIT = TR_IC_CAP
                    TR_CIKIS_KOL_GUCU = TR_DSYA_TIPI & AttributeKeys.re()

                    Dim kablo_toplam As Double = 0

                    If gObj_TR.Attributes.ContainsKey(AttributeKeys.SP()) Then
                        ' The SP() value must hold at least four bC()-separated fields, with a
                        ' fifth one optional. Fields 0, 1, 2 and 4 go through VB string-to-Double
                        ' conversion, which follows the current culture.
                        Dim kablo_olcusu() As String = gObj_TR.Attributes.Item(AttributeKeys.SP()).DefaultValue.Split(AttributeKeys.bC())
                        Dim olcu_1 As Double = kablo_olcusu(0)
                        Dim olcu_2 As Double = kablo_olcusu(1)
                        Dim olcu_3 As Double = kablo_olcusu(2)
                        Dim olcu_4 As String = kablo_olcusu(3)
                        Dim olcu_5 As Double = 0
                        If kablo_olcusu.Count > 4 Then olcu_5 = kablo_olcusu(4)
                        ' The total is fields 0, 1 and 4 divided by 1000. For example, with fields
                        ' 1500, 2500, 7, x and 500 the sum is 4500, giving 4.5, which Math.Round
                        ' turns into 4, because its default rounds a midpoint to the even
                        ' neighbour.
                        kablo_toplam = olcu_1 + olcu_2 + olcu_5
                        ' When the sum is 0, field 2 is positive and field 0 is 0, the division is
                        ' skipped and the total stays 0.
                        If kablo_toplam = 0 And olcu_3 > 0 And olcu_1 = 0 Then
                        Else
                            kablo_toplam = kablo_toplam / 1000

                        End If

                    End If

                    ' The outlet type is taken by position, so the first outlet gets bm(), the
                    ' second bO(), and so on.
                    TR_CIKIS_DSYA_ALTLIK = cikis_kol_tipi(sayac)

                    TR_CIKIS_KABLO_METRE = Math.Round(kablo_toplam, 0) & AttributeKeys.rj()
                End If
                Finally
                ActiveDoc1 = eski_doc
                End Try

            End If

            ' Outlets are spaced 1.3 apart in X starting 0.5 right of dxVector; for example, sayac
            ' 2 is drawn at dxVector.X + 3.1 on the same Y.
            Trfo_cikis.CreateTr_Cikis_ToDrawing(TR_CIKIS_KABLO_METRE, TR_CIKIS_DSYA_ALTLIK, TR_CIKIS_KABLO_KESIT, TR_CIKIS_KOL_GUCU, TR_CIKIS_DSYA_SIGORTA, TR_CIKIS_KOL_ADI, dxVector.X + 0.5 + (sayac * 1.3), dxVector.Y)
            sayac = sayac + 1
        Next

        ' DefaultValue goes through VB Boolean conversion, so "True", "False" and numeric text
        ' convert, and other text throws InvalidCastException.
        Dim tr_sokak_ekle As Boolean = False
        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.aaK()) Then
            tr_sokak_ekle = TrafoSembol.Attributes.Item(AttributeKeys.aaK()).DefaultValue
        End If

        If tr_sokak_ekle Then

            ' Trfo_cikis is reused for the street template under sU(). That template's method adds
            ' 11 to the X passed here, so this outlet lands at dxVector.X + 11.
            Trfo_cikis = edsClass.TekHatKaynakDosyalari.Item(AttributeKeys.sU())
            Dim TR_SOKAK_SIGORTA As String = AttributeKeys.ri()
            Dim TR_SOKAK_DSYA As String = AttributeKeys.rd()
            Dim TR_SOKAK_CIKIS_1_GUC As String = AttributeKeys.aak()
            Dim TR_SOKAK_CIKIS_1 As String = AttributeKeys.aaL()
            Dim TR_SOKAK_CIKIS_1_METRE As String = AttributeKeys.aal()
            Dim TR_SOKAK_CIKIS_2_GUC As String = AttributeKeys.aak()
            Dim TR_SOKAK_CIKIS_2 As String = AttributeKeys.aaL()
            Dim TR_SOKAK_CIKIS_2_METRE As String = AttributeKeys.aal()
            Trfo_cikis.CreateTr_Sokak_Cikis_ToDrawing(TR_SOKAK_DSYA, TR_SOKAK_SIGORTA, TR_SOKAK_CIKIS_1_GUC, TR_SOKAK_CIKIS_1, TR_SOKAK_CIKIS_1_METRE, TR_SOKAK_CIKIS_2_GUC, TR_SOKAK_CIKIS_2, TR_SOKAK_CIKIS_2_METRE, dxVector.X, dxVector.Y)

        End If

    End Sub

    ''' <summary>
    ''' Same flow as Create_TR_Tekhat_ToDrawing, with cabin label bands and spacing. Power bands are
    ''' below 401, 631, 1001, 1251 and 1601. Outlets are spaced 1.9 apart. The street outlet is
    ''' shifted 6.46 further right. A TrGucu of 1601 or more matches no band.
    ''' </summary>
    Public Sub Create_TR_Tekhat_Kabin_ToDrawing(ByVal TrafoSembol As BlockInsert, ByVal TrGucu As Double, ByVal TR_BOX_NO As String, ByVal dxVector As Vector)

        Dim KABLO_BILGI As String = AttributeKeys.ai()

        Dim TRFO_TEK_HAT_KABLO_KESIT As String = AttributeKeys.ai()

        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.CI()) Then
            TRFO_TEK_HAT_KABLO_KESIT = TrafoSembol.Attributes.Item(AttributeKeys.CI()).DefaultValue
        End If


        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.CJ()) Then
            KABLO_BILGI = TrafoSembol.Attributes.Item(AttributeKeys.CJ()).DefaultValue
        End If

        ' As in the non-cabin method, at least three ';'-separated parts are needed once a
        ' template insert is reached.
        Dim SPL As String() = TRFO_TEK_HAT_KABLO_KESIT.Split(";")

        Dim kablo_olcus As String() = KABLO_BILGI.Split("|")
        ' Same separator count as before; for example, "p;q;r|s;t;u|v;w;x" yields two outlets, and
        ' the third part is not drawn.
        Dim kablo_olcu_say As Integer = kablo_olcus.Count - 1

        Dim TRFO_TEK_HAT_KABLO_METRE As String = AttributeKeys.ai()


        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.aAG()) Then
            TRFO_TEK_HAT_KABLO_METRE = TrafoSembol.Attributes.Item(AttributeKeys.aAG()).DefaultValue
        End If


        ' The one-element start lets a symbol without bI() still draw outlets with default
        ' strings.
        Dim TR_TEKHAT_KABLO_METERSAY() As String = {AttributeKeys.ai()}
        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.bI()) Then ' Tekhat bilgisi gruplanıyor.
            Dim KABLO_DIZI As String = TrafoSembol.Attributes.Item(AttributeKeys.bI()).DefaultValue
            If KABLO_DIZI <> AttributeKeys.ai() Then
                If Right(KABLO_DIZI.Trim, 1) = AttributeKeys.bC() Then KABLO_DIZI = Left(KABLO_DIZI, KABLO_DIZI.Length - 1)
                TR_TEKHAT_KABLO_METERSAY = KABLO_DIZI.Split("|")

                Dim kablo_toplam As Double = 0
                For Each gobID In TR_TEKHAT_KABLO_METERSAY
                    Dim git_obj As PolyLineObj = CableCalculator.FindPolyLine(CInt(gobID))
                    If git_obj IsNot Nothing Then
                        If git_obj.Attributes.ContainsKey(AttributeKeys.SP()) Then
                            Dim kablo_metre As Double = git_obj.Attributes.Item(AttributeKeys.SP()).DefaultValue.Split(AttributeKeys.bC())(2)
                            kablo_toplam = kablo_toplam + kablo_metre
                        End If
                    End If
                Next
            End If

        End If

        ' Only names missing from ActiveDoc1.HeaderVariables are added, so existing header values
        ' are never overwritten.
        For Each attx In AttributeCollection
            With ActiveDoc1.HeaderVariables
                If .ContainsKey(attx.Name) = False Then
                    Dim amav As New AttributeStructure
                    With amav
                        .Type = 50
                        .Name = attx.Name
                        .DefaultValue = attx.DefaultValue
                        .Promt = attx.Promt
                        .TextStyle = ActiveDoc1.textStyles.item(AttributeKeys.Sc())
                        .TextJustification = attx.TextJustification
                        .TextHeight = attx.TextHeight
                        .TextRotation = attx.TextRotation
                        .Invisible = True
                        .Verify = attx.Verify 'verify atributunu verify yaptığında kullanırdı
                        .Lock = attx.Lock 'inplace edit edileceğinde kullanılırdı
                        .Constant = attx.Constant
                        .InsertPt = attx.InsertPt
                    End With
                    ActiveDoc1.HeaderVariables.Add(amav, attx.Name)
                End If
            End With

        Next


        For Each bl1 As Block In BlokCollection

            If ActiveDoc1.Blocks.ContainsKey(bl1.Name) = False Then
                Dim bln2 = bl1.Clone
                ActiveDoc1.Blocks.Add(bln2, bln2.Name)
            End If
        Next

        ' Only BLOKEKLE entities on the template page under sl() are copied; each becomes a new
        ' insert at dxVector on ActiveDoc1's aJ() layer.
        For Each Layer_t In ActivePages(AttributeKeys.sl()).LayerCollection.Values
            For Each MyHande As GCHandle In Layer_t.CollectionEntities
                Dim gObject As Entity = MyHande.Target
                If gObject Is Nothing = False Then

                    Select Case gObject.Type
                        Case ObjLib.EntityType.BLOKEKLE
                            Dim TrSembol1 As BlockInsert = gObject
                            TrSembol1.blok1 = BlokCollection.Item(TrSembol1.BlockName)
                            Dim YeniTrSembol As New BlockInsert

                            TrSembol1.Clone(YeniTrSembol)

                            Dim gid1 As Integer = GetGlID()
                            YeniTrSembol.ID = gid1
                            ' The clone's origin is set absolutely to dxVector; the template
                            ' insert's own position is discarded.
                            YeniTrSembol.Origin = New Vector(0, 0, 0) + dxVector
                            YeniTrSembol.BBoxupdate()
                            YeniTrSembol.regen()
                            Dim Tr1 As String = SPL(0)
                            Dim Tr3 As String = SPL(2)
                            Dim Tr2 As String = SPL(1)

                            Dim secString As String
                            Dim trfo_sec_text As String
                            Dim tk_sigorta As String
                            Dim kablo_bilgi_1 As String
                            Dim kablo_bilgi_2 As String
                            Dim kablo_bilgi_3 As String
                            Dim kablo_bilgi_4 As String
                            Dim tek_noktalama As String
                            Dim cift_noktalama As String
                            Dim toprak_hatti As String
                            Dim kablo_bilgi_5 As String
                            Dim kablo_bilgi_6 As String

                            ' For example, TrGucu 630 is not below 401 but is below 631, so it
                            ' takes the second branch; 1600 takes the fifth.
                            Select Case TrGucu

                                Case Is < 401
                                    secString = AttributeKeys.aAx()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    ' The same SPL(0) test as before chooses between fixed cabin
                                    ' labels and the symbol's own parts, with SPL(2) feeding
                                    ' kablo_bilgi_1.
                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aaM()
                                        kablo_bilgi_1 = AttributeKeys.aam()
                                        kablo_bilgi_2 = AttributeKeys.aAy()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()

                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aAZ()

                                    toprak_hatti = AttributeKeys.aAz()

                                    kablo_bilgi_5 = AttributeKeys.aaA()
                                    kablo_bilgi_6 = AttributeKeys.aaa()
                                    kablo_bilgi_3 = AttributeKeys.aaB()


                                Case Is < 631
                                    secString = AttributeKeys.aaN()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aaM()
                                        kablo_bilgi_1 = AttributeKeys.aam()
                                        kablo_bilgi_2 = AttributeKeys.aAy()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aAZ()
                                    toprak_hatti = AttributeKeys.aan()
                                    kablo_bilgi_5 = AttributeKeys.Ss()
                                    kablo_bilgi_6 = AttributeKeys.aaO()
                                    kablo_bilgi_3 = AttributeKeys.aao()

                                Case Is < 1001
                                    secString = AttributeKeys.aaN()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aaP()
                                        kablo_bilgi_1 = AttributeKeys.aam()
                                        kablo_bilgi_2 = AttributeKeys.aAy()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aAZ()
                                    toprak_hatti = AttributeKeys.aap()
                                    kablo_bilgi_5 = AttributeKeys.sd()
                                    kablo_bilgi_2 = AttributeKeys.aAy()
                                    kablo_bilgi_6 = AttributeKeys.aaQ()
                                    kablo_bilgi_3 = AttributeKeys.aaq()

                                Case Is < 1251
                                    secString = AttributeKeys.aaR()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aar()
                                        kablo_bilgi_1 = AttributeKeys.aam()
                                        kablo_bilgi_2 = AttributeKeys.aAy()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aaS()
                                    toprak_hatti = AttributeKeys.aas()
                                    kablo_bilgi_5 = AttributeKeys.SS()
                                    kablo_bilgi_2 = AttributeKeys.aAy()
                                    kablo_bilgi_6 = AttributeKeys.aaT()
                                    kablo_bilgi_3 = AttributeKeys.aat()

                                Case Is < 1601
                                    secString = AttributeKeys.aaU()

                                    trfo_sec_text = TRFO_TEK_HAT_KABLO_METRE

                                    If Tr1 = AttributeKeys.ai() Then ' açık uçlu tekli tekhat ise
                                        tk_sigorta = AttributeKeys.aau()
                                        kablo_bilgi_1 = AttributeKeys.aam()
                                        kablo_bilgi_2 = AttributeKeys.aAy()
                                    Else
                                        tk_sigorta = Tr1
                                        kablo_bilgi_1 = Tr3
                                        kablo_bilgi_2 = Tr2
                                    End If
                                    kablo_bilgi_4 = AttributeKeys.aAm()
                                    tek_noktalama = AttributeKeys.Ir()
                                    cift_noktalama = AttributeKeys.aaV()
                                    toprak_hatti = AttributeKeys.aav()
                                    kablo_bilgi_5 = AttributeKeys.aaW()
                                    kablo_bilgi_2 = AttributeKeys.aAy()
                                    kablo_bilgi_6 = AttributeKeys.aaw()
                                    kablo_bilgi_3 = AttributeKeys.aaX()

                            End Select

                            'Blok idsi verilmiş. Yeni blok genişliğine uygla.
                            Dim att As AttributeStructureShort
                            ' Read, change and write back under the same key; keys other than
                            ' aaH() are read without a check and must exist on the template block.
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aab())
                            att.DefaultValue = TR_BOX_NO
                            YeniTrSembol.Attributes.Item(AttributeKeys.aab()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaC())
                            att.DefaultValue = secString
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaC()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aac())
                            att.DefaultValue = TrGucu
                            YeniTrSembol.Attributes.Item(AttributeKeys.aac()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaD())
                            att.DefaultValue = trfo_sec_text
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaD()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aad())
                            att.DefaultValue = kablo_bilgi_4
                            YeniTrSembol.Attributes.Item(AttributeKeys.aad()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaE())
                            att.DefaultValue = tek_noktalama
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaE()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aae())
                            att.DefaultValue = tk_sigorta
                            YeniTrSembol.Attributes.Item(AttributeKeys.aae()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaF())
                            att.DefaultValue = kablo_bilgi_1
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaF()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaf())
                            att.DefaultValue = cift_noktalama
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaf()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaG())
                            att.DefaultValue = toprak_hatti
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaG()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aag())
                            att.DefaultValue = kablo_bilgi_5
                            YeniTrSembol.Attributes.Item(AttributeKeys.aag()) = att
                            If YeniTrSembol.Attributes.ContainsKey(AttributeKeys.aaH()) Then
                                att = YeniTrSembol.Attributes.Item(AttributeKeys.aaH())
                                att.DefaultValue = kablo_bilgi_2
                                YeniTrSembol.Attributes.Item(AttributeKeys.aaH()) = att
                            End If
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aah())
                            att.DefaultValue = kablo_bilgi_6
                            YeniTrSembol.Attributes.Item(AttributeKeys.aah()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaI())
                            att.DefaultValue = kablo_bilgi_3
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaI()) = att
                            ' The handle's pointer is what the layer stores; the handle is not
                            ' freed here.
                            Dim glHandle As New GCHandle
                            glHandle = GCHandle.Alloc(YeniTrSembol)
                            YeniTrSembol.Handle = GCHandle.ToIntPtr(glHandle)

                            Dim layer_act As Layers = ActiveDoc1.activePage.LayerCollection.Item(AttributeKeys.aJ()) ' katman açılıyor.


                            YeniTrSembol._Layer = layer_act
                            layer_act.CollectionEntities.Add(YeniTrSembol.Handle)
                            glHandle = Nothing
                            YeniTrSembol = Nothing
                    End Select
                End If
            Next


        Next

        ' Outlets use the same st() template as the non-cabin method; only their spacing differs.
        Dim Trfo_cikis As TaslakForm1 = edsClass.TekHatKaynakDosyalari.Item(AttributeKeys.st())
        Dim cikis_kol_tipi() As String = {AttributeKeys.bm(), AttributeKeys.bO(), AttributeKeys.ca(), AttributeKeys.br(), AttributeKeys.cB(), AttributeKeys.cb(), AttributeKeys.Iz(), AttributeKeys.iA(), AttributeKeys.pC(), AttributeKeys.pc(), AttributeKeys.pD(), AttributeKeys.pd(), AttributeKeys.pE(), AttributeKeys.pe(), AttributeKeys.pF(), AttributeKeys.rH()}
        Dim sayac As Integer = 0

        For tr_sayisi As Integer = 1 To kablo_olcu_say

            Dim TR_CIKIS_KOL_ADI As String = AttributeKeys.rf()


            Dim TR_CIKIS_DSYA_SIGORTA As String = AttributeKeys.qg()
            Dim TR_CIKIS_KABLO_KESIT As String = AttributeKeys.Cm()
            Dim TR_CIKIS_KOL_GUCU As String = AttributeKeys.aai()
            Dim TR_CIKIS_DSYA_ALTLIK As String = AttributeKeys.aaJ()
            Dim TR_CIKIS_KABLO_METRE As String = AttributeKeys.aaj()

            If tr_sayisi < TR_TEKHAT_KABLO_METERSAY.Count + 1 Then

                ' Same save and restore of ActiveDoc1 around the polyline lookup as in the
                ' non-cabin method.
                Dim eski_doc As Object = ActiveDoc1
                ActiveDoc1 = edsClass.mevcut_Class1_ActiveDoc1
                Try
                Dim gObj_TR As PolyLineObj = Nothing
                If TR_TEKHAT_KABLO_METERSAY(sayac) <> AttributeKeys.ai() Then gObj_TR = CableCalculator.FindPolyLine(CInt(TR_TEKHAT_KABLO_METERSAY(sayac)))
                If gObj_TR IsNot Nothing Then
                    Dim TR_IC_CAP As String = kablo_olcus(sayac).Split(";")(0)
                    Dim TR_DSYA_TIPI As String = kablo_olcus(sayac).Split(";")(2)
                    Dim TR_SCADA_DB As String = kablo_olcus(sayac).Split(";")(1)

                    TR_CIKIS_KABLO_KESIT = TR_IC_CAP
                    TR_CIKIS_KOL_GUCU = TR_DSYA_TIPI & AttributeKeys.re()

                    Dim kablo_toplam As Double = 0

                    If gObj_TR.Attributes.ContainsKey(AttributeKeys.SP()) Then
                        ' At least four bC()-separated fields are needed; the fifth is added only
                        ' when present.
                        Dim kablo_olcusu() As String = gObj_TR.Attributes.Item(AttributeKeys.SP()).DefaultValue.Split(AttributeKeys.bC())
                        Dim olcu_1 As Double = kablo_olcusu(0)
                        Dim olcu_2 As Double = kablo_olcusu(1)
                        Dim olcu_3 As Double = kablo_olcusu(2)
                        Dim olcu_4 As String = kablo_olcusu(3)
                        Dim olcu_5 As Double = 0
                        If kablo_olcusu.Count > 4 Then olcu_5 = kablo_olcusu(4)
                        ' For example, fields 0, 3000, 5, y give 3000 / 1000 = 3, printed as 3
                        ' followed by rj().
                        kablo_toplam = olcu_1 + olcu_2 + olcu_5
                        If kablo_toplam = 0 And olcu_3 > 0 And olcu_1 = 0 Then
                        Else
                            kablo_toplam = kablo_toplam / 1000

                        End If

                    End If

                    TR_CIKIS_DSYA_ALTLIK = cikis_kol_tipi(sayac)

                    TR_CIKIS_KABLO_METRE = Math.Round(kablo_toplam, 0) & AttributeKeys.rj()
                End If
                Finally
                ActiveDoc1 = eski_doc
                End Try

            End If

            ' Spacing here is 1.9; for example, sayac 1 is drawn at dxVector.X + 2.4.
            Trfo_cikis.CreateTr_Cikis_ToDrawing(TR_CIKIS_KABLO_METRE, TR_CIKIS_DSYA_ALTLIK, TR_CIKIS_KABLO_KESIT, TR_CIKIS_KOL_GUCU, TR_CIKIS_DSYA_SIGORTA, TR_CIKIS_KOL_ADI, dxVector.X + 0.5 + (sayac * 1.9), dxVector.Y)
            sayac = sayac + 1
        Next

        ' Same Boolean conversion of the aaK() value as in the non-cabin method.
        Dim tr_sokak_ekle As Boolean = False
        If TrafoSembol.Attributes.ContainsKey(AttributeKeys.aaK()) Then
            tr_sokak_ekle = TrafoSembol.Attributes.Item(AttributeKeys.aaK()).DefaultValue
        End If

        If tr_sokak_ekle Then

            Trfo_cikis = edsClass.TekHatKaynakDosyalari.Item(AttributeKeys.sU())
            Dim TR_SOKAK_SIGORTA As String = AttributeKeys.ri()
            Dim TR_SOKAK_DSYA As String = AttributeKeys.rd()
            Dim TR_SOKAK_CIKIS_1_GUC As String = AttributeKeys.aak()
            Dim TR_SOKAK_CIKIS_1 As String = AttributeKeys.aaL()
            Dim TR_SOKAK_CIKIS_1_METRE As String = AttributeKeys.aal()
            Dim TR_SOKAK_CIKIS_2_GUC As String = AttributeKeys.aak()
            Dim TR_SOKAK_CIKIS_2 As String = AttributeKeys.aaL()
            Dim TR_SOKAK_CIKIS_2_METRE As String = AttributeKeys.aal()
            ' The callee adds 11, so the cabin street outlet lands at dxVector.X + 17.46.
            Trfo_cikis.CreateTr_Sokak_Cikis_ToDrawing(TR_SOKAK_DSYA, TR_SOKAK_SIGORTA, TR_SOKAK_CIKIS_1_GUC, TR_SOKAK_CIKIS_1, TR_SOKAK_CIKIS_1_METRE, TR_SOKAK_CIKIS_2_GUC, TR_SOKAK_CIKIS_2, TR_SOKAK_CIKIS_2_METRE, dxVector.X + 6.46, dxVector.Y)

        End If

    End Sub
    ''' <summary>
    ''' Stamps the outlet template into ActiveDoc1 at (DX, DY) and writes the six parameters into
    ''' the attributes under aax(), aaY(), aay(), aaZ(), aaz() and aBA() of each copied insert. It
    ''' is called on the TaslakForm1 stored under st(), once per outlet, from both transformer
    ''' methods. Arguments bind by position, in the order of this signature.
    ''' </summary>
    Public Sub CreateTr_Cikis_ToDrawing(ByVal TR_CIKIS_KOL_GUCU As String _
                                       , ByVal TR_CIKIS_KOL_ADI As String _
                                       , ByVal TR_CIKIS_KABLO_KESIT As String _
                                       , ByVal TR_CIKIS_KABLO_METRE As String _
                                       , ByVal TR_CIKIS_DSYA_SIGORTA As String _
                                       , ByVal TR_CIKIS_DSYA_ALTLIK As String _
                                       , ByVal DX As Double _
                                       , ByVal DY As Double)

        ' Header definitions are copied first, so names used by the template block exist in
        ' ActiveDoc1 before its inserts are cloned.
        For Each attx In AttributeCollection
            With ActiveDoc1.HeaderVariables
                If .ContainsKey(attx.Name) = False Then
                    Dim amav As New AttributeStructure
                    With amav
                        .Type = 50
                        .Name = attx.Name
                        .DefaultValue = attx.DefaultValue
                        .Promt = attx.Promt
                        .TextStyle = ActiveDoc1.textStyles.item(AttributeKeys.Sc())
                        .TextJustification = attx.TextJustification
                        .TextHeight = attx.TextHeight
                        .TextRotation = attx.TextRotation
                        .Invisible = True
                        .Verify = attx.Verify 'verify atributunu verify yaptığında kullanırdı
                        .Lock = attx.Lock 'inplace edit edileceğinde kullanılırdı
                        .Constant = attx.Constant
                        .InsertPt = attx.InsertPt
                    End With
                    ActiveDoc1.HeaderVariables.Add(amav, attx.Name)
                End If
            End With
        Next

        ' Only block names absent from ActiveDoc1 are cloned in; earlier calls in the same outlet
        ' loop have usually added them already.
        For Each bl1 As Block In BlokCollection
            If ActiveDoc1.Blocks.ContainsKey(bl1.Name) = False Then
                Dim bln2 = bl1.Clone
                ActiveDoc1.Blocks.Add(bln2, bln2.Name)
            End If
        Next

        For Each Layer_t In ActivePages(AttributeKeys.sl()).LayerCollection.Values
            For Each MyHande As GCHandle In Layer_t.CollectionEntities
                Dim gObject As Entity = MyHande.Target
                If gObject Is Nothing = False Then
                    Select Case gObject.Type
                        Case ObjLib.EntityType.BLOKEKLE
                            Dim TrSembol1 As BlockInsert = gObject
                            ' BlockName must be a key of BlokCollection, or this VB Collection
                            ' lookup throws.
                            TrSembol1.blok1 = BlokCollection.Item(TrSembol1.BlockName)
                            Dim YeniTrSembol As New BlockInsert
                            TrSembol1.Clone(YeniTrSembol)
                            Dim gid1 As Integer = GetGlID()
                            YeniTrSembol.ID = gid1
                            ' The origin is reset and then moved by (DX, DY), so the template
                            ' insert's own position has no effect on where the outlet appears.
                            YeniTrSembol.Origin = New Vector(0, 0, 0)
                            YeniTrSembol.Origin += New Vector(DX, DY)
                            YeniTrSembol.BBoxupdate()
                            YeniTrSembol.regen()
                            Dim att As AttributeStructureShort
                            ' All six keys are read without a check and must exist on the template
                            ' insert's attributes.
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aax())
                            att.DefaultValue = TR_CIKIS_KOL_GUCU
                            YeniTrSembol.Attributes.Item(AttributeKeys.aax()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaY())
                            att.DefaultValue = TR_CIKIS_KOL_ADI
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaY()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aay())
                            att.DefaultValue = TR_CIKIS_KABLO_KESIT
                            YeniTrSembol.Attributes.Item(AttributeKeys.aay()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaZ())
                            att.DefaultValue = TR_CIKIS_KABLO_METRE
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaZ()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaz())
                            att.DefaultValue = TR_CIKIS_DSYA_SIGORTA
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaz()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aBA())
                            att.DefaultValue = TR_CIKIS_DSYA_ALTLIK
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBA()) = att

                            ' The handle keeps the insert reachable; its pointer is stored on the
                            ' insert and in the aJ() layer of ActiveDoc1's active page.
                            Dim glHandle As New GCHandle
                            glHandle = GCHandle.Alloc(YeniTrSembol)
                            YeniTrSembol.Handle = GCHandle.ToIntPtr(glHandle)

                            Dim layer_act As Layers = ActiveDoc1.activePage.LayerCollection.Item(AttributeKeys.aJ()) ' katman açılıyor.
                            YeniTrSembol._Layer = layer_act
                            layer_act.CollectionEntities.Add(YeniTrSembol.Handle)
                            glHandle = Nothing
                            YeniTrSembol = Nothing
                    End Select
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Stamps the street outlet template into ActiveDoc1 11 units right of Dx, at DY. It writes the
    ''' eight parameters into the attributes under aBa(), aBB(), aBb(), aBC(), aBc(), aBD(), aBd()
    ''' and aBE() of each copied insert. Both transformer methods call it on the TaslakForm1 stored
    ''' under sU(), and only when the symbol's aaK() attribute converts to True.
    ''' </summary>
    Public Sub CreateTr_Sokak_Cikis_ToDrawing(ByVal TR_SOKAK_SIGORTA As String _
                                       , ByVal TR_SOKAK_DSYA As String _
                                       , ByVal TR_SOKAK_CIKIS_1_GUC As String _
                                       , ByVal TR_SOKAK_CIKIS_1 As String _
                                       , ByVal TR_SOKAK_CIKIS_1_METRE As String _
                                       , ByVal TR_SOKAK_CIKIS_2_GUC As String _
                                       , ByVal TR_SOKAK_CIKIS_2 As String _
                                       , ByVal TR_SOKAK_CIKIS_2_METRE As String _
                                       , ByVal Dx As Double _
                                       , ByVal DY As Double)

        ' Missing header definitions are added as invisible Type 50 entries; existing ones keep
        ' their values.
        For Each attx In AttributeCollection
            With ActiveDoc1.HeaderVariables
                If .ContainsKey(attx.Name) = False Then
                    Dim amav As New AttributeStructure
                    With amav
                        .Type = 50
                        .Name = attx.Name
                        .DefaultValue = attx.DefaultValue
                        .Promt = attx.Promt
                        .TextStyle = ActiveDoc1.textStyles.item(AttributeKeys.Sc())
                        .TextJustification = attx.TextJustification
                        .TextHeight = attx.TextHeight
                        .TextRotation = attx.TextRotation
                        .Invisible = True
                        .Verify = attx.Verify 'verify atributunu verify yaptığında kullanırdı
                        .Lock = attx.Lock 'inplace edit edileceğinde kullanılırdı
                        .Constant = attx.Constant
                        .InsertPt = attx.InsertPt
                    End With
                    ActiveDoc1.HeaderVariables.Add(amav, attx.Name)
                End If
            End With
        Next

        For Each bl1 As Block In BlokCollection
            If ActiveDoc1.Blocks.ContainsKey(bl1.Name) = False Then
                Dim bln2 = bl1.Clone
                ActiveDoc1.Blocks.Add(bln2, bln2.Name)
            End If
        Next

        ' Every BLOKEKLE entity on the template page under sl() is copied; non-block entities are
        ' skipped.
        For Each Layer_t In ActivePages(AttributeKeys.sl()).LayerCollection.Values
            For Each MyHande As GCHandle In Layer_t.CollectionEntities
                Dim gObject As Entity = MyHande.Target
                If gObject Is Nothing = False Then
                    Select Case gObject.Type
                        Case ObjLib.EntityType.BLOKEKLE
                            Dim TrSembol1 As BlockInsert = gObject
                            TrSembol1.blok1 = BlokCollection.Item(TrSembol1.BlockName)
                            Dim YeniTrSembol As New BlockInsert
                            TrSembol1.Clone(YeniTrSembol)
                            Dim gid1 As Integer = GetGlID()
                            YeniTrSembol.ID = gid1
                            YeniTrSembol.Origin = New Vector(0, 0, 0)
                            ' The fixed 11 is added to the caller's X. For example, Dx 20 and DY 5
                            ' place the outlet at (31, 5).
                            YeniTrSembol.Origin += New Vector(Dx + 11, DY)
                            YeniTrSembol.BBoxupdate()
                            YeniTrSembol.regen()

                            Dim em As String = AttributeKeys.ai()
                            For Each att In TrSembol1.Attributes
                                em = em & att.Value.Name & AttributeKeys.cc()
                            Next
                            Dim att_1 As AttributeStructureShort
                            ' Read, change and write back under the same key; the eight keys are
                            ' read without a check and must exist on the template insert.
                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBa())
                            att_1.DefaultValue = TR_SOKAK_SIGORTA
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBa()) = att_1

                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBB())
                            att_1.DefaultValue = TR_SOKAK_DSYA
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBB()) = att_1
                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBb())
                            att_1.DefaultValue = TR_SOKAK_CIKIS_1_GUC
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBb()) = att_1

                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBC())
                            att_1.DefaultValue = TR_SOKAK_CIKIS_1
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBC()) = att_1
                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBc())
                            att_1.DefaultValue = TR_SOKAK_CIKIS_1_METRE
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBc()) = att_1

                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBD())
                            att_1.DefaultValue = TR_SOKAK_CIKIS_2_GUC
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBD()) = att_1
                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBd())
                            att_1.DefaultValue = TR_SOKAK_CIKIS_2
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBd()) = att_1
                            att_1 = YeniTrSembol.Attributes.Item(AttributeKeys.aBE())
                            att_1.DefaultValue = TR_SOKAK_CIKIS_2_METRE
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBE()) = att_1

                            ' Alloc keeps the new insert reachable through the pointer that the
                            ' aJ() layer stores; nothing here frees it.
                            Dim glHandle As New GCHandle
                            glHandle = GCHandle.Alloc(YeniTrSembol)
                            YeniTrSembol.Handle = GCHandle.ToIntPtr(glHandle)

                            Dim layer_act As Layers = ActiveDoc1.activePage.LayerCollection.Item(AttributeKeys.aJ()) ' katman açılıyor.
                            YeniTrSembol._Layer = layer_act
                            layer_act.CollectionEntities.Add(YeniTrSembol.Handle)
                            glHandle = Nothing
                            YeniTrSembol = Nothing
                    End Select
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Stamps the box template into ActiveDoc1 at (dx, dy). It fills the box number, feed section
    ''' and feed metre, plus two optional feed texts when the block carries their keys. Unlike the
    ''' other Create methods, it first gives each clone extra attributes for every named text in the
    ''' block definition that matches a header variable. Each entity is handled inside its own Try,
    ''' so one failing entity is reported and the walk goes on.
    ''' </summary>
    Public Sub Create_BOX_Tekhat_ToDrawing(ByVal TR_BOX_NO As String _
                                           , ByVal BOX_BESLEME_KESIT As String _
                                           , ByVal BOX_BESLEME_METRE As String _
                                           , ByVal BOX_DSYA_BESLEME As String _
                                           , ByVal BOX_BESLEME_DSYA_2 As String _
                                                 , ByVal dx As Double _
                                                 , ByVal dy As Double)

        ' Header definitions are copied before the walk, because the attribute step below reads
        ' them back from ActiveDoc1.HeaderVariables.
        For Each attx In AttributeCollection
            With ActiveDoc1.HeaderVariables
                If .ContainsKey(attx.Name) = False Then
                    Dim amav As New AttributeStructure
                    With amav
                        .Type = 50
                        .Name = attx.Name
                        .DefaultValue = attx.DefaultValue
                        .Promt = attx.Promt
                        .TextStyle = ActiveDoc1.textStyles.item(AttributeKeys.Sc())
                        .TextJustification = attx.TextJustification
                        .TextHeight = attx.TextHeight
                        .TextRotation = attx.TextRotation
                        .Invisible = True
                        .Verify = attx.Verify 'verify atributunu verify yaptığında kullanırdı
                        .Lock = attx.Lock 'inplace edit edileceğinde kullanılırdı
                        .Constant = attx.Constant
                        .InsertPt = attx.InsertPt
                    End With
                    ActiveDoc1.HeaderVariables.Add(amav, attx.Name)
                End If
            End With
        Next


        ' Missing block definitions are cloned into ActiveDoc1 under their own name before any
        ' insert is copied.
        For Each bl1 As Block In BlokCollection

            If ActiveDoc1.Blocks.ContainsKey(bl1.Name) = False Then

                Dim bln2 = bl1.Clone

                ActiveDoc1.Blocks.Add(bln2, bln2.Name)
            End If
        Next
        Dim sayac As Integer = 0
        For Each Layer_t In ActivePages(AttributeKeys.sl()).LayerCollection.Values

            For Each MyHande As GCHandle In Layer_t.CollectionEntities
                sayac = sayac + 1
                ' Any exception for one entity, such as a missing BlockName or attribute key, is
                ' shown with MsgBox, and the loop moves on to the next entity.
                Try
                    Dim gObject As Entity = MyHande.Target

                    If gObject Is Nothing = False Then

                        Select Case gObject.Type
                            Case ObjLib.EntityType.BLOKEKLE
                                Dim TrSembol1 As BlockInsert = gObject
                                TrSembol1.blok1 = BlokCollection.Item(TrSembol1.BlockName)
                                Dim YeniTrSembol As New BlockInsert
                                TrSembol1.Clone(YeniTrSembol)
                                Dim gid1 As Integer = GetGlID()
                                YeniTrSembol.ID = gid1
                                ' The origin is set absolutely to (dx, dy); for example, dx 4 and
                                ' dy 2 put the box at (4, 2) whatever the template insert's
                                ' position was.
                                YeniTrSembol.Origin = New Vector(0, 0, 0) + New Vector(dx, dy)

                                YeniTrSembol.BBoxupdate()
                                YeniTrSembol.regen()

                                Dim tk_ozellik_yapi As AttributeStructureShort
                                ' Walks the objects of the block definition. Every text object
                                ' whose AttributeName differs from ai() and exists in
                                ' ActiveDoc1.HeaderVariables gives the clone a new attribute at
                                ' the zero insert point. That attribute takes its name, default
                                ' value, type and type value from the header variable.
                                For Each blokAtextSembol As GCHandle In TrSembol1.blok1.Objects
                                    Dim GblockAtext As Entity = blokAtextSembol.Target
                                    If GblockAtext.Type = ObjectType.YAZI Then
                                        Dim text2 As TextObj = GblockAtext

                                        If text2.AttributeName <> AttributeKeys.ai() Then

                                            ' Text names missing from HeaderVariables get no
                                            ' attribute here, so the required keys set below must
                                            ' come from the cloned insert itself.
                                            If ActiveDoc1.HeaderVariables.ContainsKey(text2.AttributeName) Then
                                                Dim HeaderVariable As AttributeStructure = ActiveDoc1.HeaderVariables.Item(text2.AttributeName)


                                                tk_ozellik_yapi = New AttributeStructureShort
                                                tk_ozellik_yapi.DefaultValue = HeaderVariable.DefaultValue
                                                tk_ozellik_yapi.InsertPt = New Vector(0, 0, 0)
                                                tk_ozellik_yapi.Name = HeaderVariable.Name
                                                tk_ozellik_yapi.Type = HeaderVariable.Type
                                                tk_ozellik_yapi.TypeValue = HeaderVariable.TypeValue

                                                ' The attributes are added before the fixed keys are
                                                ' set, so aab(), aBe() and aBF() can be supplied by
                                                ' this step when the clone did not already carry
                                                ' them.
                                                YeniTrSembol.AddAttribute(tk_ozellik_yapi)

                                            End If

                                        End If
                                    End If
                                Next

                                Dim att As AttributeStructureShort
                                ' aab(), aBe() and aBF() are read without a check; aBf() and aBG()
                                ' below are optional.
                                att = YeniTrSembol.Attributes.Item(AttributeKeys.aab())
                                att.DefaultValue = TR_BOX_NO
                                YeniTrSembol.Attributes.Item(AttributeKeys.aab()) = att
                                att = YeniTrSembol.Attributes.Item(AttributeKeys.aBe())
                                att.DefaultValue = BOX_BESLEME_KESIT
                                YeniTrSembol.Attributes.Item(AttributeKeys.aBe()) = att

                                att = YeniTrSembol.Attributes.Item(AttributeKeys.aBF())
                                att.DefaultValue = BOX_BESLEME_METRE
                                YeniTrSembol.Attributes.Item(AttributeKeys.aBF()) = att
                                If YeniTrSembol.Attributes.ContainsKey(AttributeKeys.aBf()) Then
                                    att = YeniTrSembol.Attributes.Item(AttributeKeys.aBf())
                                    att.DefaultValue = BOX_DSYA_BESLEME
                                    YeniTrSembol.Attributes.Item(AttributeKeys.aBf()) = att
                                End If
                                If YeniTrSembol.Attributes.ContainsKey(AttributeKeys.aBG()) Then
                                    att = YeniTrSembol.Attributes.Item(AttributeKeys.aBG())
                                    att.DefaultValue = BOX_BESLEME_DSYA_2
                                    YeniTrSembol.Attributes.Item(AttributeKeys.aBG()) = att
                                End If

                                ' The handle's pointer is stored in the aJ() layer of ActiveDoc1's
                                ' active page, which keeps the insert reachable.
                                Dim glHandle As New GCHandle
                                glHandle = GCHandle.Alloc(YeniTrSembol)
                                YeniTrSembol.Handle = GCHandle.ToIntPtr(glHandle)
                                Dim layer_act As Layers = ActiveDoc1.activePage.LayerCollection.Item(AttributeKeys.aJ()) ' katman açılıyor.
                                YeniTrSembol._Layer = layer_act
                                layer_act.CollectionEntities.Add(YeniTrSembol.Handle)
                                glHandle = Nothing
                                YeniTrSembol = Nothing
                        End Select
                    End If
                Catch ex As Exception
                    ' The message is shown for each failing entity, so a template with several bad
                    ' inserts produces several messages in one call.
                    MsgBox(ex.Message)
                End Try
            Next
        Next

    End Sub
    ''' <summary>
    ''' Stamps the box outlet template into ActiveDoc1 at (originx + DX, originy). It writes seven
    ''' strings into the attributes under aax(), aaY(), aay(), aaZ(), aaz(), aBg() and aBA(). At
    ''' most one block insert per template layer is copied, because the entity walk of a layer stops
    ''' after its first block insert.
    ''' </summary>
    Public Sub CreateBox_Cikis_ToDrawing(ByVal TR_CIKIS_KOL_GUCU As String _
                                       , ByVal TR_CIKIS_KOL_ADI As String _
                                       , ByVal TR_CIKIS_KABLO_KESIT As String _
                                       , ByVal TR_CIKIS_KABLO_METRE As String _
                                       , ByVal DSYA_TIPI As String _
                                       , ByVal TR_CIKIS_DSYA_SIGORTA As String _
                                       , ByVal TR_CIKIS_DSYA_ALTLIK As String _
                                       , ByVal originx As Double _
                                       , ByVal originy As Double _
                                       , ByVal DX As Double)

        ' Only header names absent from ActiveDoc1 are added, as invisible Type 50 entries with
        ' the Sc() text style.
        For Each attx In AttributeCollection
            With ActiveDoc1.HeaderVariables
                If .ContainsKey(attx.Name) = False Then
                    Dim amav As New AttributeStructure
                    With amav
                        .Type = 50
                        .Name = attx.Name
                        .DefaultValue = attx.DefaultValue
                        .Promt = attx.Promt
                        .TextStyle = ActiveDoc1.textStyles.item(AttributeKeys.Sc())
                        .TextJustification = attx.TextJustification
                        .TextHeight = attx.TextHeight
                        .TextRotation = attx.TextRotation
                        .Invisible = True
                        .Verify = attx.Verify 'verify atributunu verify yaptığında kullanırdı
                        .Lock = attx.Lock 'inplace edit edileceğinde kullanılırdı
                        .Constant = attx.Constant
                        .InsertPt = attx.InsertPt
                    End With
                    ActiveDoc1.HeaderVariables.Add(amav, attx.Name)
                End If
            End With
        Next


        ' Missing block definitions are cloned into ActiveDoc1 before inserts are copied, so the
        ' copied inserts find their definition there.
        For Each bl1 As Block In BlokCollection

            If ActiveDoc1.Blocks.ContainsKey(bl1.Name) = False Then
                Dim bln2 = bl1.Clone
                ActiveDoc1.Blocks.Add(bln2, bln2.Name)
            End If
        Next

        For Each Layer_t In ActivePages(AttributeKeys.sl()).LayerCollection.Values
            For Each MyHande As GCHandle In Layer_t.CollectionEntities
                Dim gObject As Entity = MyHande.Target
                If gObject Is Nothing = False Then
                    Select Case gObject.Type
                        Case ObjLib.EntityType.BLOKEKLE
                            Dim TrSembol1 As BlockInsert = gObject
                            TrSembol1.blok1 = BlokCollection.Item(TrSembol1.BlockName)
                            Dim YeniTrSembol As New BlockInsert
                            TrSembol1.Clone(YeniTrSembol)
                            Dim gid1 As Integer = GetGlID()
                            YeniTrSembol.ID = gid1
                            YeniTrSembol.Origin = New Vector(0, 0, 0)
                            ' DX is added on X only and the origin pair supplies both axes; for
                            ' example, DX 2.6 with origin (10, 4) places the outlet at (12.6, 4).
                            YeniTrSembol.Origin += New Vector(DX, 0, 0) + New Vector(originx, originy)

                            YeniTrSembol.BBoxupdate()
                            YeniTrSembol.regen()
                            Dim att As AttributeStructureShort
                            ' The seven keys are read without a check and must exist on the
                            ' template insert.
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aax())
                            att.DefaultValue = TR_CIKIS_KOL_GUCU
                            YeniTrSembol.Attributes.Item(AttributeKeys.aax()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaY())
                            att.DefaultValue = TR_CIKIS_KOL_ADI
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaY()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aay())
                            att.DefaultValue = TR_CIKIS_KABLO_KESIT
                            YeniTrSembol.Attributes.Item(AttributeKeys.aay()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaZ())
                            att.DefaultValue = TR_CIKIS_KABLO_METRE
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaZ()) = att
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aaz())
                            att.DefaultValue = TR_CIKIS_DSYA_SIGORTA
                            YeniTrSembol.Attributes.Item(AttributeKeys.aaz()) = att
                            ' aBg() carries DSYA_TIPI, the one attribute this method writes that
                            ' CreateTr_Cikis_ToDrawing does not.
                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aBg())
                            att.DefaultValue = DSYA_TIPI
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBg()) = att

                            att = YeniTrSembol.Attributes.Item(AttributeKeys.aBA())
                            att.DefaultValue = TR_CIKIS_DSYA_ALTLIK
                            YeniTrSembol.Attributes.Item(AttributeKeys.aBA()) = att

                            ' The handle's pointer is stored on the insert and in the aJ() layer,
                            ' which keeps the insert reachable.
                            Dim glHandle As New GCHandle
                            glHandle = GCHandle.Alloc(YeniTrSembol)
                            YeniTrSembol.Handle = GCHandle.ToIntPtr(glHandle)
                            Dim layer_act As Layers = ActiveDoc1.activePage.LayerCollection.Item(AttributeKeys.aJ()) ' katman açılıyor.
                            YeniTrSembol._Layer = layer_act
                            layer_act.CollectionEntities.Add(YeniTrSembol.Handle)
                            glHandle = Nothing
                            YeniTrSembol = Nothing
                            ' Exit For leaves only the entity loop of the current layer; the layer
                            ' loop goes on, so each later layer can still add one insert.
                            Exit For
                    End Select
                End If
            Next
        Next

    End Sub


End Class
End Namespace
