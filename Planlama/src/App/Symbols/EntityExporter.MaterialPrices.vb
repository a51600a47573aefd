' Turns one material description from a drawing into priced measurement entries. ProcessMaterial
' first folds the source kind into a material category. Each category branch then searches the
' material list of the selected unit price book for the first matching item; that list is fetched
' by member name at run time through CallByName. A match goes either straight to
' PlanningState.AddMeasurementItems or through ProcessPosition, which receives the item's position
' number and name with a multiplier of 1. Pole entries also use DemirdirekTipleriCollection to
' turn a pole name, voltage and region into a position code and a weight. Exceptions raised inside
' the routine are shown in a message box and are not passed on to the caller.
Imports Tao.OpenGl
Imports ObjLib
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Math
Imports App.Symbols
Imports Planlama.Direk_travers_tipleri
Namespace App.Symbols
Partial Module EntityExporter

    ''' <summary>
    ''' Does nothing when materialText is Nothing. The parameters voltage, category, region and
    ''' positionCode are reassigned locally as the branches normalize them. positionFlag is read
    ''' only in the hardware size branch, where any nonzero value marks the entry as a position
    ''' item. A category with no matching branch below adds nothing.
    ''' </summary>
    Sub ProcessMaterial(voltage As String, category As String, materialText As String, calcType As HesaplaTipi, region As Integer, positionCode As String, positionFlag As Integer)
        If Not materialText Is Nothing Then
            Try
                ' Several source kinds collapse onto the same category, so the second Select Case
                ' handles fewer cases. Categories not listed here, such as wall, bolt or concrete,
                ' pass through unchanged.
                Select Case category
                    Case Localization.UiStrings.SourceKind01, Localization.UiStrings.SourceKind02
                        category = Localization.UiStrings.CategoryHardware
                    Case Localization.UiStrings.SourceKind03, Localization.UiStrings.SourceKind04, Localization.UiStrings.SourceKind05
                        category = Localization.UiStrings.CategoryPoleMain
                    Case Localization.UiStrings.SourceKind06
                        category = Localization.UiStrings.CategoryHardware
                    Case Localization.UiStrings.SourceKind07, Localization.UiStrings.SourceKind08, Localization.UiStrings.SourceKind09
                        category = Localization.UiStrings.CategoryHardware
                    Case Localization.UiStrings.SourceKind10, Localization.UiStrings.SourceKind11, Localization.UiStrings.SourceKind12, Localization.UiStrings.SourceKind13, Localization.UiStrings.SourceKind15
                        category = Localization.UiStrings.CategoryPoleSecondary
                    Case Localization.UiStrings.SourceKind14
                        category = Localization.UiStrings.CategoryHardware
                    Case Localization.UiStrings.SourceKind16
                        category = Localization.UiStrings.CategoryPoleSecondary
                End Select

                ' The pole marker overrides whatever category was chosen above, including
                ' hardware, so marked text is always priced in the pole branch.
                If materialText.Contains(Localization.UiStrings.PoleMarkerText) Then
                    category = Localization.UiStrings.CategoryPoleMarked
                End If
                'duvar
                Select Case category
                    Case Localization.UiStrings.CategoryWall, Localization.UiStrings.CategoryWallAlt
                        ' The list is read by member name at run time. The book object must
                        ' therefore expose a member with that name that returns malzeme items. A
                        ' missing member raises an exception that ends in the message box.
                        For Each Malzeme As malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.MaterialListMember, CallType.Get)

                            ' The match is a substring test against the catalog name after the
                            ' normalized text is removed from it. The first hit is added with
                            ' quantity 1 and ends the search.
                            If Malzeme.Malzemeadi.Replace(Localization.UiStrings.NormalizedText, Localization.UiStrings.BlankText).Contains(materialText) Then
                                PlanningState.AddMeasurementItems(Malzeme.Malzemeadi, Malzeme.IDs, 1, False, True, calcType, Malzeme.Malzemeadi2, Malzeme.poz2, voltage)

                                Exit For
                            End If
                        Next
                        'roset
                    Case Localization.UiStrings.CategoryPoleMain, Localization.UiStrings.CategoryPoleMarked, Localization.UiStrings.CategoryPoleSecondary, Localization.UiStrings.CategoryPoleOther
                        ' Any region above 3 is looked up as region 3. Types with Bolge 0 match
                        ' every region in the lookup loop below.
                        If region > 3 Then
                            region = 3
                        End If
                        ' DuvarTel is the pole name that is matched against the pole types. For
                        ' the main pole category the range separator is removed from it. Text
                        ' carrying the pole marker is kept as given.
                        Dim DuvarTel As String = materialText
                        If voltage = Localization.UiStrings.VoltageLevelCheck Then
                            DuvarTel = materialText
                        End If
                        If category = Localization.UiStrings.CategoryPoleMain Then
                            DuvarTel = materialText.Replace(Localization.UiStrings.RangeSeparator, Localization.UiStrings.BlankText)
                        End If
                        If materialText.Contains(Localization.UiStrings.PoleMarkerText) Then
                            DuvarTel = materialText
                        End If
                        ' Maps the voltage alias onto the target voltage used by the pole type
                        ' table. The changed voltage is also the one passed on to
                        ' AddMeasurementItems.
                        If voltage = Localization.UiStrings.VoltageLevelAlias Then
                            voltage = Localization.UiStrings.VoltageLevelTarget
                        End If
                        ' The composite flag is read from the incoming position code before that
                        ' code is cleared. From here on, positionCode holds only what the pole
                        ' type lookup finds.
                        Dim IsCompositis As Boolean = False
                        If positionCode.Contains(Localization.UiStrings.CompositeMarker) Then
                            IsCompositis = True
                        End If
                        positionCode = Localization.UiStrings.BlankText

                        ' The trims remove fixed text from the pole name so that it can equal a
                        ' type's ADI exactly.
                        If DuvarTel.Contains(Localization.UiStrings.PoleNameCheck1) Or DuvarTel.Contains(Localization.UiStrings.PoleNameCheck2) Then
                            DuvarTel = DuvarTel.Replace(Localization.UiStrings.PoleNameTrim1, Localization.UiStrings.BlankText)
                        End If
                        If DuvarTel.Contains(Localization.UiStrings.PoleNameCheck3) Or DuvarTel.Contains(Localization.UiStrings.PoleNameCheck4) Then
                            DuvarTel = DuvarTel.Replace(Localization.UiStrings.PoleNameTrim2, Localization.UiStrings.BlankText)
                        End If

                        ' The first type whose region, voltage and name all match wins. The name
                        ' becomes the type name with its weight appended, and positionCode takes
                        ' the type's poz. For a composite pole, a steel pole position is replaced
                        ' by the composite position, and any other position is kept. If no type
                        ' matches, positionCode stays blank and DuvarTel keeps the bare name.
                        For Each Tipler As DirekTipleri In DemirdirekTipleriCollection
                            If Tipler.Bolge = 0 Or Tipler.Bolge = region Then
                                If Tipler.Gerilim = voltage Then
                                    If Tipler.ADI = DuvarTel Then
                                        DuvarTel = Tipler.ADI & Localization.UiStrings.WeightPrefix & Tipler.Kg & Localization.UiStrings.WeightSuffix
                                        positionCode = Tipler.poz
                                        If IsCompositis Then
                                            Select Case Tipler.poz
                                                Case Localization.UiStrings.SteelPolePosition
                                                    positionCode = Localization.UiStrings.CompositePolePosition
                                                Case Else
                                                    Exit For
                                            End Select
                                        End If
                                        Exit For
                                    End If
                                End If
                            End If

                        Next
                        ' Finds the catalog item whose position number equals the code from the
                        ' lookup. That item is added under the pole display name, which includes
                        ' the weight when a type matched, with quantity 1.
                        For Each Malzeme As malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.MaterialListMember, CallType.Get)
                            If Malzeme.pozno = positionCode Then
                                PlanningState.AddMeasurementItems(DuvarTel, Malzeme.IDs, 1, False, True, calcType, Malzeme.Malzemeadi2, Malzeme.poz2, voltage)

                                Exit For
                            End If
                        Next

                        'Bulon
                    Case Localization.UiStrings.CategoryBolt
                        ' Bolts use a fixed position code. Catalog items are compared on the part
                        ' of pozno before the first '-', so a variant such as "A-2" matches the
                        ' code "A".
                        positionCode = Localization.UiStrings.BoltPositionCode
                        Dim CarparMiktar As Integer = 1

                        For Each Malzeme As malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.MaterialListMember, CallType.Get)
                            If Malzeme.pozno.Split("-"c)(0) = positionCode Then
                                ' The catalog name is lowercased and the accent text is replaced
                                ' before the substring test. A match therefore needs materialText
                                ' in that same lowercase, normalized form.
                                If Malzeme.Malzemeadi.ToLower.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText).Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText).Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText).Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText).Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText).Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText).Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText).Contains(materialText) Then
                                    ' The first matching item is passed on with its full pozno, a
                                    ' multiplier of 1 and a trailing 0, and the search stops.
                                    ProcessPosition(Malzeme.pozno, Malzeme.Malzemeadi, CarparMiktar, 1, calcType, voltage, 0)
                                    Exit For
                                End If
                            End If
                        Next
                    Case Localization.UiStrings.CategoryHardware
                        ' BokMiktar holds the length parsed from after the '/'. It stays 0 when
                        ' the range-separator form runs.
                        Dim BokMiktar As Double = 0
                        ' Two forms are handled. Text with the size separator but no range
                        ' separator is a diameter/length pair. Text with the range separator names
                        ' an item that is searched by substring. Text with neither adds nothing.
                        If materialText.Contains(Localization.UiStrings.SizeSeparator) And materialText.Contains(Localization.UiStrings.RangeSeparator) = False Then
                            ' The part after the first '/' is converted implicitly to Double, so a
                            ' non-numeric length throws and ends in the message box. The part
                            ' before it becomes the diameter text, with its decimal mark swapped.
                            BokMiktar = materialText.Split("/"c)(1)
                            materialText = materialText.Split("/"c)(0).Replace(Localization.UiStrings.DecimalMarkA, Localization.UiStrings.DecimalMarkB)
                            Dim CarparMiktar As Integer = 1
                            For Each Malzeme As malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.MaterialListMember, CallType.Get)
                                ' Unlike the bolt branch, this branch uses the incoming
                                ' positionCode unchanged, so the caller's code decides which
                                ' catalog family is searched.
                                If Malzeme.pozno.Split("-"c)(0) = positionCode Then
                                    Dim BulNetCapUlze As String = Malzeme.Malzemeadi.ToLower
                                    BulNetCapUlze = BulNetCapUlze.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText)
                                    BulNetCapUlze = BulNetCapUlze.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText)
                                    BulNetCapUlze = BulNetCapUlze.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText)
                                    BulNetCapUlze = BulNetCapUlze.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText)
                                    BulNetCapUlze = BulNetCapUlze.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText)
                                    BulNetCapUlze = BulNetCapUlze.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText)
                                    BulNetCapUlze = BulNetCapUlze.Replace(Localization.UiStrings.AccentText, Localization.UiStrings.NormalizedText)
                                    ' Catalog names are split on commas. The second piece carries
                                    ' the length description that is tested below.
                                    Dim Stringler() As String = BulNetCapUlze.Split(","c)
                                    ' The length is scaled by 100 and searched for in text form.
                                    ' For example, a length of 0.5 gives 50, so a second piece
                                    ' containing "50" matches. Contains receives the Double
                                    ' converted to a string.
                                    Dim BokMiktar8 As Double = BokMiktar * 100
                                    ' The diameter must appear followed by the diameter suffix
                                    ' before the length is checked.
                                    If BulNetCapUlze.Contains(materialText & Localization.UiStrings.DiameterSuffix) Then
                                        'pozmu diye bakiyor
                                        If Stringler.Count > 2 Then
                                            'Eğer pozmu ise tip-uzunluk kontrol ediliyor.
                                            If Stringler(1).ToLower.Contains(Localization.UiStrings.LengthMarker) AndAlso Stringler(1).Contains(BokMiktar8) Then
                                                ' With more than two comma pieces, the second piece
                                                ' must also contain the length marker. A mismatch
                                                ' moves on to the next catalog item instead of
                                                ' ending the search. positionFlag decides whether
                                                ' the entry is flagged as a position item.
                                                Dim Is_Poz As Boolean = False
                                                If positionFlag <> 0 Then
                                                    Is_Poz = True
                                                End If
                                                PlanningState.AddMeasurementItems(Malzeme.Malzemeadi.Trim, Malzeme.IDs, CarparMiktar, Is_Poz, False, calcType, Malzeme.Malzemeadi2, Malzeme.poz2, voltage)
                                                Exit For
                                            Else
                                                Continue For
                                            End If
                                        Else
                                            ' For names with fewer pieces, only the scaled length
                                            ' has to appear in the second piece. The literal 1
                                            ' passed as the fourth argument converts to True.
                                            If Stringler(1).Contains(BokMiktar8) Then
                                                PlanningState.AddMeasurementItems(Malzeme.Malzemeadi.Trim, Malzeme.IDs, CarparMiktar, 1, False, calcType, Malzeme.Malzemeadi2, Malzeme.poz2, voltage)

                                                Exit For
                                            End If
                                        End If
                                    End If

                                End If
                            Next
                        ElseIf materialText.Contains(Localization.UiStrings.RangeSeparator) Then
                            ' When the text carries the bolt marker, only the part before the
                            ' first space is kept, and the bolt-set code replaces the caller's
                            ' code.
                            If materialText.ToUpper.Contains(Localization.UiStrings.BoltMarker) Then
                                materialText = materialText.Split(" "c)(0)
                                positionCode = Localization.UiStrings.BoltSetPositionCode
                            End If
                            Dim CarparMiktar As Integer = 1
                            For Each Malzeme As malzeme In CallByName(Planlama.classplanlama.SecilenBirimFiyatKitabi, Localization.UiStrings.MaterialListMember, CallType.Get)
                                ' Both sides are compared on their part before the first '-'. The
                                ' name test ignores case and applies no accent normalization.
                                If Malzeme.pozno.Split("-"c)(0) = positionCode.Split("-"c)(0) Then
                                    If Malzeme.Malzemeadi.ToLower.Contains(materialText.ToLower) Then
                                        ProcessPosition(Malzeme.pozno, Malzeme.Malzemeadi, CarparMiktar, 1, calcType, voltage, 0)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        'Beton
                    Case Localization.UiStrings.CategoryConcrete
                        ' The decimal mark is swapped in the opposite direction from the hardware
                        ' branch. The size separator is turned into the range separator, so both
                        ' written forms are split the same way below.
                        materialText = materialText.Replace(Localization.UiStrings.DecimalMarkB, Localization.UiStrings.DecimalMarkA)
                        materialText = materialText.Replace(Localization.UiStrings.SizeSeparator, Localization.UiStrings.RangeSeparator)
                        Dim BetonTip As String
                        ' After the split, the first part is the size that the Select Case below
                        ' compares.
                        If materialText.Contains(Localization.UiStrings.RangeSeparator) Then
                            BetonTip = materialText.Split("-"c)(1)
                            materialText = materialText.Split("-"c)(0)
                        End If
                        Dim BetonCins As String = materialText
                        Dim BetonAdi As String = Localization.UiStrings.BlankText
                        positionCode = Localization.UiStrings.BlankText
                        ' BetonCins is a string compared with numeric cases, so it is converted to
                        ' a number first. Text that converts to 9.5 selects the second case, and
                        ' 10 selects the third. A value between the listed sizes, such as 8.25,
                        ' matches no case and leaves positionCode blank. Text that cannot be
                        ' converted throws, and the exception ends in the message box.
                        Select Case BetonCins
                            Case 8, 8.5
                                positionCode = Localization.UiStrings.ConcretePosition1
                                BetonAdi = Localization.UiStrings.ConcreteName1
                            Case 9, 9.5
                                positionCode = Localization.UiStrings.ConcretePosition2
                                BetonAdi = Localization.UiStrings.ConcreteName2
                            Case 10, 10.5
                                positionCode = Localization.UiStrings.ConcretePosition3
                                BetonAdi = Localization.UiStrings.ConcreteName3
                            Case 11, 11.5
                                positionCode = Localization.UiStrings.ConcretePosition4
                                BetonAdi = Localization.UiStrings.ConcreteName4
                            Case 12, 12.5
                                positionCode = Localization.UiStrings.ConcretePosition5
                                BetonAdi = Localization.UiStrings.ConcreteName5
                        End Select
                        ' An entry is added only for a recognized size. Here the position code
                        ' itself is passed where the other branches pass the catalog item's IDs,
                        ' and the secondary name and position are blank.
                        If positionCode <> Localization.UiStrings.BlankText Then
                            PlanningState.AddMeasurementItems(BetonAdi, positionCode, 1, False, False, calcType, Localization.UiStrings.BlankText, Localization.UiStrings.BlankText, voltage)
                        End If

                End Select
            Catch ex As Exception
                ' Any exception, such as a failed conversion or a failed late-bound call, is shown
                ' to the user. The routine then returns without rethrowing, so items already added
                ' stay added.
                MsgBox(ex.Message)
            End Try

        End If
    End Sub


End Module
End Namespace
