' Holds application-wide state as public module fields (counters, selection, display texts and
' running totals) that any code can read or change. ParseItemType and ItemTypeToName convert
' between UiStrings unit names and olcutip values. AddMeasurementItems turns one item description
' into one or two MetrajPozTip entries and appends them to MeasurementItems. Because the fields
' are shared, nothing here clears them between uses, and MeasurementItems must be assigned before
' items are added.
Imports ObjLib
Imports Planlama
Imports Localization
Namespace App.Symbols
Module PlanningState
    Public BaseQuantity As Double
    Public ScaleFactor As Double

    ''' <summary>
    ''' Declared without New, so a list must be assigned here before AddMeasurementItems runs, or
    ''' its Add calls fail with a null reference.
    ''' </summary>
    Public MeasurementItems As List(Of MetrajPozTip)

    Public ItemCollection As New Collection
    Public ItemCodes As New List(Of String)
    Public ItemsByCode As New Dictionary(Of String, List(Of MetrajPozTip))
    Public RowCount As Integer
    Public SelectedCode As String

    Public CalculationMode As HesaplaTipi

    Public TotalCount As Integer = 0
    Public TotalIndex As Integer = 0

    Public ItemIndex, PrimaryCount, SecondaryCount, ColumnCount, ColumnIndex, DepthLimit, DepthIndex, EntryCount As Integer

    Public GroupIndex As Integer

    Public SelectedNode As TreeNode
    Public DefaultText As String = UiStrings.EmptyText()

    Public IsLoading As Boolean

    Public LabelText As String = UiStrings.EmptyText()
    Public IsDirty As Boolean

    Public TitleText As String = UiStrings.EmptyText()
    Public NoteText As String = UiStrings.EmptyText()
    Public HeaderText As String = UiStrings.EmptyText()
    Public FooterText As String = UiStrings.EmptyText()
    Public PrefixText As String = UiStrings.EmptyText()
    Public SuffixText As String = UiStrings.EmptyText()
    Public DefaultMode As HesaplaTipi
    Public NoSelection = -1

    Public ShowDetails As Boolean

    ''' <summary>
    ''' Normalises the name by lowercasing it and removing every separator, then matches it against
    ''' the UiStrings unit names. Some enum values accept two names: UnitName01 and 04 give Metre,
    ''' 12 and 17 give km, and 14 and 15 give Top. An unrecognised name returns 0, the enum's zero
    ''' value, instead of raising an error.
    ''' </summary>
    Public Function ParseItemType(ByVal olculeme As String) As olcutip
        olculeme = LCase(olculeme).Replace(UiStrings.Separator(), UiStrings.EmptyText())
        Select Case olculeme
            Case UiStrings.UnitName01() : Return olcutip.Metre
            Case UiStrings.UnitName02() : Return olcutip.m2
            Case UiStrings.UnitName03() : Return olcutip.m3
            Case UiStrings.UnitName04() : Return olcutip.Metre
            Case UiStrings.UnitName05() : Return olcutip.Adet
            Case UiStrings.UnitName06() : Return olcutip.Takim
            Case UiStrings.UnitName07() : Return olcutip.ton
            Case UiStrings.UnitName08() : Return olcutip.Kup
            Case UiStrings.UnitName09() : Return olcutip.YuzlerlePozlar
            Case UiStrings.UnitName10() : Return olcutip.Zaman
            Case UiStrings.UnitName11() : Return olcutip.tonkm
            Case UiStrings.UnitName12() : Return olcutip.km
            Case UiStrings.UnitName13() : Return olcutip.Bese
            Case UiStrings.UnitName14(), UiStrings.UnitName15() : Return olcutip.Top
            Case UiStrings.UnitName16() : Return olcutip.Litre
            Case UiStrings.UnitName17() : Return olcutip.km
            Case UiStrings.UnitName18() : Return olcutip.Kutu
            Case UiStrings.UnitName19() : Return olcutip.Paket
            Case UiStrings.UnitName20() : Return olcutip.Rulo
            Case Else : Return 0
        End Select
    End Function
    ''' <summary>
    ''' Reverse lookup, but not an exact inverse: a unit with two names returns only the first, so
    ''' parsing UnitName04 and converting back yields UnitName01. Any value without a case,
    ''' including the 0 from a failed parse, falls back to UnitName01.
    ''' </summary>
    Public Function ItemTypeToName(ByVal olculeme As olcutip) As String
        Select Case olculeme
            Case olcutip.Metre : Return UiStrings.UnitName01()
            Case olcutip.m2 : Return UiStrings.UnitName02()
            Case olcutip.m3 : Return UiStrings.UnitName03()
            Case olcutip.Adet : Return UiStrings.UnitName05()
            Case olcutip.Takim : Return UiStrings.UnitName06()
            Case olcutip.ton : Return UiStrings.UnitName07()
            Case olcutip.Kup : Return UiStrings.UnitName08()
            Case olcutip.YuzlerlePozlar : Return UiStrings.UnitName09()
            Case olcutip.Zaman : Return UiStrings.UnitName10()
            Case olcutip.tonkm : Return UiStrings.UnitName11()
            Case olcutip.km : Return UiStrings.UnitName12()
            Case olcutip.Bese : Return UiStrings.UnitName13()
            Case olcutip.Top : Return UiStrings.UnitName14()
            Case olcutip.Litre : Return UiStrings.UnitName16()
            Case olcutip.Kutu : Return UiStrings.UnitName18()
            Case olcutip.Paket : Return UiStrings.UnitName19()
            Case olcutip.Rulo : Return UiStrings.UnitName20()
            Case Else : Return UiStrings.UnitName01()
        End Select
    End Function
#Region "Metraj Poz"
    ''' <summary>
    ''' These running totals start at zero, and no code in this module updates or clears them.
    ''' </summary>
    Public WidthTotal As Double = 0
    Public HeightTotal As Double = 0
    Public DepthTotal As Double = 0
    Public AreaTotal As Double = 0
    Public VolumeTotal As Double = 0
    Public WeightTotal As Double = 0
    Public LengthTotal As Double = 0
    Public UnitTotal As Double = 0
    Public CostTotal As Double = 0
    Public MarginTotal As Double = 0

    Public GrandTotal As Double = 0
    Public SubTotal As Double = 0
    Public TaxTotal As Double = 0
    Public NetTotal As Double = 0

#End Region
    ''' <summary>
    ''' r becomes 1 when m is set or when the material type q equals the special type, and it is
    ''' passed to every entry created. Only the katsayılıAyrı mode can add two entries for one call.
    ''' Any other mode adds a single entry with the mode as given.
    ''' </summary>
    Public Sub AddMeasurementItems(ByVal i As String, ByVal j As String, ByVal k As Double, ByVal l As Boolean, ByVal m As Boolean, ByVal n As HesaplaTipi, ByVal o As String, ByVal p As String, ByVal q As String)
        Dim r As Integer = 0
        If m Or q = UiStrings.SpecialMaterialType() Then r = 1
        Select Case n
            Case HesaplaTipi.katsayılıAyrı
                ' In this mode, if j lacks the code marker, the call adds nothing at all.
                If (j.Contains(UiStrings.CodeMarker())) Then
                    ' j must have at least three dot-separated parts, and the third must be
                    ' numeric. That part is rounded down to its hundred: for example, "1234" gives
                    ' 12.34, which floors to 12, and 12 times 100 gives 1200.
                    Dim s As Integer = Math.Round(Math.Floor(j.Split(".")(2) / 100), 0) * 100
                    ' The group key joins the first two parts and the rounded number with the
                    ' separator. Every code in the same hundred block therefore shares one key.
                    Dim t As String = j.Split(".")(0) & UiStrings.Separator() & j.Split(".")(1) & UiStrings.Separator() & s
                    If t = UiStrings.GroupCode1() OrElse t = UiStrings.GroupCode2() OrElse t = UiStrings.GroupCode3() OrElse t = UiStrings.GroupCode4() OrElse t = UiStrings.GroupCode5() Then
                        ' A matching group with l set yields a single katsayılıAyrı entry that
                        ' also records l in CiftDirek.
                        If l = True Then
                            Dim u As New MetrajPozTip(i, j, k, 0, l, r, n)
                            u.MalzemeAdi2 = o : u.MalzemePozu2 = p : u.MalzemeGenelTipi = q
                            u.CiftDirek = l
                            MeasurementItems.Add(u)
                        Else
                            ' Otherwise two entries are added in order, MalzemeDahil first and
                            ' katsayılıAyrı second, built from the same inputs. CiftDirek is not
                            ' assigned on either entry here.
                            Dim v As New MetrajPozTip(i, j, k, 0, l, r, HesaplaTipi.MalzemeDahil)
                            v.MalzemeAdi2 = o : v.MalzemePozu2 = p : v.MalzemeGenelTipi = q
                            MeasurementItems.Add(v)
                            v = New MetrajPozTip(i, j, k, 0, l, r, HesaplaTipi.katsayılıAyrı)
                            v.MalzemeAdi2 = o : v.MalzemePozu2 = p : v.MalzemeGenelTipi = q
                            MeasurementItems.Add(v)
                        End If
                    Else
                        ' A code outside the five groups gets the same MalzemeDahil and
                        ' katsayılıAyrı pair, whatever the value of l.
                        Dim x As New MetrajPozTip(i, j, k, 0, l, r, HesaplaTipi.MalzemeDahil)
                        x.MalzemeAdi2 = o : x.MalzemePozu2 = p : x.MalzemeGenelTipi = q
                        MeasurementItems.Add(x)
                        x = New MetrajPozTip(i, j, k, 0, l, r, HesaplaTipi.katsayılıAyrı)
                        x.MalzemeAdi2 = o : x.MalzemePozu2 = p : x.MalzemeGenelTipi = q
                        MeasurementItems.Add(x)
                    End If
                End If
            Case Else
                Dim w As New MetrajPozTip(i, j, k, 0, l, r, n)
                w.MalzemeAdi2 = o : w.MalzemePozu2 = p : w.MalzemeGenelTipi = q
                MeasurementItems.Add(w)
        End Select
    End Sub
End Module
End Namespace
