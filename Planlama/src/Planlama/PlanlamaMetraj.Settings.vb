' Restores the form's saved unit-price year and code, transport fields and contractor folder, and
' fills the year combo from a semicolon-separated list file. classplanlama.islemyapma is True
' while the controls are filled and False afterwards. When the main form reports admin mode, the
' combo is cut down to one admin code and the stored year and code go back to their defaults.
Imports System.IO
Imports App.Symbols
Imports Localization
Imports ObjLib

Namespace Planlama
Partial Public Class PlanlamaMetraj
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Runs on both Load and Closing, so closing the form repeats the whole reload.
    ''' </summary>
    Private Sub LoadPlanningSettings(sender As Object, e As EventArgs) Handles MyBase.Load, Me.Closing

        classplanlama.islemyapma = True
        Dim yil = GetSetting(UiStrings.InnerFolder(), UiStrings.RegKeyMetraj(), UiStrings.RegKeyBirimFiyatYil(), UiStrings.VarsayilanBirimFiyatYil())
        ' The year has its separator replaced by a dot before it is joined with the code into the
        ' default selection.
        yil = yil.Replace(UiStrings.Ayrac(), UiStrings.Nokta())
        Dim kod = GetSetting(UiStrings.InnerFolder(), UiStrings.RegKeyMetraj(), UiStrings.RegKeyBirimFiyatKodu(), UiStrings.VarsayilanBirimFiyatKodu())
        Dim Sonsecim = yil & UiStrings.YilKoduAyraci() & kod
        BirimFiyatYilOrjinal = Sonsecim
        TextBoxBetonNakliye.Text = CStr(PlanningState.ScaleFactor)
        TextBoxAgacNakliye.Text = CStr(PlanningState.BaseQuantity)

        ' The list path is the stored folder setting plus the list extension.
        Dim listeYolu = GetSetting(UiStrings.InnerFolder(), UiStrings.RegKeyKlasorler(), UiStrings.RegKeyYonetmelikListesi(), UiStrings.Bnmlistesi()) & UiStrings.ListeDosyaUzantisi()
        If File.Exists(listeYolu) Then
            Dim ioku As StreamReader = My.Computer.FileSystem.OpenTextFileReader(listeYolu, System.Text.Encoding.UTF8)
            Dim satir As String
            While ioku.Peek >= 0
                satir = ioku.ReadLine.Trim
                ' Lines equal to the list's header value are skipped, and the first field of every
                ' other line becomes a combo item.
                If satir <> UiStrings.Bnmlistesi() Then
                    Dim Data() As String = satir.Split(";"c)
                    ComboBoxYil.Items.Add(Data(0))
                    ' An entry replaces the default selection only when the year equals the
                    ' reference year and the entry contains the code; the last matching line wins.
                    If yil = UiStrings.ReferansYil() Then
                        If Data(0).Contains(kod) Then
                            Sonsecim = Data(0)
                        End If
                    End If
                End If
            End While
        End If

        ComboBoxYil.Text = Sonsecim
        Bfiyatguncelle()
        ComboBoxSehir.Text = GetSetting(UiStrings.InnerFolder(), UiStrings.RegKeyMetraj(), UiStrings.RegKeyProjeYukleniciKlasoru(), UiStrings.VarsayilanProjeYukleniciKlasoru())

        PriceListHelpers.FillMaterialCombo(ToolStripComboBox1)
        ComboBoxHesaplamaYontem.SelectedIndex = 0
        classplanlama.islemyapma = False

        ' The admin property is read by name through late binding. This happens after the flag is
        ' cleared, so these combo changes run with islemyapma False.
        If CBool(CallByName(DocumentHost.ActiveMainform1, UiStrings.AdminOzellikAdi(), CallType.Get)) Then
            ComboBoxYil.Items.Clear()
            ComboBoxYil.Items.Add(UiStrings.AdminBirimFiyatKodu())
            SaveSetting(UiStrings.InnerFolder(), UiStrings.RegKeyMetraj(), UiStrings.RegKeyBirimFiyatYil(), UiStrings.VarsayilanBirimFiyatYil())
            SaveSetting(UiStrings.InnerFolder(), UiStrings.RegKeyMetraj(), UiStrings.RegKeyBirimFiyatKodu(), UiStrings.VarsayilanBirimFiyatKodu())
            MsgBox(UiStrings.AdminGirisiUyarisi())
            ComboBoxYil.SelectedIndex = 0
        End If


    End Sub

End Class
End Namespace
