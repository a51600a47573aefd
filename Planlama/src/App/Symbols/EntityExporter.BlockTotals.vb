' Works out load and quantity totals for a given block insert from pipe and semicolon delimited
' records stored in attributes, and opens a wizard loaded from an assembly at run time.
' CalculateBlockTotals makes three passes into one shared accumulator: first the block's own
' records, then planlama_text_etiket inserts on the block's layer that carry the same number, then
' planlama_load polylines with an end inside the block's bounds. It then formats the accumulator
' into its two ByRef arrays. The document, its layers and the wizard are all reached late-bound
' through CallByName, using member names from Localization.UiStrings, so a wrong name fails only
' at run time.
Imports ObjLib

Namespace App.Symbols
    Partial Module EntityExporter

        ''' <summary>
        ''' Groups a block's number, description, vertex list, sequence and total into one value.
        ''' </summary>
        Public Structure BlockRecord
            Public Number As Integer
            Public Description As String
            Public Vertices() As ObjLib.Vector
            Public Sequence As Integer
            Public Total As Integer
        End Structure

        ''' <summary>
        ''' Results come back only through l and m: l(0) and l(1) hold the X and Y load figures,
        ''' m(0) the type name, m(1) the summed record value and m(2) the summed multipliers.
        ''' </summary>
        Public Sub CalculateBlockTotals(k As ObjLib.BlockInsert, ByRef l() As String, ByRef m() As String)
            ' Both arrays are replaced with new three-slot arrays, so whatever the caller passed
            ' in is discarded.
            ReDim l(2)
            ReDim m(2)

            ' n keeps the default type name unless some record sets it, o sums the multipliers,
            ' and p is the accumulator: Z gathers value times multiplier in both record passes,
            ' while X and Y are written only by the polyline pass.
            Dim n As String = Localization.UiStrings.DefaultTypeName()
            Dim o As Integer = 0
            Dim p As ObjLib.Vector
            p = New ObjLib.Vector
            If k IsNot Nothing Then
                If k.Attributes.ContainsKey(Localization.UiStrings.MaterialAttribute()) Then
                    Dim nAttVal As String = CStr(k.Attributes(Localization.UiStrings.MaterialAttribute()).DefaultValue)
                    ' Only k's own material attribute is read in this pass, and only when it
                    ' contains the record marker.
                    If nAttVal.Contains(Localization.UiStrings.RecordMarker()) = True Then
                        Dim nAttValBol() As String = nAttVal.Split(CChar("|"))
                        For nn As Integer = 0 To nAttValBol.Length - 1
                            Dim npRec() As String = nAttValBol(nn).Split(CChar(";"))
                            ' Only records whose field 0 holds the primary marker count here; such
                            ' a record needs at least four fields, and this pass has no Try, so a
                            ' short or non-numeric record throws to the caller.
                            If npRec(0).Contains(Localization.UiStrings.PrimaryMarker()) = True Then
                                Dim nPat As Integer = CInt(npRec(3))
                                ' A multiplier of zero or below counts as 1, so a record with
                                ' field 3 "0" still adds its value once and adds 1 to o.
                                If nPat < 1 Then nPat = 1
                                Dim npVal As Double
                                Dim npAtrb() As String = npRec(2).Split(CChar(" "))
                                ' The value is the first space-separated token of field 2: for "4
                                ' m" with multiplier 3, Z grows by 12 and o by 3.
                                npVal = CDbl(npAtrb(0))
                                p.Z += npVal * nPat
                                ' n first takes the raw field 0 text and is replaced by a type
                                ' name if a marker matches; each later matching record overwrites
                                ' it, so the last one wins.
                                n = npRec(0)
                                If npRec(0).Contains(Localization.UiStrings.FirstTypeMarker()) = True Then
                                    n = Localization.UiStrings.FirstTypeName()
                                ElseIf npRec(0).Contains(Localization.UiStrings.SecondTypeMarker()) = True Then
                                    n = Localization.UiStrings.SecondTypeName()
                                ElseIf npRec(0).Contains(Localization.UiStrings.ThirdTypeMarker()) = True Then
                                    n = Localization.UiStrings.ThirdTypeName()
                                End If
                                o += nPat
                            End If
                        Next
                    End If
                End If
            End If
            If k IsNot Nothing Then
                If k.Attributes.ContainsKey(Localization.UiStrings.NumberAttribute()) Then
                    ' This number links k to the text inserts whose records are added next.
                    Dim nPNO As Integer = CInt(k.Attributes(Localization.UiStrings.NumberAttribute()).DefaultValue)
                    ' Layers come from DocumentMember, then LayerTableMember, then
                    ' LayerValuesMember on the active document.
                    For Each nLay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get), Localization.UiStrings.LayerValuesMember(), CallType.Get)
                        If nLay.IsVisible = True And nLay.isFrozen = False Then
                            ' Only entities on k's own layer are visited, and only if that layer
                            ' is visible and not frozen.
                            If nLay.Name = k._Layer.Name Then
                                For Each nHandl As IntPtr In nLay.CollectionEntities
                                    ' Each layer entry is a GCHandle pointer; FromIntPtr recovers
                                    ' the entity object, and the handle is left allocated.
                                    Dim nHndIc As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(nHandl)
                                    Dim nEnt1 As ObjLib.Entity = CType(nHndIc.Target, ObjLib.Entity)
                                    If nEnt1 IsNot Nothing Then
                                        Select Case nEnt1.Type
                                            Case EntityType.Insert
                                                Select Case nEnt1.TypeAlt
                                                    Case EntityType.planlama_text_etiket
                                                        Dim nBlk As ObjLib.BlockInsert = CType(nEnt1, ObjLib.BlockInsert)
                                                        If nBlk.Attributes.ContainsKey(Localization.UiStrings.NumberAttribute()) = True Then
                                                            Dim nPNOBlk As Integer = CInt(nBlk.Attributes(Localization.UiStrings.NumberAttribute()).DefaultValue)
                                                            ' An insert counts only when its number attribute
                                                            ' equals k's.
                                                            If nPNO = nPNOBlk Then
                                                                If nBlk.Attributes.ContainsKey(Localization.UiStrings.MaterialAttribute()) Then
                                                                    Dim nAttvlSt As String = CStr(nBlk.Attributes(Localization.UiStrings.MaterialAttribute()).DefaultValue)
                                                                    If nAttvlSt.Contains(Localization.UiStrings.RecordMarker()) Then
                                                                        Dim nAttValBol() As String = nAttvlSt.Split(CChar("|"))
                                                                        For nn As Integer = 0 To nAttValBol.Length - 1
                                                                            Dim npRec() As String = nAttValBol(nn).Split(CChar(";"))
                                                                            ' Unlike the first pass, the marker test is on the
                                                                            ' whole record text and accepts the primary or the
                                                                            ' secondary marker.
                                                                            If nAttValBol(nn).Contains(Localization.UiStrings.PrimaryMarker()) Or nAttValBol(nn).Contains(Localization.UiStrings.SecondaryMarker()) Then
                                                                                If npRec(1).Contains(Localization.UiStrings.ExcludedMarker()) = False Then
                                                                                    ' CInt on field 3 sits outside the Try below, so a
                                                                                    ' non-numeric multiplier still throws to the caller.
                                                                                    Dim nPat As Integer = CInt(npRec(3))
                                                                                    If nPat < 1 Then nPat = 1
                                                                                    ' Any failure while parsing skips just this record;
                                                                                    ' o is only incremented after Z, so a failed record
                                                                                    ' changes neither.
                                                                                    Try
                                                                                        ' After the separator swap the value is read from
                                                                                        ' between the first "(" and the following ")".
                                                                                        npRec(2) = npRec(2).Replace(Localization.UiStrings.OldSeparator(), Localization.UiStrings.NewSeparator())

                                                                                        Dim npVal As Double
                                                                                        Dim npAtrb() As String = npRec(2).Split(CChar("("))
                                                                                        Dim npAtrb1() As String = npAtrb(1).Split(CChar(")"))
                                                                                        Dim npAtrb2() As String = npAtrb1(0).Split(CChar(" "))
                                                                                        ' For field 2 "text (4 unit)" the splits give "4
                                                                                        ' unit)", then "4 unit", then "4"; with multiplier
                                                                                        ' 2, Z grows by 8 and o by 2.
                                                                                        npVal = CDbl(npAtrb2(0))
                                                                                        p.Z += npVal * nPat
                                                                                        ' In this pass the type name is chosen from field 2,
                                                                                        ' not field 0, and only a matching marker changes n.
                                                                                        If npRec(2).Contains(Localization.UiStrings.FirstTypeMarker()) = True Then
                                                                                            n = Localization.UiStrings.FirstTypeName()
                                                                                        ElseIf npRec(2).Contains(Localization.UiStrings.SecondTypeMarker()) = True Then
                                                                                            n = Localization.UiStrings.SecondTypeName()
                                                                                        ElseIf npRec(2).Contains(Localization.UiStrings.ThirdTypeMarker()) = True Then
                                                                                            n = Localization.UiStrings.ThirdTypeName()
                                                                                        End If
                                                                                        o += nPat
                                                                                    Catch ex As Exception

                                                                                    End Try
                                                                                Else
                                                                                    Dim nPat As Integer = CInt(npRec(3))
                                                                                    If nPat < 1 Then nPat = 1
                                                                                    Try
                                                                                        ' A record whose field 1 holds the excluded marker
                                                                                        ' is used only if field 2 already contains the new
                                                                                        ' separator.
                                                                                        If npRec(2).Contains(Localization.UiStrings.NewSeparator()) Then
                                                                                            npRec(2) = npRec(2).Replace(Localization.UiStrings.OldSeparator(), Localization.UiStrings.NewSeparator())
                                                                                            Dim npVal As Double
                                                                                            Dim npAtrb() As String = npRec(2).Split(CChar("("))
                                                                                            ' Here the value is the text after "(" up to the
                                                                                            ' first space, with no ")" split.
                                                                                            Dim npAtrb1() As String = npAtrb(1).Split(CChar(" "))
                                                                                            npVal = CDbl(npAtrb1(0))
                                                                                            p.Z += npVal * nPat
                                                                                            If npRec(2).Contains(Localization.UiStrings.FirstTypeMarker()) = True Then
                                                                                                n = Localization.UiStrings.FirstTypeName()
                                                                                            ElseIf npRec(2).Contains(Localization.UiStrings.SecondTypeMarker()) = True Then
                                                                                                n = Localization.UiStrings.SecondTypeName()
                                                                                            ElseIf npRec(2).Contains(Localization.UiStrings.ThirdTypeMarker()) = True Then
                                                                                                n = Localization.UiStrings.ThirdTypeName()
                                                                                            End If
                                                                                            o += nPat
                                                                                        End If
                                                                                    Catch ex As Exception

                                                                                    End Try
                                                                                End If
                                                                            End If
                                                                        Next
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                        End Select
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
            ' This loop reads a different layer member than the one above and applies no
            ' visibility or frozen filter. Polylines are not tested when k is Nothing.
            For Each nLay As ObjLib.Layers In CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.LayerTableMember(), CallType.Get), Localization.UiStrings.LayerItemsMember(), CallType.Get)
                For Each nHandl As IntPtr In nLay.CollectionEntities
                    Dim nHndIc As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(nHandl)
                    Dim nEnt1 As ObjLib.Entity = CType(nHndIc.Target, ObjLib.Entity)
                    ' Polylines are only examined when k exists, since their ends are tested
                    ' against k's bounding box.
                    If k IsNot Nothing AndAlso nEnt1.Type = EntityType.PolyLine Then
                        If nEnt1.TypeAlt = EntityType.planlama_load Then
                            Dim nPol As ObjLib.PolyLineObj = CType(nEnt1, ObjLib.PolyLineObj)
                            ' Only the first and last points are tested, so a polyline that
                            ' crosses the box without ending in it is not matched.
                            Dim nVert1 As ObjLib.Vector = nPol.Points(0).Location
                            Dim nVert2 As ObjLib.Vector = nPol.Points(nPol.Points.Count - 1).Location
                            Dim nEnerjili As Boolean = False
                            ' Coordinates are narrowed to Single for the PointF test, so either
                            ' end inside the box is enough.
                            If k.BOundingBox.Contains(New PointF(CSng(nVert1.X), CSng(nVert1.Y))) = True Then
                                nEnerjili = True
                            ElseIf k.BOundingBox.Contains(New PointF(CSng(nVert2.X), CSng(nVert2.Y))) = True Then
                                nEnerjili = True
                            End If
                            If nEnerjili = True Then
                                If nEnt1.Attributes IsNot Nothing Then
                                    If nEnt1.Attributes.ContainsKey(Localization.UiStrings.LineInfoAttribute()) Then
                                        Dim nAtt As AttributeStructureShort = nEnt1.Attributes(Localization.UiStrings.LineInfoAttribute())
                                        Dim nEdsH As EdsHatBagliBilgi = CType(nAtt.DefaultValue, EdsHatBagliBilgi)
                                        ' X and Y are assigned, not added, so with several
                                        ' matching polylines the last one visited sets them; for
                                        ' TopluYuk_P 0.5 and diversity 0.8, X becomes 400.
                                        p.X = nEdsH.TopluYuk_P * nEdsH.TopluYuk_diversite * 1000
                                        p.Y = nEdsH.TopluYuk_R * nEdsH.TopluYuk_diversite * 1000
                                        ' The info and the attribute are both assigned back into
                                        ' the dictionary rather than changed in place, so the
                                        ' stored entry gets the flag whether or not they are value
                                        ' types.
                                        nEdsH.Enerjili = True
                                        nAtt.DefaultValue = nEdsH
                                        nEnt1.Attributes(Localization.UiStrings.LineInfoAttribute()) = nAtt
                                        ' After the stored entry changes, the color is set and
                                        ' regen is called on the polyline.
                                        nEnt1._Color = New AciColor(256)
                                        nPol.regen()
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next

            ' CStr formats with the current culture, so callers parsing these strings back must
            ' use the same culture.
            l(0) = CStr(p.X)
            l(1) = CStr(p.Y)
            m(0) = n
            m(1) = CStr(p.Z)
            m(2) = CStr(o)
        End Sub

        Public Sub ExportBlockReport()
            ' The wizard type is resolved by name from an assembly whose path is StartupPath
            ' followed directly by WizardAssemblyFile; if the type is not found, CreateInstance
            ' throws.
            Dim nWz As Object = Activator.CreateInstance(
                              Reflection.Assembly.LoadFrom(
                              Application.StartupPath &
                              Localization.UiStrings.WizardAssemblyFile()).GetType(Localization.UiStrings.WizardTypeName()))
            ' The init method receives the main form, the active document and the document's
            ' presentation object, in that order, and must run before the show call.
            CallByName(nWz, Localization.UiStrings.WizardInitMethod(), CallType.Method, ObjLib.DocumentHost.ActiveMainform1, ObjLib.DocumentHost.ActiveDoc1, CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, Localization.UiStrings.DocumentMember(), CallType.Get), Localization.UiStrings.PresentationMember(), CallType.Get))
            ' The wizard is shown inside the main form's host panel.
            CallByName(nWz, Localization.UiStrings.WizardShowMethod(), CallType.Method, CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.HostPanelMember(), CallType.Get))
            ' The main form's wizard property then holds the instance, so clearing the local
            ' reference below leaves the main form's reference in place.
            CallByName(ObjLib.DocumentHost.ActiveMainform1, Localization.UiStrings.WizardMember(), CallType.Let, nWz)
            nWz = Nothing
        End Sub

    End Module
End Namespace
