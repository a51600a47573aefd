' Re-resolves which block definition this insert points to from its attribute values, then draws
' that block with OpenGL. direk_ozellik_kontrol reads the calculation type, pattern type and
' assembly state from Attributes. It builds BlockName from a base name plus a state suffix, may
' reset Scale.X, and reloads blok1 from ActiveDoc1 until blok1.Name and BlockName agree. It then
' sets the insert's colour and copies it to a matching attached text. Draw relies on blok1 being
' set and reads the Scale that direk_ozellik_kontrol may have changed.
Imports System.Runtime.InteropServices
Imports Tao.OpenGl

Partial Public Class BlockInsert
    Inherits Entity
    ''' <summary>
    ''' Cleared in Draw just before the block contents are drawn by drawalt.
    ''' </summary>
    Dim cfl As Boolean
#Region "Methods"


    ''' <summary>
    ''' All of the name, scale and colour work runs only when the export-block-name attribute
    ''' exists; otherwise the method only refreshes the label at its end.
    ''' </summary>
    Sub direk_ozellik_kontrol()


        If Attributes.ContainsKey(MelsaTorUtility.SelA.AEXExcelExportBlockName) Then
            Dim eski_isim = Attributes(MelsaTorUtility.SelA.AEXExcelExportBlockName)
            Dim tipi As HesaplaTipi

            ' A missing calculation-type attribute counts as Mevcut, so the suffix becomes
            ' StrMevcut.
            If Not Attributes.ContainsKey(MelsaTorUtility.SelA.AEXExcelPlanHesaplaTipi) Then
                tipi = HesaplaTipi.Mevcut
            Else
                ' Val returns 0 for text that does not start with a number; any value not matched
                ' below falls to the Case Else suffix.
                tipi = Val(Attributes(MelsaTorUtility.SelA.AEXExcelPlanHesaplaTipi).DefaultValue)
            End If
            ' Unlike the calculation type, these two keys are read without a ContainsKey check, so
            ' the code expects them to be present.
            Dim blok_isim2_ek As String = Attributes(MelsaTorUtility.SelA.AEXExcelExportBlockPatternType).DefaultValue
            Dim montaj_durumu As String = Attributes(MelsaTorUtility.SelA.AEXMontaj).DefaultValue

            Dim ekl As String = MelsaTorUtility.SelA.StrSpace


            ' Montaj and MalzemeMontaj share the StrMontaj suffix and DemontajdanMontaj has its
            ' own; Demontaj, Mevcut and every other value get StrMevcut.
            Select Case tipi
                Case = HesaplaTipi.Montaj, HesaplaTipi.MalzemeMontaj
                    ekl = MelsaTorUtility.SelA.StrMontaj
                Case HesaplaTipi.DemontajdanMontaj
                    ekl = MelsaTorUtility.SelA.StrDemonajdanMontaj
                Case HesaplaTipi.Demontaj
                    ekl = MelsaTorUtility.SelA.StrMevcut
                Case HesaplaTipi.Mevcut
                    ekl = MelsaTorUtility.SelA.StrMevcut
                Case Else
                    ekl = MelsaTorUtility.SelA.StrMevcut

            End Select


            ' The left and right patterns only set BlockName; blok1 is brought into line by the
            ' check after the state pass. The other three cases share the Ranza/IPE logic.
            Select Case blok_isim2_ek
                Case MelsaTorUtility.SelA.AEXExcelPatternSolBlokIsmi
                    BlockName = MelsaTorUtility.SelA.AEXExcelPatternSolBlokIsmi & ekl


                Case MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmi
                    BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmi & ekl



                Case MelsaTorUtility.SelA.AEXExcelPatternCatıBlokIsmi

                    ' Either Ranza assembly value selects the plain Demontaj name and leaves Scale
                    ' untouched.
                    If montaj_durumu = MelsaTorUtility.SelA.AEXExcelExportBlockPatternTypeRanzaAyrı OrElse montaj_durumu = MelsaTorUtility.SelA.AEXExcelExportBlockPatternTypeRanzaBirlikte Then
                        BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontaj & ekl


                    Else
                        ' With IPEbesi on, the current scale ratio picks the name. The exact
                        ' equality holds when Scale.X was set earlier by the Scale.Y * 0.6
                        ' assignment below.
                        If ActiveMainform1.CD.IPEbesi Then
                            If Scale.X = Scale.Y * 0.6 Then
                                BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontaj & ekl
                            Else
                                BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontajIPE & ekl
                            End If
                        Else
                            ' With IPEbesi off, the IPE name is always used and Scale.X is set
                            ' from the profile letter.
                            BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontajIPE & ekl
                            If Attributes.ContainsKey(MelsaTorUtility.SelA.AEXExcelExportBlockName) Then

                                Dim buyukluk As String
                                ' Removes StrIPE_Boyu, keeps only the first character and
                                ' uppercases it. An empty name gives an empty string, which falls
                                ' to Case Else.
                                buyukluk = Microsoft.VisualBasic.Left(CStr(Attributes(MelsaTorUtility.SelA.AEXExcelExportBlockName).DefaultValue).Replace(MelsaTorUtility.SelA.StrIPE_Boyu, MelsaTorUtility.SelA.StrSpace), 1).ToUpper


                                ' Listed presets get a uniform scale; any other letter narrows X,
                                ' e.g. Scale.Y 1.5 gives Scale.X 0.9.
                                Select Case buyukluk
                                    Case MelsaTorUtility.SelA.ProfilePresetA, MelsaTorUtility.SelA.ProfilePresetC, MelsaTorUtility.SelA.ProfilePresetInP, MelsaTorUtility.SelA.ProfilePresetU, MelsaTorUtility.SelA.ProfilePresetZ
                                        Scale.X = Scale.Y
                                    Case Else
                                        Scale.X = Scale.Y * 0.6
                                End Select

                            End If

                        End If

                        ' Reloads only on a name change, so an unchanged insert avoids a GetBlock
                        ' lookup.
                        If blok1.Name <> BlockName Then
                            blok1 = ActiveDoc1.GetBlock(BlockName)
                        End If
                    End If

                ' Same selection as the previous case, including the profile-letter scale rule.
                Case MelsaTorUtility.SelA.AEXExcelPatternCatıMontajBlokIsmi
                    If montaj_durumu = MelsaTorUtility.SelA.AEXExcelExportBlockPatternTypeRanzaAyrı OrElse montaj_durumu = MelsaTorUtility.SelA.AEXExcelExportBlockPatternTypeRanzaBirlikte Then
                        BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontaj & ekl

                    Else
                        If ActiveMainform1.CD.IPEbesi Then
                            If Scale.X = Scale.Y * 0.6 Then
                                BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontaj & ekl
                            Else
                                BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontajIPE & ekl
                            End If
                        Else
                            BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontajIPE & ekl
                            If Attributes.ContainsKey(MelsaTorUtility.SelA.AEXExcelExportBlockName) Then
                                Dim buyukluk As String
                                buyukluk = Microsoft.VisualBasic.Left(CStr(Attributes(MelsaTorUtility.SelA.AEXExcelExportBlockName).DefaultValue).Replace(MelsaTorUtility.SelA.StrIPE_Boyu, MelsaTorUtility.SelA.StrSpace), 1).ToUpper
                                Select Case buyukluk
                                    Case MelsaTorUtility.SelA.ProfilePresetA, MelsaTorUtility.SelA.ProfilePresetC, MelsaTorUtility.SelA.ProfilePresetInP, MelsaTorUtility.SelA.ProfilePresetU, MelsaTorUtility.SelA.ProfilePresetZ
                                        Scale.X = Scale.Y
                                    Case Else
                                        Scale.X = Scale.Y * 0.6
                                End Select

                            End If
                        End If


                        If blok1.Name <> BlockName Then
                            blok1 = ActiveDoc1.GetBlock(BlockName)
                        End If
                    End If

                ' Same as the previous cases, except that Scale.X is set equal to Scale.Y for
                ' every profile letter.
                Case MelsaTorUtility.SelA.AEXExcelPatternYanBoguBlokIsmi

                    If montaj_durumu = MelsaTorUtility.SelA.AEXExcelExportBlockPatternTypeRanzaAyrı OrElse montaj_durumu = MelsaTorUtility.SelA.AEXExcelExportBlockPatternTypeRanzaBirlikte Then
                        BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontaj & ekl
                    Else
                        If ActiveMainform1.CD.IPEbesi Then
                            If Scale.X = Scale.Y * 0.6 Then
                                BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontaj & ekl
                            Else
                                BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontajIPE & ekl
                            End If
                        Else

                            BlockName = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmiDemontajIPE & ekl
                            If Attributes.ContainsKey(MelsaTorUtility.SelA.AEXExcelExportBlockName) Then
                                Dim buyukluk As String
                                buyukluk = Microsoft.VisualBasic.Left(CStr(Attributes(MelsaTorUtility.SelA.AEXExcelExportBlockName).DefaultValue).Replace(MelsaTorUtility.SelA.StrIPE_Boyu, MelsaTorUtility.SelA.StrSpace), 1).ToUpper
                                Scale.X = Scale.Y

                            End If
                        End If
                        If blok1.Name <> BlockName Then
                            blok1 = ActiveDoc1.GetBlock(BlockName)
                        End If
                    End If
            End Select


            ' The second pass swaps in the state-specific variant. Split("_"c)(0) keeps the text
            ' before the first underscore, or the whole name if there is none, so "ABC_x" becomes
            ' "ABC" plus the new suffix.
            Select Case tipi
                Case HesaplaTipi.Montaj, HesaplaTipi.MalzemeMontaj

                    ' A name still marked Mevcut or DemontajdanMontaj is moved to its Montaj
                    ' variant. BlockName copies the loaded name, so the later check does not
                    ' reload it.
                    If BlockName.Contains(MelsaTorUtility.SelA.StrMevcut) Or BlockName.Contains(MelsaTorUtility.SelA.StrDemonajdanMontaj) Then

                        Dim erep As String = BlockName.Split("_"c)(0) & MelsaTorUtility.SelA.StrMontaj


                        blok1 = ActiveDoc1.GetBlock(erep)
                        BlockName = blok1.Name
                    End If


                Case HesaplaTipi.DemontajdanMontaj

                    ' The right pattern falls back to its Mevcut variant. Other patterns switch to
                    ' DemontajdanMontaj only when BlockExists finds that block, and keep their
                    ' name otherwise.
                    If (blok_isim2_ek = MelsaTorUtility.SelA.AEXExcelPatternSagBlokIsmi) Then

                        Dim erep As String = BlockName.Split("_"c)(0) & MelsaTorUtility.SelA.StrMevcut


                        blok1 = ActiveDoc1.GetBlock(erep)


                        BlockName = blok1.Name
                    Else
                        If Not BlockName.Contains(MelsaTorUtility.SelA.StrDemonajdanMontaj) Then

                            Dim erep As String = BlockName.Split("_"c)(0) & MelsaTorUtility.SelA.StrDemonajdanMontaj


                            If ActiveDoc1.BlockExists(erep) Then

                                blok1 = ActiveDoc1.GetBlock(erep)
                                BlockName = blok1.Name

                            End If

                        End If
                    End If


                ' Demontaj keeps whatever name the first pass chose.
                Case HesaplaTipi.Demontaj
                Case HesaplaTipi.Mevcut
                    ' Mevcut forces the Mevcut variant unless the name already contains that
                    ' marker.
                    If Not BlockName.Contains(MelsaTorUtility.SelA.StrMevcut) Then
                        Dim erep As String = BlockName.Split("_"c)(0) & MelsaTorUtility.SelA.StrMevcut


                        blok1 = ActiveDoc1.GetBlock(erep)
                        BlockName = blok1.Name
                    End If

            End Select

            ' After the state pass, blok1 is reloaded whenever its name differs from BlockName.
            ' The branches above sync BlockName to blok1.Name, so their overrides are kept.
            If blok1.Name <> BlockName Then
                blok1 = ActiveDoc1.GetBlock(BlockName)
            End If
            ' BlockName takes the name of the block GetBlock actually returned.
            BlockName = blok1.Name

            ' In report mode the colour depends on dr: 0 gives ACI index 7 and anything else index
            ' 256. With report mode off, index 256 is always used.
            If (ActiveMainform1.CD.BOKREN_RAPORU) Then
                Dim dr As Integer = 0


                If Attributes.ContainsKey(MelsaTorUtility.SelA.DrawDrStr) Then
                    ' Without this attribute dr stays 0, which selects index 7.
                    dr = Val(Attributes(MelsaTorUtility.SelA.DrawDrStr).DefaultValue)
                End If

                ' The delete attribute takes precedence: when it exists, the remove attribute is
                ' not checked. Either one equal to StrSpace forces dr to 0.
                If Attributes.ContainsKey(MelsaTorUtility.SelA.DrawDeleteStr) Then
                    If Attributes(MelsaTorUtility.SelA.DrawDeleteStr).DefaultValue = MelsaTorUtility.SelA.StrSpace Then
                        dr = 0
                    End If
                Else
                    If Attributes.ContainsKey(MelsaTorUtility.SelA.DrawRemoveStr) Then
                        If Attributes(MelsaTorUtility.SelA.DrawRemoveStr).DefaultValue = MelsaTorUtility.SelA.StrSpace Then
                            dr = 0
                        End If
                    End If

                End If
                If dr = 0 Then


                    ' A new AciColor is created only when the index changes, so repeated calls
                    ' keep the same object.
                    If _Color.Index <> 7 Then
                        _Color = New AciColor(7)
                    End If
                Else

                    If _Color.Index <> 256 Then
                        _Color = New AciColor(256)
                    End If
                End If
                ' The attached text ID is read without a ContainsKey check and converted to Long.
                Dim textid As Long = Attributes(MelsaTorUtility.SelA.DrawAttachedIDStr).DefaultValue
                ' Only visible, unfrozen layers named like this insert's layer are scanned.
                ' Entities are stored as GCHandle pointers, and handles whose target is Nothing
                ' are skipped.
                For Each la As Layers In ActiveDoc1.Layers.dict

                    If la.IsVisible And Not la.isFrozen AndAlso la.Name = _Layer.Name Then

                        For Each gh In la.CollectionEntities
                            Dim lp As GCHandle = GCHandle.FromIntPtr(gh)
                            Dim en As ObjLib.Entity = CType(lp.Target, ObjLib.Entity)
                            If Not en Is Nothing Then


                                Select Case en.Type


                                    Case EntityType.Text
                                        ' Only texts with TypeAlt 769 whose Uniqid equals textid
                                        ' take the insert's colour; regen is called after the
                                        ' colour is assigned.
                                        If en.TypeAlt = 769 Then

                                            With CType(en, ObjLib.TextObj)
                                                If CLng(.Uniqid) = textid Then
                                                    ._Color = _Color

                                                    .regen()
                                                End If
                                            End With

                                        End If


                                End Select
                            End If

                        Next
                    End If
                Next
            Else
                If _Color.Index <> 256 Then
                    _Color = New AciColor(256)
                End If
            End If
        End If
        ' Runs on every call, whether or not the export-name attribute exists.
        Me.direk_etiket_guncelle()

    End Sub


#End Region

#Region "Painting"
    ''' <summary>
    ''' Draws nothing when blok1 is Nothing or clipregionvar is set. Otherwise it composes the
    ''' transforms on a pushed matrix, draws the block and restores the matrix.
    ''' </summary>
    Public Overrides Sub Draw()
        If Not blok1 Is Nothing AndAlso Not clipregionvar Then
            Gl.glPushMatrix()

            ' For ID 0 an extra translate, rotate and scale step is applied before the common one,
            ' and both compose on the same matrix. A nonzero fixscale divided by PixelScaleX also
            ' scales Z, unlike the later steps.
            If ID = 0 Then
                Gl.glTranslated(Origin.X, Origin.Y, 0)
                If Not Angle.Z = 0 Then Gl.glRotated(Angle.Z, 0, 0, 1)
                If Not fixscale = 0 Then
                    Gl.glScalef(fixscale / ActiveDoc1.agarcim.PixelScaleX, fixscale / ActiveDoc1.agarcim.PixelScaleX, fixscale / ActiveDoc1.agarcim.PixelScaleX)
                Else
                    Gl.glScalef(Scale.X, Scale.Y, 1.0!)
                End If

            End If

            Gl.glTranslated(Origin.X, Origin.Y, 0)

            If Not Angle.Z = 0 Then Gl.glRotated(Angle.Z, 0, 0, 1)
            ' A fixed-scale block is sized by FixsHeight over PixelScaleX, e.g. height 10 at pixel
            ' scale 2 gives factor 5. Other blocks use Scale.Y on both axes, so Scale.X has an
            ' effect only for names containing AEXExcelPatternDetay.
            If blok1.Fixscale Then
                Dim s As Double = blok1.FixsHeight

                Gl.glScalef(s / ActiveDoc1.agarcim.PixelScaleX, s / ActiveDoc1.agarcim.PixelScaleX, 1)


            ElseIf Not blok1.Name.Contains(MelsaTorUtility.SelA.AEXExcelPatternDetay) Then


                Gl.glScalef(CType(Scale.Y, Single), CType(Scale.Y, Single), 1.0!)


            Else
                Gl.glScalef(CType(Scale.X, Single), CType(Scale.Y, Single), 1.0!)
            End If


            ' Both ID branches call drawalt the same way after cfl is cleared.
            cfl = False
            If (ID <> 0) Then
                drawalt()

            Else
                drawalt()
            End If


            ' The matrix is popped before direk_aci_ciz, so that call draws without this insert's
            ' transforms.
            Gl.glPopMatrix()
            direk_aci_ciz()
        End If
    End Sub

#End Region

End Class
