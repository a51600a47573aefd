' Lets the user pick an underground cable through a chain of dependent combo boxes and returns the
' choice as one delimited string in SecilenKesit. Choosing a voltage refills the insulation list.
' Insulation and voltage together refill the cable-type list. The cable type's pozno then filters
' the shared unit-price book's materials into the conductor-arrangement list, and each refill
' selects an item, which fires the next handler. Callers may preset GenelKategori and the KABLO_*
' fields before showing the form so Load restores an earlier choice, and read SecilenKesit after
' it closes.
Imports Localization

Namespace Planlama
Public Class FormYeralti
    ''' <summary>
    ''' Result the caller reads after Close: the serialized cable record on OK, the empty text on
    ''' Cancel, or the GeriAlKesit marker from Button1. Closing the window any other way leaves it
    ''' unchanged, which is Nothing on a fresh form.
    ''' </summary>
    Public SecilenKesit As String
    ''' <summary>
    ''' Preset network category; when it is left as the empty text, Load selects the first
    ''' ComboSebekeTuru item instead.
    ''' </summary>
    Public GenelKategori As String = UiStrings.EmptyText
    Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Preset values for reopening the form on an earlier choice; Load applies them only when
    ''' KABLO_GERILIM is not the empty text. KABLO_TURU and KABLO_KESIT_INDEX are list indexes, not
    ''' texts, so they only make sense against the lists the cascade rebuilds for the restored
    ''' voltage and insulation.
    ''' </summary>
    Public KABLO_ADEDI As Integer
    Public KABLO_TURU As Integer
    Public KABLO_GERILIM As String
    Public KABLO_YALITIM_CINSI As String
    Public KABLO_KESIT_INDEX As Integer
    Private Sub ComboGerilim_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboGerilim.SelectedIndexChanged
        ' The refill runs only while the combo is visible. Items.Clear resets the selection, so
        ' setting SelectedIndex to 0 afterwards counts as a change and fires ComboCinsi's handler,
        ' which rebuilds the cable-type list.
        If ComboGerilim.Visible Then
            ComboCinsi.Items.Clear()
            Select Case ComboGerilim.Text
                ' Only the 36KV option offers XLPE; every other voltage gets PVC alone.
                Case UiStrings._36KV
                    ComboCinsi.Items.Add(UiStrings.XLPE)
                    ComboCinsi.Items.Add(UiStrings.PVC)
                    ComboCinsi.SelectedIndex = 0

                Case Else
                    ComboCinsi.Items.Add(UiStrings.PVC)
                    ComboCinsi.SelectedIndex = 0
            End Select
        End If


    End Sub


    Private Sub ComboCinsi_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboCinsi.SelectedIndexChanged
        ' The price book lives on classplanlama and is shared. Whichever handler needs it first
        ' reads the default book and selects it, so later calls skip the read.
        If classplanlama.SecilenBirimFiyatKitabi Is Nothing Then
            classplanlama.bf_tedas_2021.ReadBirimFiyat()
            classplanlama.SecilenBirimFiyatKitabi = classplanlama.bf_tedas_2021

        End If
        ' The list is keyed by insulation and voltage together. A pair with no case here, such as
        ' XLPE with a voltage other than 36KV, leaves the cable-type list empty.
        ComboKabloTipi.Items.Clear()
        Select Case ComboCinsi.Text
            Case UiStrings.XLPE
                Select Case ComboGerilim.Text
                    Case UiStrings._36KV
                        ComboKabloTipi.Items.Add(UiStrings.KabloXlpe36_1)
                        ComboKabloTipi.Items.Add(UiStrings.KabloXlpe36_2)
                        ComboKabloTipi.Items.Add(UiStrings.KabloXlpe36_3)
                        ComboKabloTipi.Items.Add(UiStrings.KabloXlpe36_4)
                        ComboKabloTipi.Items.Add(UiStrings.KabloXlpe36_5)
                        ComboKabloTipi.Items.Add(UiStrings.KabloXlpe36_6)
                        ComboKabloTipi.Items.Add(UiStrings.KabloXlpe36_7)
                        ' XLPE at 36KV preselects the second entry, so the check after the Select
                        ' leaves it alone because an index is already set.
                        ComboKabloTipi.SelectedIndex = 1

                End Select
            Case UiStrings.PVC
                Select Case ComboGerilim.Text
                    Case UiStrings._36KV
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_1)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_2)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_3)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_4)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_5)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_6)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_7)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_8)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc36_9)
                    Case UiStrings._15_4_KV
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc15_1)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc15_2)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc15_3)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc15_4)
                    Case UiStrings._34_5_KV
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc34_1)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc34_2)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc34_3)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvc34_4)
                    Case UiStrings.Kombine_34_5_KV_36KV
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine36_1)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine36_2)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine36_3)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine36_4)
                    Case UiStrings.Kombine_15_4kv_34_5OrOther
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine15_1)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine15_2)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine15_3)
                        ComboKabloTipi.Items.Add(UiStrings.KabloPvcKombine15_4)
                End Select

        End Select
        ' The PVC cases set no index, so this picks the first entry. The selection change fires
        ' ComboKabloTipi's handler, which fills the conductor list.
        If ComboKabloTipi.Items.Count > 0 AndAlso ComboKabloTipi.SelectedIndex < 0 Then
            ComboKabloTipi.SelectedIndex = 0
        End If

    End Sub


    Private Sub ComboKabloTipi_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboKabloTipi.SelectedIndexChanged

        If classplanlama.SecilenBirimFiyatKitabi Is Nothing Then
            classplanlama.bf_tedas_2021.ReadBirimFiyat()
            classplanlama.SecilenBirimFiyatKitabi = classplanlama.bf_tedas_2021

        End If
        ComboIletkenTertibi.Items.Clear()
        ' The pozno is the text before the first tab of the cable-type entry, or the whole entry
        ' when it holds no tab.
        Dim pozno As String = ComboKabloTipi.Text.Split(vbTab)(0)
        For Each birimfiyat As ObjLib.malzeme In classplanlama.SecilenBirimFiyatKitabi.MALZEMELISTESI

            Dim l1() = birimfiyat.pozno.Split("-")
            Dim l2() = pozno.Split("-")
            ' A material belongs to the cable type when its pozno starts with the selected pozno
            ' plus the separator and its hyphen-separated part count differs by at most one. For
            ' example, a selected pozno of two parts admits material poznos of one, two or three
            ' parts but rejects one of four parts. Both conditions are evaluated because And does
            ' not short-circuit.
            If Math.Abs(l1.Count - l2.Count) < 2 And Strings.Left(birimfiyat.pozno, pozno.Length + 1) = pozno & UiStrings.PozAyirac Then
                ' For each cable type, names are uppercased and stripped of IgnoredMark before the
                ' exclusion test, so an excluded word must be stored in uppercase to match. A
                ' material whose name contains any listed word is skipped, and types without a
                ' case keep every matching material.
                Select Case pozno
                    Case UiStrings.TertipPoz1
                        If birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord1) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord2) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord3) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord4) Then

                        Else
                            ComboIletkenTertibi.Items.Add(birimfiyat.Malzemeadi)
                        End If

                    Case UiStrings.TertipPoz2
                        If birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord5) Then

                        Else
                            ComboIletkenTertibi.Items.Add(birimfiyat.Malzemeadi)
                        End If

                    Case UiStrings.TertipPoz3
                        If birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord6) Then

                        Else
                            ComboIletkenTertibi.Items.Add(birimfiyat.Malzemeadi)
                        End If

                    Case UiStrings.TertipPoz4
                        If birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord6) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord7) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord8) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord9) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord10) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord5) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord11) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord12) Then

                        Else
                            ComboIletkenTertibi.Items.Add(birimfiyat.Malzemeadi)
                        End If

                    Case UiStrings.TertipPoz5
                        If birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord6) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord8) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord10) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord11) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord12) Then

                        Else
                            ComboIletkenTertibi.Items.Add(birimfiyat.Malzemeadi)
                        End If

                    Case UiStrings.TertipPoz6, UiStrings.TertipPoz7
                        If birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord5) Or birimfiyat.Malzemeadi.ToUpper().Replace(UiStrings.IgnoredMark, UiStrings.EmptyText).Contains(UiStrings.ExcludedWord12) Then
                        Else
                            ComboIletkenTertibi.Items.Add(birimfiyat.Malzemeadi)
                        End If

                    Case Else
                        ComboIletkenTertibi.Items.Add(birimfiyat.Malzemeadi)
                End Select
            End If
        Next

        ' The first remaining material is selected. When the filter leaves nothing, the list stays
        ' empty with no selection.
        If ComboIletkenTertibi.Items.Count > 0 Then
            ComboIletkenTertibi.SelectedIndex = 0
        End If

    End Sub


    Private Sub ComboDevreAdedi_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboDevreAdedi.SelectedIndexChanged
        ozet_yer_groupsec()
    End Sub

    Private Sub ComboKabloAdedi_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboKabloAdedi.SelectedIndexChanged
        ozet_yer_groupsec()


    End Sub

    Private Sub ozet_yer_groupsec()
        If ComboDevreAdedi.Text <> UiStrings.EmptyText Then
            Dim devre_sayisi As String = ComboDevreAdedi.Text
        End If

        If ComboKabloAdedi.Text <> UiStrings.EmptyText Then
            Dim kablo_sayisi As String = ComboKabloAdedi.Text & UiStrings.AdetEki
        End If
    End Sub

    Private Sub OK_click(sender As Object, e As EventArgs) Handles ButtonOk.Click
        ' Same pozno extraction as in the cable-type handler.
        Dim pozno As String = ComboKabloTipi.Text.Split(vbTab)(0)
        Dim kablo_adedi As Double = Val(ComboKabloAdedi.Text)
        Dim devre_adedi As Double = Val(ComboDevreAdedi.Text.Replace(UiStrings.AdetEki, UiStrings.EmptyText))
        Dim ilet_tertip As String = ComboIletkenTertibi.Text
        ' get_Kesit_poz_bilgi maps the selected type, pozno, arrangement and voltage index to a
        ' text, and only its first space-separated word is kept.
        ilet_tertip = classplanlama.get_Kesit_poz_bilgi(ComboKabloTipi.Text, pozno, ilet_tertip, ComboGerilim.SelectedIndex, 1)
        ilet_tertip = ilet_tertip.Split(" ")(0)
        kablo_adedi = 0
        devre_adedi = 0
        ' The counts are taken only when at least one count combo is visible; otherwise both stay
        ' 0 in the saved record. Val yields 0 for text without a leading number, and CInt later
        ' rounds any fraction to the nearest integer, ties to even.
        If ComboKabloAdedi.Visible Or ComboDevreAdedi.Visible Then
            kablo_adedi = Val(ComboKabloAdedi.Text)
            devre_adedi = Val(ComboDevreAdedi.Text.Replace(UiStrings.AdetEki, UiStrings.EmptyText))
            Dim ilet_kablo_adedi_str As String = UiStrings.EmptyText
            Dim ilet_kablo_par_str As String = UiStrings.EmptyText
            If ComboDevreAdedi.Text <> UiStrings.EmptyText Then
                ilet_kablo_adedi_str = ComboDevreAdedi.Text
                ilet_kablo_par_str = UiStrings.TertipEki
            End If
            Dim ilet_sayisi_str As String = UiStrings.EmptyText
            Dim ilet_sayisi_par_str As String = UiStrings.EmptyText
            If ComboKabloAdedi.Text <> UiStrings.EmptyText Then
                ilet_sayisi_str = ComboKabloAdedi.Text + UiStrings.AdetEki
                ilet_sayisi_par_str = UiStrings.TertipEki
            End If
            ' Each non-empty count adds its text in front and one TertipEki at the end. With
            ' circuit count 2 and cable count 3, the result is 2, then 3 plus AdetEki, then the
            ' arrangement, then TertipEki twice.
            ilet_tertip = ilet_kablo_adedi_str + ilet_sayisi_str + ilet_tertip + ilet_sayisi_par_str + ilet_kablo_par_str
        End If
        ' The active conductor record from classplanlama is filled in. The AG2, loose-bond and
        ' ground fields are always cleared, and the installation mode and laying method are fixed
        ' to their defaults whatever the form shows.
        Dim kesitbilgi As ObjLib.iletken_history_type = classplanlama.aktif_iletkenbilgi
        kesitbilgi.AG2 = UiStrings.EmptyText
        kesitbilgi.CheckGevsekBag = False
        kesitbilgi.CheckToprak = False
        kesitbilgi.CheckToprakKesit = UiStrings.EmptyText
        kesitbilgi.ComboCinsi = ComboCinsi.Text
        kesitbilgi.ComboDevreAdedi_ = CInt(devre_adedi)
        kesitbilgi.ComboKabloAdedi = CInt(kablo_adedi)
        ' The voltage is stored as its list index, not its text, so the record depends on the
        ' order of ComboGerilim's items.
        kesitbilgi.ComboGerilim = ComboGerilim.SelectedIndex
        kesitbilgi.ComboTesisDurumu = ObjLib.HesaplaTipi.MalzemeMontaj
        kesitbilgi.ComboIletkenTertibi = ComboIletkenTertibi.Text
        kesitbilgi.ComboKabloTipi = ComboKabloTipi.Text
        kesitbilgi.ComboSebekeTuru = ComboSebekeTuru.Text
        kesitbilgi.DosemeSekli = UiStrings.DosemeSekliVarsayilan
        ' Thirteen fields are joined by Ayirac in a fixed order, with the circuit count last
        ' rather than beside the cable count. Position is the only thing that identifies a field,
        ' so the order must not change. Booleans and numbers are written in their default string
        ' form.
        Dim kesitstr As String = kesitbilgi.AG2 _
            & UiStrings.Ayirac _
            & kesitbilgi.CheckGevsekBag _
            & UiStrings.Ayirac _
            & kesitbilgi.CheckToprak _
            & UiStrings.Ayirac _
            & kesitbilgi.CheckToprakKesit _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboCinsi _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboKabloAdedi _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboGerilim _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboTesisDurumu _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboIletkenTertibi _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboKabloTipi _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboSebekeTuru _
            & UiStrings.Ayirac _
            & kesitbilgi.DosemeSekli _
            & UiStrings.Ayirac _
            & kesitbilgi.ComboDevreAdedi_
        ' Set before Close so the caller finds the result once the form is gone.
        SecilenKesit = kesitstr
        Me.Close()
    End Sub

    Private Sub CancelClick(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' The empty text tells the caller no cable was chosen.
        SecilenKesit = UiStrings.EmptyText
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A distinct marker so the caller can tell this button apart from OK and Cancel.
        SecilenKesit = UiStrings.GeriAlKesit
        Me.Close()
    End Sub

    Private Sub FormYeralti_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Selecting the first voltage starts the cascade of refills on a fresh form.
        ComboGerilim.SelectedIndex = 0
        If GenelKategori = UiStrings.EmptyText Then
            ComboSebekeTuru.SelectedIndex = 0
        Else
            ComboSebekeTuru.Text = GenelKategori
        End If
        ' The restore order follows the cascade: setting the voltage and then the insulation
        ' rebuilds the lists that the stored cable-type and arrangement indexes point into. An
        ' index outside the rebuilt list makes the SelectedIndex setter throw.
        If KABLO_GERILIM <> UiStrings.EmptyText Then

            ComboKabloAdedi.Text = KABLO_ADEDI.ToString
            ComboGerilim.Text = KABLO_GERILIM
            ComboCinsi.Text = KABLO_YALITIM_CINSI

            ' Selecting the cable type rebuilds the arrangement list before its stored index is
            ' applied.
            ComboKabloTipi.SelectedIndex = KABLO_TURU
            ComboIletkenTertibi.SelectedIndex = KABLO_KESIT_INDEX
        End If
    End Sub


End Class
End Namespace
