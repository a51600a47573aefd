' Sets up the transformer-related tabs and fields of the DirekProperty form for two symbol kinds.
' Each method reads the selected symbol's two voltage values from classplanlama.secilenSembolProp
' and fills the power combo to match that voltage pair. trdoldurkabin shows TrafoTab and TabSalt,
' the technical and load groups and the power selector, and hides the SK and Teias inputs.
' trdoldurIM removes TabSalt and sets the opposite visibility. Both call tr_gerilim_reset before
' writing the voltage combos, so whatever these methods set afterwards takes precedence over what
' that call leaves behind.
Namespace Planlama
Partial Class DirekProperty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used for the trdoldurkabin case: both tabs are present, the technical and load groups and
    ''' the power selector are visible, and the type and power combos are refilled from the stored
    ''' voltages.
    ''' </summary>
    Sub trdoldurkabin()
        ' The Contains guards keep repeated calls from adding a page twice. Added pages go to the
        ' end, so TrafoTab comes before TabSalt only when both were missing.
        If Not MainTabControl().TabPages.Contains(TrafoTab()) Then
            MainTabControl().TabPages.Add(TrafoTab())
        End If
        If Not MainTabControl().TabPages.Contains(TabSalt) Then
            MainTabControl().TabPages.Add(TabSalt)
        End If
        tr_gerilim_reset()
        TechnicalGroup().Visible = True
        LoadGroup().Visible = True
        LabelSK.Visible = False
        TextBoxSK.Visible = False

        LabelTeias.Visible = False
        TextTeias.Visible = False

        TrafoPowerCombo().Visible = True
        TrafoPowerLabel().Visible = True

        ComboTrafoGerilim.Visible = True
        ComboTrafoGerilim2.Visible = True

        ' The stored symbol values are written as text. The Select below compares that text, so a
        ' branch runs only when a stored string equals a localized voltage string exactly.
        ComboTrafoGerilim.Text = classplanlama.secilenSembolProp.TrafoGerilim1
        ComboTrafoGerilim2.Text = classplanlama.secilenSembolProp.TrafoGerilim2

        ' The type combo is rebuilt with one localized entry and selects it, so it always shows
        ' that entry after this call.
        ComboTrafoCinsi.Items.Clear()
        ComboTrafoCinsi.Items.Add(Localization.UiStrings.TrafoType())
        ComboTrafoCinsi.SelectedIndex = 0

        ' This text is set before branching. If the primary voltage does not match PrimaryVoltage,
        ' no case runs, and the combo keeps this text along with whatever items it already held.
        TrafoPowerCombo().Text = Localization.UiStrings.TrafoPower1()

        Select Case ComboTrafoGerilim.Text
            Case Localization.UiStrings.PrimaryVoltage()
                Select Case ComboTrafoGerilim2.Text
                    Case Localization.UiStrings.SecondaryVoltage1(), Localization.UiStrings.SecondaryVoltage2(), Localization.UiStrings.SecondaryVoltage3()
                        ' Any of the three secondary voltages gives twenty items, from 500 up to
                        ' 40000. They are added as boxed Integer values, unlike the string items
                        ' of the other branch, so code that reads SelectedItem gets an Integer
                        ' here. SelectedIndex 0 picks 500 and replaces the text set above.
                        TrafoPowerCombo().Items.Clear()
                        TrafoPowerCombo().Items.Add(500)
                        TrafoPowerCombo().Items.Add(630)
                        TrafoPowerCombo().Items.Add(800)
                        TrafoPowerCombo().Items.Add(1000)
                        TrafoPowerCombo().Items.Add(1250)
                        TrafoPowerCombo().Items.Add(1600)
                        TrafoPowerCombo().Items.Add(2000)
                        TrafoPowerCombo().Items.Add(2500)
                        TrafoPowerCombo().Items.Add(3150)
                        TrafoPowerCombo().Items.Add(4000)
                        TrafoPowerCombo().Items.Add(5000)
                        TrafoPowerCombo().Items.Add(6300)
                        TrafoPowerCombo().Items.Add(8000)
                        TrafoPowerCombo().Items.Add(10000)
                        TrafoPowerCombo().Items.Add(12500)
                        TrafoPowerCombo().Items.Add(16000)
                        TrafoPowerCombo().Items.Add(20000)
                        TrafoPowerCombo().Items.Add(25000)
                        TrafoPowerCombo().Items.Add(31500)
                        TrafoPowerCombo().Items.Add(40000)
                        TrafoPowerCombo().SelectedIndex = 0
                    Case Else
                        ' Any other secondary voltage gets nineteen localized strings. Assigning
                        ' Text to the first string selects that item when it matches exactly.
                        TrafoPowerCombo().Items.Clear()
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower1())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower2())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower3())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower4())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower5())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower6())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower7())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower8())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower9())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower10())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower11())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower12())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower13())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower14())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower15())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower16())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower17())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower18())
                        TrafoPowerCombo().Items.Add(Localization.UiStrings.TrafoPower19())

                        TrafoPowerCombo().Text = Localization.UiStrings.TrafoPower1()
                End Select
        End Select

        TechnicalGroup().Visible = True
        LoadGroup().Visible = True
        LabelSK.Visible = False
        TextBoxSK.Visible = False

        LabelTeias.Visible = False
        TextTeias.Visible = False

        TrafoPowerCombo().Visible = True
        TrafoPowerLabel().Visible = True
    End Sub

    ''' <summary>
    ''' Used for the trdoldurIM case: only TrafoTab of the two tabs is shown, and the SK and Teias
    ''' inputs replace the technical, load and power controls.
    ''' </summary>
    Sub trdoldurIM()
        ' TabSalt is removed first, so a page added by an earlier trdoldurkabin call does not stay
        ' visible in this mode.
        If MainTabControl().TabPages.Contains(TabSalt) Then
            MainTabControl().TabPages.Remove(TabSalt)
        End If
        If Not MainTabControl().TabPages.Contains(TrafoTab()) Then
            MainTabControl().TabPages.Add(TrafoTab())
        End If
        tr_gerilim_reset()

#Region "TRAFO GERİLİM SET"
        ComboTrafoGerilim.Text = classplanlama.secilenSembolProp.TrafoGerilim1
        ComboTrafoGerilim2.Text = classplanlama.secilenSembolProp.TrafoGerilim2

        ' Only the primary voltage paired with one of the three secondary voltages repopulates the
        ' list. With no Else branch, other voltage pairs leave the power combo's items as they are
        ' here.
        Select Case ComboTrafoGerilim.Text
            Case Localization.UiStrings.PrimaryVoltage()
                Select Case ComboTrafoGerilim2.Text
                    Case Localization.UiStrings.SecondaryVoltage1(), Localization.UiStrings.SecondaryVoltage2(), Localization.UiStrings.SecondaryVoltage3()
                        TrafoPowerCombo().Items.Clear()
                        TrafoPowerCombo().Items.Add(500)
                        TrafoPowerCombo().Items.Add(630)
                        TrafoPowerCombo().Items.Add(800)
                        TrafoPowerCombo().Items.Add(1000)
                        TrafoPowerCombo().Items.Add(1250)
                        TrafoPowerCombo().Items.Add(1600)
                        TrafoPowerCombo().Items.Add(2000)
                        TrafoPowerCombo().Items.Add(2500)
                        TrafoPowerCombo().Items.Add(3150)
                        TrafoPowerCombo().Items.Add(4000)
                        TrafoPowerCombo().Items.Add(5000)
                        TrafoPowerCombo().Items.Add(6300)
                        TrafoPowerCombo().Items.Add(8000)
                        TrafoPowerCombo().Items.Add(10000)
                        TrafoPowerCombo().Items.Add(12500)
                        TrafoPowerCombo().Items.Add(16000)
                        TrafoPowerCombo().Items.Add(20000)
                        TrafoPowerCombo().Items.Add(25000)
                        TrafoPowerCombo().Items.Add(31500)
                        TrafoPowerCombo().Items.Add(40000)
                        TrafoPowerCombo().SelectedIndex = 0
                End Select
        End Select
#End Region

        ' This visibility is the reverse of trdoldurkabin for the same controls, so switching
        ' between the two methods toggles these controls back and forth.
        TechnicalGroup().Visible = False
        LoadGroup().Visible = False
        LabelSK.Visible = True
        TextBoxSK.Visible = True

        LabelTeias.Visible = True
        TextTeias.Visible = True

        ' The power combo is hidden even though it may have been filled above. Its items and
        ' selection stay in place for any later code that reads or shows it.
        TrafoPowerCombo().Visible = False
        TrafoPowerLabel().Visible = False

    End Sub

End Class
End Namespace
