' Fills the shared property grid with rows built from a polyline's attribute dictionary, and
' supplies a numeric drop-down converter for choosing a vertex. PropGridisle walks the attributes,
' adds a row for each recognised name and attaches choice lists. For the MetodlarStr row it calls
' SetConductorMaterialNames, which picks one of four fixed name lists from the CableType and
' DirekMalzeme values. Linked-line data stored under FromId adds a further group of rows, and
' length, label-flag and ID rows are appended after the loop. The grid form must exist and be
' visible before anything happens, and the method ends by handing this object to that form as its
' selected object, while UITypeEditor_PolyLineVertex reads the shared PolylinePointsCount each
' time its list is requested.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DotSpatial.Projections


Partial Public Class PolyLineObj
    Inherits Entity

#Region "POLYLINE CUSTOM ATTRIBUTES"
    ''' <summary>
    ''' Rebuilds the grid from scratch on each call, so it can be called again after any attribute
    ''' changes; rows appear in dictionary order, except the fixed rows added after the loop.
    ''' Nothing happens when the line has no attribute dictionary or the grid form is absent or
    ''' hidden, and in that case any earlier rows stay in place.
    ''' </summary>
    Public Sub PropGridisle()
        If Me.Attributes Is Nothing Then Exit Sub
        If PropertyForm Is Nothing OrElse PropertyForm.Visible = False Then Exit Sub
        ' These three arrays are the fixed choice lists for the GeometriTipi, CableType and
        ' DirekMalzeme rows; the MetodlarStr list is built later because it depends on two other
        ' attributes.
        Dim CableTypes(1) As String : CableTypes(0) = LanguageStrings.CableTypeAcik : CableTypes(1) = LanguageStrings.CableTypeKapali
        Dim MaterialAcik() As String = {LanguageStrings.Bakir, LanguageStrings.Alumunyum}
        Dim DirekTipi() As String = {LanguageStrings.TekHazc, LanguageStrings.TekHazA, LanguageStrings.CiftHazcP, LanguageStrings.CiftHazA, LanguageStrings.ELPCU}
        Dim mevcattr() As String = {"", ""}
        With PropertyForm.formPropGrid
            ' Clearing first removes the rows left by whatever object was shown before.
            .Item.Clear()
            ' Both start as Bos and are filled in from the CableType and DirekMalzeme attributes,
            ' either when they are reached or when MetodlarStr needs them, so the conductor list
            ' does not depend on dictionary order.
            Dim malzeme As String = LanguageStrings.Bos
            Dim direkmalzeme As String = LanguageStrings.Bos
            For Each atr As AttributeStructureShort In Me.Attributes.Values
                If atr.TypeValue Is Nothing Then 'Nothing olursa bile string yap şuna
                    atr.TypeValue = GetType(String)
                End If

                ' Only names matched here get a row, and any other attribute is skipped silently.
                ' Each Choices assignment targets the row just added, found as the last item in
                ' the grid.
                Select Case atr.Name
                    Case LanguageStrings.GeometriTipi
                        .Item.Add(LanguageStrings.GeometriTipiStr, atr.DefaultValue, True, LanguageStrings.SpecialConditions, LanguageStrings.Bos, True)
                        .Item(.Item.Count - 1).Choices = New PropertyGridEx.CustomChoices(DirekTipi, False)
                    Case LanguageStrings.CableType
                        .Item.Add(LanguageStrings.CableTypeStr, atr.DefaultValue, True, LanguageStrings.Details, LanguageStrings.Bos, True)
                        .Item(.Item.Count - 1).Choices = New PropertyGridEx.CustomChoices(CableTypes, True)
                        malzeme = CStr(atr.DefaultValue)
                    Case LanguageStrings.DirekMalzeme
                        .Item.Add(LanguageStrings.DirekMalzemeStr, atr.DefaultValue, True, LanguageStrings.Details, LanguageStrings.Bos, True)
                        .Item(.Item.Count - 1).Choices = New PropertyGridEx.CustomChoices(MaterialAcik, True)
                        direkmalzeme = CStr(atr.DefaultValue)
                    Case LanguageStrings.MetodlarStr
                        .Item.Add(LanguageStrings.Details, atr.DefaultValue, True, LanguageStrings.Details, LanguageStrings.Bos, True)
                        ' The choices come from the cable type and support material attributes of
                        ' this line, wherever they sit in the dictionary.
                        If Me.Attributes.ContainsKey(LanguageStrings.CableType) Then malzeme = CStr(Me.Attributes.Item(LanguageStrings.CableType).DefaultValue)
                        If Me.Attributes.ContainsKey(LanguageStrings.DirekMalzeme) Then direkmalzeme = CStr(Me.Attributes.Item(LanguageStrings.DirekMalzeme).DefaultValue)
                        ' Example: CableType equal to CableTypeAcik and DirekMalzeme equal to
                        ' Bakir give a six-entry list, while a CableType that is not CableTypeAcik
                        ' together with a DirekMalzeme that is not Bakir gives the 25-entry list.
                        Dim List As List(Of String) = Me.SetConductorMaterialNames(malzeme, direkmalzeme)
                        .Item(.Item.Count - 1).Choices = New PropertyGridEx.CustomChoices(List.ToArray, False)
                    Case LanguageStrings.UKm
                        .Item.Add(atr.Name, atr.DefaultValue, True, LanguageStrings.SpecialConditions, LanguageStrings.Bos, True)
                    Case LanguageStrings.Iletken
                        .Item.Add(LanguageStrings.IletkenStr, atr.DefaultValue, True, LanguageStrings.SpecialConditions, LanguageStrings.Bos, True)
                    Case LanguageStrings.HatId
                        .Item.Add(LanguageStrings.HatId, atr.DefaultValue, True, LanguageStrings.LineInfo, LanguageStrings.Bos, True)
                    Case LanguageStrings.Class_OrtenokLine_SecondLine
                        .Item.Add(LanguageStrings.Class_OrtenokLine_SecondLine, atr.DefaultValue, True, LanguageStrings.LineInfo, LanguageStrings.Bos, True)
                End Select
            Next
            ' Linked-line details are kept as one EdsHatBagliBilgi object in the FromId
            ' attribute's default value rather than as separate attributes, so they are unpacked
            ' into up to four rows here.
            If Me.Attributes.ContainsKey(LanguageStrings.FromId) Then
                Dim trBilgi As New EdsHatBagliBilgi
                Dim trBilgival As Object = Me.Attributes.Item(LanguageStrings.FromId).DefaultValue
                ' A missing value becomes a fresh instance so that its default fields still fill
                ' the rows; a value of any other type makes CType throw.
                If trBilgival Is Nothing Then
                    trBilgi = New EdsHatBagliBilgi
                Else
                    trBilgi = CType(trBilgival, EdsHatBagliBilgi)
                End If

                .Item.Add(LanguageStrings.BagliTrID, trBilgi.BagliTrID, True, LanguageStrings.Cables, LanguageStrings.Bos, True)
                .Item.Add(LanguageStrings.EnerjiAldigiHatID, trBilgi.EnerjiAldigiHatID, True, LanguageStrings.Cables, LanguageStrings.Bos, True)
                ' The list row is left out, rather than shown empty, when there are no linked line
                ' IDs.
                If trBilgi.BagliHatIDler IsNot Nothing Then
                    .Item.Add(LanguageStrings.BagliOlduguHatlar, trBilgi.BagliHatIDler, True, LanguageStrings.Cables, LanguageStrings.Bos, True)
                End If
                .Item.Add(LanguageStrings.Class_EnergyMapStr, trBilgi.Enerjili, True, LanguageStrings.Cables, LanguageStrings.Bos, True)

            End If
            ' These three rows are added for every line that has an attribute dictionary, whatever
            ' attributes it holds, and always after all the attribute rows.
            .Item.Add(LanguageStrings.LineLenght, Me.Lenght, True, LanguageStrings.Details, LanguageStrings.Bos, True)
            .Item.Add(LanguageStrings.ShowLabelStr, Me.ShowLabel, False, LanguageStrings.Details, LanguageStrings.Bos, True)
            .Item.Add(LanguageStrings.HatId, Me.ID, True, LanguageStrings.SpecialConditions, LanguageStrings.Bos, True)
            .Refresh()
        End With
        ' Both settings are made on each call that gets past the early exits, after Refresh, so
        ' the form always ends holding this line as its selected object.
        PropertyForm.formPropGrid.ShowCustomProperties = True
        PropertyForm.CustomObject_selected = Me
    End Sub

#End Region
    ''' <summary>
    ''' Chooses a list by two exact string tests: ConductorMat against CableTypeAcik, then DirekMat
    ''' against Bakir. Any other value takes the Else branch, so the result is never empty. It holds
    ''' 6 names for CableTypeAcik with Bakir, 19 for CableTypeAcik otherwise, 12 for other types
    ''' with Bakir and 25 for the rest. A new list is built on each call, so callers may keep or
    ''' change it.
    ''' </summary>
    Private Function SetConductorMaterialNames(ByVal ConductorMat As String, ByVal DirekMat As String) As List(Of String)
        Dim MaterialNames As New List(Of String)

        If ConductorMat = LanguageStrings.CableTypeAcik Then
            If DirekMat = LanguageStrings.Bakir Then
                MaterialNames.Add(LanguageStrings.BK7_19)
                MaterialNames.Add(LanguageStrings.BK10_19)
                MaterialNames.Add(LanguageStrings.BK16_3)
                MaterialNames.Add(LanguageStrings.BK25_4)
                MaterialNames.Add(LanguageStrings.BK35_7)
                MaterialNames.Add(LanguageStrings.BK70_19)
            Else
                MaterialNames.Add(LanguageStrings.AG7_6)
                MaterialNames.Add(LanguageStrings.AG16_7)
                MaterialNames.Add(LanguageStrings.AG21_75)
                MaterialNames.Add(LanguageStrings.AG30_7)
                MaterialNames.Add(LanguageStrings.AG50_7)
                MaterialNames.Add(LanguageStrings.AG70_19)
                MaterialNames.Add(LanguageStrings.AG95_19)
                MaterialNames.Add(LanguageStrings.AG120_19)
                MaterialNames.Add(LanguageStrings.AG150_19)
                MaterialNames.Add(LanguageStrings.AG185_19)
                MaterialNames.Add(LanguageStrings.AG210_19)
                MaterialNames.Add(LanguageStrings.AG240_37)
                MaterialNames.Add(LanguageStrings.AG305_37)
                MaterialNames.Add(LanguageStrings.AG365_37)
                MaterialNames.Add(LanguageStrings.AG385_37)
                MaterialNames.Add(LanguageStrings.AG490_61)
                MaterialNames.Add(LanguageStrings.Aster95)
                MaterialNames.Add(LanguageStrings.Aster120)
                MaterialNames.Add(LanguageStrings.Aster150)
            End If
        Else
            If DirekMat = LanguageStrings.Bakir Then
                MaterialNames.Add(LanguageStrings.BK7_7)
                MaterialNames.Add(LanguageStrings.BK19)
                MaterialNames.Add(LanguageStrings.BK25_7)
                MaterialNames.Add(LanguageStrings.BK30)
                MaterialNames.Add(LanguageStrings.BK35)
                MaterialNames.Add(LanguageStrings.BK50)
                MaterialNames.Add(LanguageStrings.BK75)
                MaterialNames.Add(LanguageStrings.BK95)
                MaterialNames.Add(LanguageStrings.BK125)
                MaterialNames.Add(LanguageStrings.BK150)
                MaterialNames.Add(LanguageStrings.BK185)
                MaterialNames.Add(LanguageStrings.BK240)
            Else

                MaterialNames.Add(LanguageStrings.CekmeKALIN)
                MaterialNames.Add(LanguageStrings.CekmeEDGE)
                MaterialNames.Add(LanguageStrings.CekmeRN)
                MaterialNames.Add(LanguageStrings.CekmeUPAS)
                MaterialNames.Add(LanguageStrings.CekmeREFLEX)
                MaterialNames.Add(LanguageStrings.CekmeHORNBEAM)
                MaterialNames.Add(LanguageStrings.CekmeWILLOW)
                MaterialNames.Add(LanguageStrings.CekmePOPLAR)
                MaterialNames.Add(LanguageStrings.CekmeALDER)
                MaterialNames.Add(LanguageStrings.CekmeOAK)
                MaterialNames.Add(LanguageStrings.CekmeIROKO)
                MaterialNames.Add(LanguageStrings.CekmeTEAK)
                MaterialNames.Add(LanguageStrings.CekmeSETR)
                MaterialNames.Add(LanguageStrings.CekmeELM)
                MaterialNames.Add(LanguageStrings.CekmePALM)
                MaterialNames.Add(LanguageStrings.CelikProfil30)
                MaterialNames.Add(LanguageStrings.CelikProfil25)
                MaterialNames.Add(LanguageStrings.CelikProfil20)
                MaterialNames.Add(LanguageStrings.CelikProfil14)
                MaterialNames.Add(LanguageStrings.CelikProfilDiger1)
                MaterialNames.Add(LanguageStrings.CelikProfilDiger2)
                MaterialNames.Add(LanguageStrings.CelikProfilDiger3)
                MaterialNames.Add(LanguageStrings.CelikProfilDiger4)
                MaterialNames.Add(LanguageStrings.CelikProfilDiger5)
                MaterialNames.Add(LanguageStrings.CelikProfilDiger6)
            End If
        End If
        Return MaterialNames
    End Function

    Public Structure etiketkoord
        Public etiket As String
        Public aci As Double
        Public p0 As Vector
        Public p1 As Vector
        Public p2 As Vector
    End Structure

End Class

#Region "PolyLine Points Count Control"
''' <summary>
''' Makes an Int16 property show a drop-down of vertex numbers from 1 through PolylinePointsCount
''' while still accepting typed input.
''' </summary>
Public Class UITypeEditor_PolyLineVertex
    Inherits System.ComponentModel.Int16Converter

    ''' <summary>
    ''' Returning True tells the property grid to ask GetStandardValues for a list and show it as a
    ''' drop-down.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    'Combobox a elelmanların gösterileceği kısım.      
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        ' The array is built fresh from the shared PolylinePointsCount on every request, so the
        ' list follows the current vertex count. A count of 4 gives the values 1, 2, 3, 4, and a
        ' count of 0 gives an empty array and so an empty list.
        Dim Values(PolylinePointsCount - 1) As Integer
        For k As Integer = 0 To PolylinePointsCount - 1
            Values(k) = k + 1
        Next
        Return New System.ComponentModel.TypeConverter.StandardValuesCollection(Values)
    End Function

    'Sadece listeden mi yoksa yazı girilebilir olmalı mı? Burada False vererek yazı girilmesine izin veriyoruz.
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return False
    End Function

End Class

#End Region
