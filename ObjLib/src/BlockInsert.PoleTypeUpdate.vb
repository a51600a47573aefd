' Updates a pole block's attributes, colour and scale from the results of editor-menu lookups on
' the active main form. The single method reads the block's type, flag, status and
' calculation-mode attributes, and branches on them. It may ask the user to confirm, then writes
' the name returned by DirekTipiBulMontaj into the DirekOzelAd_TypeNum attribute and sets _color
' and Scale. It does nothing unless Class1.ActiveMainform1.EditorMenu is set. In any product other
' than ProductName_IDS, it only resets the colour to ByLayer.
Imports Globals

Partial Public Class BlockInsert
    Inherits Entity

#Region "Properties"

#End Region

    ''' <summary>
    ''' OnayGerekli asks for a confirmation dialog before a looked-up name is written. It also
    ''' forces the calculation mode to Montaj, so the HesaplaTipi.Mevcut branch is reached only when
    ''' it is False.
    ''' </summary>
    Public Sub DirekTipiGuncelle(ByVal OnayGerekli As Boolean)

        ' Every product except ProductName_IDS stops here with ByLayer colour, so none of the
        ' attribute or scale logic below runs for them.
        If Not My.Application.Info.ProductName = ProductName_IDS Then
            _color = New AciColor(ACIColorIndex.ByLayer)
            Exit Sub
        End If

        ' Only EntityType.Direk blocks are handled; any other TypeAlt falls out of the Select
        ' without changes.
        Select Case Me.TypeAlt
            Case EntityType.Direk
                ' Every branch below calls into EditorMenu, so a missing menu means no update at
                ' all.
                If Not Class1.ActiveMainform1.EditorMenu Is Nothing Then

                    ' The value of the Attribute_TypeNum attribute picks one of three paths:
                    ' delegate to DirekTipiBul, leave the block alone, or run the detailed update
                    ' below.
                    Dim Tip As String = CStr(Attributes(Attribute_TypeNum).DefaultValue)
                    Select Case Tip
                        ' For these type values the menu's DirekTipiBul does the whole job, and
                        ' nothing else here runs.
                        Case DirekTipiPrefix, BaseDirekTipiPrefix, DirekTipiPrefix_CK, BaseDirekTipiPrefix_CK, DirekTipiPrefix
                            Class1.ActiveMainform1.EditorMenu.DirekTipiBul(Me)
                            Exit Sub
                        ' Blocks with these type values are left entirely unchanged.
                        Case DizaynTipiPrefix, BaseDizaynTipiPrefix, BaseDizaynTipiPrefix_CK
                            Exit Sub
                        Case Else

                            ' DS holds the flag set whose Kilitli bit blocks the update. DOk
                            ' selects the branch under Montaj/Diger. HT selects between the
                            ' Montaj/Diger and Mevcut handling.
                            Dim DS As DirekOzellikFlag = CType(Attributes(DirekType_TypeNum).DefaultValue, DirekOzellikFlag)
                            Dim DOk As String = CStr(Attributes(DirekOk_TypeNum).DefaultValue)
                            Dim HT As HesaplaTipi = Attributes(DirekHesaplatip_TypeNum).DefaultValue
                            Dim OzelAd As String = Attributes(DirekOzelAd_TypeNum).DefaultValue 'Not KULLANILDI !!

                            ' With confirmation required, the mode is treated as Montaj regardless
                            ' of the stored value, so the lookup-and-update path is taken.
                            If OnayGerekli Then HT = HesaplaTipi.Montaj

                            ' Sinif is the name currently stored in DirekOzelAd_TypeNum. The
                            ' YesilTipiPrefix branch compares it with a new lookup to skip writes
                            ' that change nothing.
                            Dim Sinif As String = CStr(Attributes(DirekOzelAd_TypeNum).DefaultValue)
                            ' Both case groups do the same thing: X is set to Y and Z to 0. For
                            ' example, Scale (0.6, 2, 1) becomes (2, 2, 0). Later branches may
                            ' narrow X again.
                            Select Case Sinif
                                Case DirekOzelAd_Bordur, DirekOzelAd_BodurDirek, DirekOzelAd_BodurDirek_CK, DirekOzelAd_DufDirek, DirekOzelAd_DufDirek_CK, DirekOzelAd_DistanVeDuf
                                    Me.Scale = New Vector(Me.Scale.Y, Me.Scale.Y, 0)
                                Case DirekOzelAd_Normal, DirekOzelAd_Gergi
                                    Me.Scale = New Vector(Me.Scale.Y, Me.Scale.Y, 0)
                            End Select

                            ' And does not short-circuit, so DirekIsleminiSec() is called even
                            ' when the Kilitli flag is set. Only the combined result gates the
                            ' update.
                            If (Not DS.HasFlag(DirekOzellikFlag.Kilitli)) And Class1.ActiveMainform1.EditorMenu.DirekIsleminiSec() Then
                                ' For YesilTipiPrefix blocks, only Montaj and Diger modes do
                                ' anything. There is no confirmation, colour change or rescale
                                ' here.
                                If Tip = YesilTipiPrefix Then
                                    Select Case HT
                                        Case HesaplaTipi.Montaj, HesaplaTipi.Diger
                                            Dim StokAdi As String = CStr(Class1.ActiveMainform1.EditorMenu.DirekTipiBulMontaj(Me))
                                            ' The name is written only when the lookup found
                                            ' something and it differs from the stored name.
                                            ' Otherwise the method just falls through to the end.
                                            If Not StokAdi = DizaynSonuc_StokYok AndAlso Not Sinif = StokAdi Then
                                                ' The attribute entry is read into a local, changed
                                                ' and assigned back to the same index. This pattern
                                                ' is repeated for every attribute write in the
                                                ' method.
                                                Dim a = Attributes(DirekOzelAd_TypeNum)
                                                a.DefaultValue = StokAdi
                                                Attributes(DirekOzelAd_TypeNum) = a
                                                Exit Sub
                                            End If
                                    End Select
                                Else
                                    ' Every type value except YesilTipiPrefix lands here.
                                    ' Montaj/Diger do a lookup keyed on DOk; Mevcut only adjusts
                                    ' scale.
                                    Select Case HT
                                        Case HesaplaTipi.Montaj, HesaplaTipi.Diger
                                            Select Case DOk
                                                ' Each of the four DOk cases follows the same
                                                ' sequence: look up the name, optionally confirm,
                                                ' write it, then colour by outcome. They differ in
                                                ' the lock colour, the write condition and whether
                                                ' the scale is adjusted.
                                                Case DirekOzelAdOzelDurum_SiyahAdiSiyah
                                                    ' Oran survives in the attribute only when the
                                                    ' lookup returns DizaynSonuc_StokYok. Otherwise the
                                                    ' write of SonSiyah just below replaces it.
                                                    Dim Oran As String = "0.60"
                                                    Dim SonSiyah As String = CStr(Class1.ActiveMainform1.EditorMenu.DirekTipiBulMontaj(Me))
                                                    Dim Onay As Boolean = True
                                                    If OnayGerekli Then
                                                        ' DefaultButton2 makes Cancel the default, so
                                                        ' pressing Enter declines the update. Only an
                                                        ' explicit OK lets it proceed.
                                                        If MsgBox("Öz. & Definition or Montage;" & vbCrLf & vbCrLf & SonSiyah & Environment.NewLine & vbCrLf & "Update ?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Confirm Alert") = MsgBoxResult.Ok Then
                                                            'tamam devam et
                                                        Else
                                                            Onay = False
                                                        End If
                                                    End If
                                                    ' A declined confirmation leaves the attributes,
                                                    ' colour and scale exactly as they were before this
                                                    ' branch.
                                                    If Not Onay Then Exit Sub

                                                    ' Tip holds the Attribute_TypeNum value, and this
                                                    ' compares it against DirekOzelAd_Normal.
                                                    If Tip = DirekOzelAd_Normal Then
                                                        Dim a = Attributes(DirekOzelAd_TypeNum)
                                                        a.DefaultValue = Oran
                                                        Attributes(DirekOzelAd_TypeNum) = a
                                                    End If

                                                    ' A found name is stored and the colour is reset to
                                                    ' ByLayer. With no result, the colour becomes red
                                                    ' (1, 0, 0) only when DirekKolayKilit is on;
                                                    ' otherwise it stays ByLayer.
                                                    If Not SonSiyah = DizaynSonuc_StokYok Then
                                                        Dim b = Attributes(DirekOzelAd_TypeNum)
                                                        b.DefaultValue = SonSiyah
                                                        Attributes(DirekOzelAd_TypeNum) = b
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    ElseIf Class1.ActiveMainform1.EditorMenu.DirekKolayKilit Then 'Kilitli
                                                        _color = New AciColor(1.0F, 0.0F, 0.0F)
                                                    Else
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    End If

                                                ' This case is the same as the one above except for
                                                ' two things. The lock colour is yellow (1, 1, 0),
                                                ' and the X scale is recomputed afterwards from the
                                                ' stored name.
                                                Case yesil.StokIsmi
                                                    Dim SonSiyah As String = CStr(Class1.ActiveMainform1.EditorMenu.DirekTipiBulMontaj(Me))
                                                    Dim Onay As Boolean = True
                                                    If OnayGerekli Then
                                                        If MsgBox("Öz. & Definition or Montage;" & vbCrLf & vbCrLf & SonSiyah & Environment.NewLine & vbCrLf & "Update ?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Confirm Alert") = MsgBoxResult.Ok Then
                                                            'tamam devam et
                                                        Else
                                                            Onay = False
                                                        End If
                                                    End If
                                                    If Not Onay Then Exit Sub

                                                    If Not SonSiyah = DizaynSonuc_StokYok Then
                                                        Dim a = Attributes(DirekOzelAd_TypeNum)
                                                        a.DefaultValue = SonSiyah
                                                        Attributes(DirekOzelAd_TypeNum) = a
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    ElseIf Class1.ActiveMainform1.EditorMenu.DirekKolayKilit Then 'Kilitli
                                                        _color = New AciColor(1.0F, 1.0F, 0)
                                                    Else
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    End If

                                                    ' The name is re-read after the write above, so the
                                                    ' scale reflects the newly stored value, or the old
                                                    ' one if the lookup found nothing.
                                                    If Tip = DirekOzelAd_Normal Or Tip = DirekOzelAd_Gergi Then
                                                        Dim ad = Attributes(DirekOzelAd_TypeNum).DefaultValue
                                                        ' A missing name leaves Scale as set earlier. The
                                                        ' block keeps the colour already assigned.
                                                        If ad Is Nothing Then
                                                            Exit Sub
                                                        End If
                                                        ' When KisaNotasyonGucClassla("True") is False, the
                                                        ' block is narrowed to 60% width. For example, Y = 2
                                                        ' gives X = 1.2. Otherwise X matches Y.
                                                        If ad.KisaNotasyonGucClassla("True") = False Then
                                                            Me.Scale.X = Me.Scale.Y * 0.6
                                                        Else
                                                            Me.Scale.X = Me.Scale.Y
                                                        End If
                                                    End If

                                                ' This branch is the same as the yesil.StokIsmi
                                                ' case: yellow when locked with no result, then the
                                                ' same X-scale rule for Normal and Gergi types.
                                                Case yesil_Secilde.StokIsmi
                                                    Dim SonSiyah As String = CStr(Class1.ActiveMainform1.EditorMenu.DirekTipiBulMontaj(Me))
                                                    Dim Onay As Boolean = True
                                                    If OnayGerekli Then
                                                        If MsgBox("Öz. & Definition or Montage;" & vbCrLf & vbCrLf & SonSiyah & Environment.NewLine & vbCrLf & "Update ?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Confirm Alert") = MsgBoxResult.Ok Then
                                                            'tamam devam et
                                                        Else
                                                            Onay = False
                                                        End If
                                                    End If
                                                    If Not Onay Then Exit Sub

                                                    If Not SonSiyah = DizaynSonuc_StokYok Then
                                                        Dim a = Attributes(DirekOzelAd_TypeNum)
                                                        a.DefaultValue = SonSiyah
                                                        Attributes(DirekOzelAd_TypeNum) = a
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    ElseIf Class1.ActiveMainform1.EditorMenu.DirekKolayKilit Then 'Kilitli
                                                        _color = New AciColor(1.0F, 1.0F, 0)
                                                    Else
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    End If

                                                    If Tip = DirekOzelAd_Normal Or Tip = DirekOzelAd_Gergi Then
                                                        Dim ad = Attributes(DirekOzelAd_TypeNum).DefaultValue
                                                        If ad Is Nothing Then
                                                            Exit Sub
                                                        End If
                                                        If ad.KisaNotasyonGucClassla("True") = False Then
                                                            Me.Scale.X = Me.Scale.Y * 0.6
                                                        Else
                                                            Me.Scale.X = Me.Scale.Y
                                                        End If
                                                    End If

                                                ' Unlike the other cases, a found name is stored
                                                ' only if it contains a '/'. In that case the label
                                                ' is refreshed. The colour still goes to ByLayer
                                                ' whenever the lookup found anything.
                                                Case DirekOzelAd
                                                    Dim SonSiyah As String = CStr(Class1.ActiveMainform1.EditorMenu.DirekTipiBulMontaj(Me))
                                                    Dim Onay As Boolean = True
                                                    If OnayGerekli Then
                                                        If MsgBox("Öz. & Definition or Montage;" & vbCrLf & vbCrLf & SonSiyah & Environment.NewLine & vbCrLf & "Update ?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "Confirm Alert") = MsgBoxResult.Ok Then
                                                            'tamam devam et
                                                        Else
                                                            Onay = False
                                                        End If
                                                    End If
                                                    If Not Onay Then Exit Sub

                                                    If Not SonSiyah = DizaynSonuc_StokYok Then
                                                        ' Split yields more than one part only when '/'
                                                        ' occurs. For example, "A/B" gives 2 parts and is
                                                        ' written, while "AB" gives 1 part and is skipped.
                                                        If SonSiyah.Split("/"c).Count() > 1 Then
                                                            Dim a = Attributes(DirekOzelAd_TypeNum)
                                                            a.DefaultValue = SonSiyah
                                                            Attributes(DirekOzelAd_TypeNum) = a
                                                            ' The label is refreshed only after the new name is
                                                            ' stored, so it reads the updated attribute.
                                                            direk_etiket_guncelle()
                                                        End If
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    ElseIf Class1.ActiveMainform1.EditorMenu.DirekKolayKilit Then 'Kilitli
                                                        _color = New AciColor(1.0F, 0.0F, 0.0F)
                                                    Else
                                                        _color = New AciColor(ACIColorIndex.ByLayer)
                                                    End If
                                            End Select

                                        ' The Mevcut mode performs no lookup, dialog or attribute
                                        ' write. It only reapplies the 60%-or-full X scale rule to
                                        ' Normal/Gergi types whose DOk is one of the two yesil
                                        ' values.
                                        Case HesaplaTipi.Mevcut
                                            ' OrElse stops at the first match, so the later
                                            ' comparisons are skipped once one succeeds.
                                            If Tip = DirekOzelAd_Normal OrElse Tip = DirekOzelAd_Gergi Then
                                                If DOk = yesil.StokIsmi OrElse DOk = yesil_Secilde.StokIsmi Then
                                                    Dim ad = Attributes(DirekOzelAd_TypeNum).DefaultValue
                                                    If ad Is Nothing Then
                                                        Exit Sub
                                                    End If
                                                    If ad.KisaNotasyonGucClassla("True") = False Then
                                                        Me.Scale.X = Me.Scale.Y * 0.6
                                                    Else
                                                        Me.Scale.X = Me.Scale.Y
                                                    End If
                                                End If
                                            End If
                                    End Select
                                End If
                            End If
                    End Select
                End If
                ' The Direk case always ends here, whether or not EditorMenu was present, so
                ' nothing runs after the Select.
                Exit Sub
        End Select

    End Sub

End Class
