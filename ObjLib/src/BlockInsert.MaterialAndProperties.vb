' Holds three parts of the block insert: a direct-material update for panel inserts, two helpers
' that return one edge of an insert in drawing coordinates, and the property-grid properties. The
' material update reads string attributes of the insert and passes the insert itself to the main
' form's tree view. The edge helpers read the insert's block bounding box, scale it, rotate it by
' Angle.Z and add the origin. Each property setter writes back to Origin, Scale or Angle, then
' refreshes the bounding box, and most also regenerate the insert.
Imports System.ComponentModel
Imports ama

Partial Public Class BlockInsert
    Inherits Entity

#Region " Properties "

    ''' <summary>
    ''' Backing field for the Attribute property at the end of the class.
    ''' </summary>
    Private cfr As CustomClass

#End Region
    ''' <summary>
    ''' Mevcut komponent ekinde yem takmak için kullanılır.
    ''' Eklentide namespace tanımı yapmadan kullanmak gerektiği için burayaya yazıldı
    ''' </summary>
    Public Sub DirekMalzemeGuncelle(OnayGerekli As Boolean)
        ' When the product name does not match, the method only sets the colour to index 256 and
        ' returns.
        If (My.Application.Info.ProductName <> amq.aEP) Then
            _Color = New AciColor(256S)
            Exit Sub
        End If

        ' Only TypeAlt 761 is handled. Any other type leaves the insert unchanged.
        Select Case Me.TypeAlt
            Case 761 ' pano
                If (ActiveMainform1.TreeView_direktmlz IsNot Nothing) Then
                    ' This one attribute string decides both the reload below and whether the
                    ' later branch runs.
                    Dim DirekOzl As String = CStr(Attributes(amq.afu).DefaultValue)
                    'Direkt malzeme özelliğini pano ve kolonlar için güncelle
                    Select Case DirekOzl
                        Case amq.afX, amq.aiK _
                                , amq.aGm, amq.aGN
                            ' The If below excludes afX, aiK and aGm but not aGN, so an aGN value
                            ' reloads here and can also reach the later branch.
                            ActiveMainform1.TreeView_direktmlz.LoadDirekMalzeme(Me)
                    End Select

                    ' panoya göre guncelle
                    If (DirekOzl <> amq.afx AndAlso DirekOzl <> amq.aiL AndAlso DirekOzl <> amq.aGe _
                                AndAlso DirekOzl <> amq.afX AndAlso DirekOzl <> amq.aiK AndAlso DirekOzl <> amq.aGm) Then
                        ' These DefaultValue objects are converted implicitly to the flag, string
                        ' and enum types.
                        Dim DirekOzl1 As DirekOzellikFlag = Attributes(amq.aEb).DefaultValue
                        Dim dirmlzmodul As String = Attributes(amq.wy).DefaultValue
                        Dim dirmlzhsp As HesaplaTipi = Attributes(amq.wz).DefaultValue
                        Dim dirmalzemekodu As String = Attributes(amq.afV).DefaultValue

                        ' When confirmation is required, the calculation type is forced to Montaj,
                        ' so the Montaj/Siparis branch runs whatever value is stored.
                        If (OnayGerekli = True) Then dirmlzhsp = HesaplaTipi.Montaj

                        '1) Montaj Pano Notu için
                        '2) Montaj popup penceresi acıldığı anda direk malzeme secmek için

                        If (DirekOzl1.HasFlag(DirekOzellikFlag.Kilitli) = False _
                                    And ActiveMainform1.TreeView_direktmlz.ShowDirektMalzemeList()) Then

                            ' The If above joins its tests with And rather than AndAlso, so
                            ' ShowDirektMalzemeList is called even when the Kilitli flag is set.
                            Select Case DirekOzl
                                Case amq.aGM
                                    ActiveMainform1.TreeView_direktmlz.LoadDirekMalzeme(Me)
                                Case Else

                                    Select Case dirmlzhsp
                                        Case HesaplaTipi.Montaj, HesaplaTipi.Siparis

                                            ' Each of the four module values calls FromText1 with
                                            ' this insert. Any other module or calculation type
                                            ' does nothing.
                                            Select Case dirmlzmodul
                                                Case amq.agy
                                                    Dim x As String = ActiveMainform1.TreeView_direktmlz.FromText1(Me)

                                                Case amq.ahR
                                                    Dim x As String = ActiveMainform1.TreeView_direktmlz.FromText1(Me)

                                                Case amq.ahr
                                                    Dim x As String = ActiveMainform1.TreeView_direktmlz.FromText1(Me)

                                                Case amq.ahM
                                                    Dim x As String = ActiveMainform1.TreeView_direktmlz.FromText1(Me)

                                                    'Default: hicbirsey yapma
                                            End Select
                                    End Select
                            End Select
                        End If

                    End If
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Returns the two far-X corners of the block rectangle. The rectangle runs from local X 0 to
    ''' the width and is centred on local Y. All values come from pano1, not from this instance.
    ''' Example: origin (100,50), BBoxGen (11,5), scale (2,1), angle 0 gives pano3 (10,4) and the
    ''' points (120,48) and (120,52).
    ''' </summary>
    Public Function GetPanoEdge(ByVal pano1 As BlockInsert) As Vector()

        Dim pano1Origin = pano1.Origin
        ' The bounding box is refreshed first so that BBoxGen matches the current block content.
        pano1.blok1.bboxupdate()
        ' One unit is taken off both X and Y before scaling.
        Dim pano3 As Vector = pano1.blok1.BBoxGen - New Vector(1.0, 1.0, 0)


        Dim verpano1(3) As Vector
        verpano1(0) = New Vector(0, -pano3.Y / 2 * pano1.Scale.Y, 0)
        verpano1(1) = New Vector((pano3.X * pano1.Scale.X), -pano3.Y / 2 * pano1.Scale.Y, 0)
        verpano1(2) = New Vector((pano3.X * pano1.Scale.X), pano3.Y / 2 * pano1.Scale.Y, 0)
        verpano1(3) = New Vector(0, pano3.Y / 2 * pano1.Scale.Y, 0)

        Dim vlft As Vector = verpano1(1)
        Dim vrght As Vector = verpano1(2)

        ' Angle.Z is in degrees and is converted to radians for the rotation about the Z axis.
        vlft = pano1.Origin + RotateVectorAxis(vlft, New Vector(0, 0, 1), pano1.Angle.Z * Math.PI / 180)
        vrght = pano1.Origin + RotateVectorAxis(vrght, New Vector(0, 0, 1), pano1.Angle.Z * Math.PI / 180)

        Return {vlft, vrght}

    End Function

    ''' <summary>
    ''' Like GetPanoEdge, but the rectangle is centred on the origin in X, the one-unit reduction is
    ''' not applied, and corners 0 and 1 (the lower edge) are returned. Example: BBoxGen (10,4),
    ''' scale 1, angle 0, origin (0,0) gives (-5,-2) and (5,-2).
    ''' </summary>
    Public Function GetBoxEdge(ByVal pano1 As BlockInsert) As Vector()


        pano1.blok1.bboxupdate()
        Dim pano3 As Vector = pano1.blok1.BBoxGen
        Dim pano1Origin = pano1.Origin

        Dim verpano1(3) As Vector

        verpano1(0) = New Vector(-pano3.X / 2 * pano1.Scale.X, -pano3.Y / 2 * pano1.Scale.Y, 0)
        verpano1(1) = New Vector(pano3.X / 2 * pano1.Scale.X, -pano3.Y / 2 * pano1.Scale.Y, 0)
        verpano1(2) = New Vector(pano3.X / 2 * pano1.Scale.X, pano3.Y / 2 * pano1.Scale.Y, 0)
        verpano1(3) = New Vector(-pano3.X / 2 * pano1.Scale.X, pano3.Y / 2 * pano1.Scale.Y, 0)

        Dim vlft As Vector = verpano1(0)
        Dim vrght As Vector = verpano1(1)

        vlft = pano1.Origin + RotateVectorAxis(vlft, New Vector(0, 0, 1), pano1.Angle.Z * Math.PI / 180)
        vrght = pano1.Origin + RotateVectorAxis(vrght, New Vector(0, 0, 1), pano1.Angle.Z * Math.PI / 180)

        Return {vlft, vrght}

    End Function

#Region " Property Grid "

    ''' <summary>
    ''' The getter shows the block name. The setter looks up a block by that name through a
    ''' late-bound call on ActiveDoc1, replaces blok1 with it and regenerates.
    ''' </summary>
    <DisplayName("Block Name")>
    <CategoryAttribute("Block"), TypeConverterAttribute(GetType(UITypeEditor_BlockList)), DefaultValueAttribute("")>
    <ReadOnlyAttribute(False)>
    Public Property Style() As String
        Get
            Return blok1.Name
        End Get
        Set(ByVal value As String)
            blok1 = CallByName(ActiveDoc1, amq.ET, CallType.Get).GetObjectByName(value)
            regen()
        End Set
    End Property

#Region " Layer "

    ''' <summary>
    ''' The grid shows Origin.X plus an offset read late-bound from the document's coordinate array,
    ''' rounded to 4 places. The setter subtracts the same offset. Example: offset 100 and Origin.X
    ''' 12.34567 show 112.3457, and entering 150 stores 50.
    ''' </summary>
    <DisplayName("Insert X")>
    <CategoryAttribute("Reference Point"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property origx As Double
        Get
            Dim cr = ActiveDoc1.s8LPm().adc.CoordsArray
            Return Math.Round(Me.Origin.X + CallByName(cr, amq.eH, CallType.Get), 4)
        End Get

        Set(ByVal Value As Double)
            Dim cr = ActiveDoc1.s8LPm().adc.CoordsArray
            Me.Origin.X = Value - CallByName(cr, amq.eH, CallType.Get)
            ' After the origin changes, MoveEnd, the bounding box refresh and regen run in this
            ' order.
            MoveEnd(0, 0, 0)
            BBoxupdate()
            regen()
        End Set
    End Property
    ''' <summary>
    ''' Same scheme as Insert X, with the Y offset taken from a different member of the coordinate
    ''' array.
    ''' </summary>
    <DisplayName("Insert Y")>
    <CategoryAttribute("Reference Point"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property origY As Double
        Get
            Dim cr = ActiveDoc1.s8LPm().adc.CoordsArray
            Return Math.Round(Me.Origin.Y + CallByName(cr, amq.MK, CallType.Get), 4)
        End Get


        Set(ByVal Value As Double)
            Dim cr = ActiveDoc1.s8LPm().adc.CoordsArray
            Me.Origin.Y = Value - CallByName(cr, amq.MK, CallType.Get)
            MoveEnd(0, 0, 0)
            BBoxupdate()
            regen()
        End Set
    End Property
    ''' <summary>
    ''' Z has no offset. Its setter only refreshes the bounding box and calls neither MoveEnd nor
    ''' regen.
    ''' </summary>
    <DisplayName("Insert Z")>
    <CategoryAttribute("Reference Point"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property origZ As Double
        Get
            Return Math.Round(Me.Origin.Z, 4)
        End Get


        Set(ByVal Value As Double)
            Me.Origin.Z = Value
            BBoxupdate()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Scale getters round to 4 places. The X and Y setters refresh the bounding box and
    ''' regenerate.
    ''' </summary>
    <DisplayName("Scale X")>
    <CategoryAttribute("Scale"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property Scalex As Double
        Get
            Return Math.Round(Me.Scale.X, 4)
        End Get
        Set(ByVal Value As Double)
            Me.Scale.X = Value
            BBoxupdate()
            regen()
        End Set
    End Property

    <DisplayName("Scale Y")>
    <CategoryAttribute("Scale"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property ScaleY As Double
        Get
            Return Math.Round(Me.Scale.Y, 4)
        End Get
        Set(ByVal Value As Double)
            Me.Scale.Y = Value
            BBoxupdate()
            regen()
        End Set
    End Property

    ''' <summary>
    ''' The Z scale setter refreshes the bounding box but does not regenerate.
    ''' </summary>
    <DisplayName("Scale Z")>
    <CategoryAttribute("Scale"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property ScaleZ As Double
        Get
            Return Math.Round(Me.Scale.Z, 4)
        End Get
        Set(ByVal Value As Double)
            Me.Scale.Z = Value
            BBoxupdate()
        End Set
    End Property

    ''' <summary>
    ''' Degrees about Z, the same value the edge helpers convert with PI/180.
    ''' </summary>
    <DisplayName("Angle")>
    <CategoryAttribute("Rotation angle"), DefaultValueAttribute("1.0")>
    <ReadOnlyAttribute(False)>
    Public Property RotAngg As Double
        Get
            Return Math.Round(Me.Angle.Z, 4)
        End Get
        Set(ByVal Value As Double)
            Me.Angle.Z = Value
            BBoxupdate()
            regen()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns cfr only while Attributes is not Nothing, and Nothing otherwise. The setter stores
    ''' the value in either case.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    <Editor(GetType(CustomPropertyDescriptor), GetType(CustomProperty))>
    Public Property Attribute As CustomClass
        Get
            If Attributes IsNot Nothing Then Return cfr
            Return Nothing
        End Get
        Set(value As CustomClass)
            cfr = value
        End Set
    End Property

End Class
