' Builds a text description of a cable from its position code and cross-section text, and opens a
' material dialog to fetch one material entry. get_Kesit_poz_bilgi first trims the dash-separated
' position code to its key part. It maps that key through a long Select Case to a material kind,
' an insulation text, a summary text and a numeric voltage type. It then cleans the cross-section
' text and joins the parts in one of three layouts picked by style. malzemegetir works through the
' shared MalzemeAttributeList: it empties the list, shows Formiletken modally, takes the first
' entry left in the list, then empties it again.
Imports System.Data.OleDb
Imports Tao.OpenGl
Imports System.Math
Imports ObjLib
Imports Planlama
Namespace Planlama
Partial Public Class classplanlama



#Region "Shared Variables"

#End Region


    ''' <summary>
    ''' Returns a formatted description for one cable. Style 0 joins material, voltage type and
    ''' cross-section with cy. Style 2 gives cross-section then material. Any other style value adds
    ''' insulation and summary, all joined with bz. Only the shared UiStrings texts and the inputs
    ''' are used, so repeated calls with the same arguments give the same result.
    ''' </summary>
    Public Shared Function get_Kesit_poz_bilgi(ByVal KabloTipi As String, ByVal kabloPoz As String, ByVal kesittt As String, ByVal gerilim As gerilimtip, ByVal style As Integer) As String
        Dim cikis As String
        ' The summary starts at lQ and switches to lR when the cable type contains lq. The Select
        ' Case below can also set it to lR regardless of the cable type.
        Dim ozet As String = Localization.UiStrings.lQ()
        If KabloTipi.Contains(Localization.UiStrings.lq()) Then
            ozet = Localization.UiStrings.lR()
        End If
        ' Material and insulation both default to Bx. If no Case matches the position code, they
        ' stay Bx and reach the output unchanged.
        Dim malzemecinsi As String
        malzemecinsi = Localization.UiStrings.Bx()
        Dim izolasyon As String = Localization.UiStrings.Bx()
        Dim gerilim2 As ObjLib.gerilimtip
        ' Voltage type starts at 0. Only the case groups from MQ onward set it, to 6, 7, 8 or 2.
        ' All other matches keep 0, and style 0 prints that value.
        gerilim2 = 0
        ' When the code contains jW, the last dash segment is dropped and the rest are rejoined
        ' with bq. For example, "A-B-C" splits into three parts, the loop runs once for wi=1, and
        ' the result is "A" & bq & "B". With no dash, the loop bound is -1, so ara(0) is kept
        ' alone.
        If kabloPoz.Contains(Localization.UiStrings.jW()) Then
            Dim ara = kabloPoz.Split("-")
            Dim birlesik = ara(0)
            For wi = 1 To ara.Count - 2
                birlesik = birlesik + Localization.UiStrings.bq() & ara(wi)
            Next
            kabloPoz = birlesik
        End If
        ' After that step, a code with four or more dash segments keeps its first two joined by
        ' bq, and one with exactly three keeps only the first. For example, "A-B-C-D" becomes "A"
        ' & bq & "B" and "A-B-C" becomes "A". Codes with one or two segments pass through
        ' unchanged.
        If kabloPoz.Split("-").Count > 3 Then
            kabloPoz = kabloPoz.Split("-")(0) & Localization.UiStrings.bq() & kabloPoz.Split("-")(1)
        ElseIf kabloPoz.Split("-").Count > 2 Then
            kabloPoz = kabloPoz.Split("-")(0)
        End If
        ' The comparison is against the whole string, and only the first matching Case runs. If
        ' two Case lists hold the same text, the earlier one wins. Most cases pair two localized
        ' spellings of the same code.
        Select Case kabloPoz
            Case Localization.UiStrings.iP(), Localization.UiStrings.lr(), Localization.UiStrings.lS()
                malzemecinsi = Localization.UiStrings.Ff()
            Case Localization.UiStrings.ls(), Localization.UiStrings.lT()
                malzemecinsi = Localization.UiStrings.mH()
            Case Localization.UiStrings.lt()
                malzemecinsi = Localization.UiStrings.Ff()
            Case Localization.UiStrings.lU(), Localization.UiStrings.lu()
                malzemecinsi = Localization.UiStrings.FG()
            Case Localization.UiStrings.lV(), Localization.UiStrings.lv()
                malzemecinsi = Localization.UiStrings.Fg()
            Case Localization.UiStrings.lW(), Localization.UiStrings.lw()
                malzemecinsi = Localization.UiStrings.FH()
            Case Localization.UiStrings.lX(), Localization.UiStrings.lx()
                malzemecinsi = Localization.UiStrings.mh()
                ozet = Localization.UiStrings.lR()
            Case Localization.UiStrings.lY(), Localization.UiStrings.ly()
                malzemecinsi = Localization.UiStrings.mI()
                ozet = Localization.UiStrings.lR()
            Case Localization.UiStrings.lZ(), Localization.UiStrings.lz()
                malzemecinsi = Localization.UiStrings.Fh()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.MA(), Localization.UiStrings.Ma()
                malzemecinsi = Localization.UiStrings.Fi()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.MB(), Localization.UiStrings.Mb()
                malzemecinsi = Localization.UiStrings.FJ()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.MC(), Localization.UiStrings.Mc()
                malzemecinsi = Localization.UiStrings.FK()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.MD(), Localization.UiStrings.Md()
                malzemecinsi = Localization.UiStrings.FI()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.ME()
                malzemecinsi = Localization.UiStrings.Fj()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Me(), Localization.UiStrings.MF()
                malzemecinsi = Localization.UiStrings.mJ()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Mf(), Localization.UiStrings.MG()
                malzemecinsi = Localization.UiStrings.mj()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Mg(), Localization.UiStrings.MH()
                malzemecinsi = Localization.UiStrings.mK()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()

            Case Localization.UiStrings.Mh()
                malzemecinsi = Localization.UiStrings.FG()
            Case Localization.UiStrings.MI()
                malzemecinsi = Localization.UiStrings.Fg()
            Case Localization.UiStrings.Mi()
                malzemecinsi = Localization.UiStrings.FH()
            Case Localization.UiStrings.ip()
                malzemecinsi = Localization.UiStrings.mh()
                ozet = Localization.UiStrings.lR()
            Case Localization.UiStrings.MJ()
                malzemecinsi = Localization.UiStrings.mI()
                ozet = Localization.UiStrings.lR()
            Case Localization.UiStrings.Mj()
                malzemecinsi = Localization.UiStrings.mJ()
                ozet = Localization.UiStrings.lR()
            Case Localization.UiStrings.MK()
                malzemecinsi = Localization.UiStrings.Fh()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Mk()
                malzemecinsi = Localization.UiStrings.FI()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.ML()
                malzemecinsi = Localization.UiStrings.Fi()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Ml()
                malzemecinsi = Localization.UiStrings.FJ()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.MM()
                malzemecinsi = Localization.UiStrings.Fj()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Mm()
                malzemecinsi = Localization.UiStrings.FK()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.MN()
                malzemecinsi = Localization.UiStrings.mj()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Mn(), Localization.UiStrings.MO()
                malzemecinsi = Localization.UiStrings.mk()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.Mo()
                malzemecinsi = Localization.UiStrings.mK()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.MP(), Localization.UiStrings.Mp()
                malzemecinsi = Localization.UiStrings.mL()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()

            ' From here on, each group also fixes the voltage type. Groups that differ only in
            ' material share the same voltage value, for example MQ/MR/MS/MT all give 6 and MU
            ' through MX all give 7.
            Case Localization.UiStrings.MQ(), Localization.UiStrings.Mq()
                malzemecinsi = Localization.UiStrings.FC()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 6
            Case Localization.UiStrings.MR(), Localization.UiStrings.Mr()
                malzemecinsi = Localization.UiStrings.Fc()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 6
            Case Localization.UiStrings.MS(), Localization.UiStrings.Ms()
                malzemecinsi = Localization.UiStrings.ml()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 6
            Case Localization.UiStrings.MT(), Localization.UiStrings.Mt()
                malzemecinsi = Localization.UiStrings.mM()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 6
            Case Localization.UiStrings.MU(), Localization.UiStrings.Mu()
                malzemecinsi = Localization.UiStrings.FC()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 7
            Case Localization.UiStrings.MV(), Localization.UiStrings.Mv()
                malzemecinsi = Localization.UiStrings.Fc()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 7
            Case Localization.UiStrings.MW(), Localization.UiStrings.Mw()
                malzemecinsi = Localization.UiStrings.ml()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 7
            Case Localization.UiStrings.MX(), Localization.UiStrings.Mx()
                malzemecinsi = Localization.UiStrings.mM()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 7
            Case Localization.UiStrings.MY(), Localization.UiStrings.My()
                malzemecinsi = Localization.UiStrings.FC()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 8
            Case Localization.UiStrings.MZ(), Localization.UiStrings.Mz()
                malzemecinsi = Localization.UiStrings.Fc()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 8
            Case Localization.UiStrings.mA(), Localization.UiStrings.ma()
                malzemecinsi = Localization.UiStrings.ml()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 8
            Case Localization.UiStrings.mB(), Localization.UiStrings.mb()
                malzemecinsi = Localization.UiStrings.mM()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 8
            Case Localization.UiStrings.iQ(), Localization.UiStrings.mC()
                malzemecinsi = Localization.UiStrings.FC()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 2
            Case Localization.UiStrings.iq(), Localization.UiStrings.mc()
                malzemecinsi = Localization.UiStrings.Fc()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 2
            Case Localization.UiStrings.mD(), Localization.UiStrings.md()
                malzemecinsi = Localization.UiStrings.mm()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 2
            Case Localization.UiStrings.mE(), Localization.UiStrings.me()
                malzemecinsi = Localization.UiStrings.ml()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 2
            Case Localization.UiStrings.mF(), Localization.UiStrings.mf()
                malzemecinsi = Localization.UiStrings.mM()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
                gerilim2 = 2
            ' These last two cases set material and insulation but not the voltage type, so it
            ' stays 0.
            Case Localization.UiStrings.mG()
                malzemecinsi = Localization.UiStrings.FC()
                izolasyon = Localization.UiStrings.mi()
            Case Localization.UiStrings.mg()
                malzemecinsi = Localization.UiStrings.ml()
                ozet = Localization.UiStrings.lR()
                izolasyon = Localization.UiStrings.mi()
        End Select
        ' Cleans the cross-section text in this order: remove bz followed by the chosen material,
        ' lowercase, then keep only the part before the first "m". Because lowercasing comes
        ' first, an uppercase M also cuts the text. For example, "16 mm2" becomes "16 " here, and
        ' Trim below turns it into "16".
        kesittt = kesittt.Replace(Localization.UiStrings.bz() & malzemecinsi, Localization.UiStrings.Bx()).ToLower.Split("m")(0)
        ' Swaps FB for Fe and removes io. The FB swap runs again after Trim, so any FB left at the
        ' edges before trimming is also replaced.
        kesittt = kesittt.Replace(Localization.UiStrings.FB(), Localization.UiStrings.Fe()).Replace(Localization.UiStrings.io(), Localization.UiStrings.Bx())
        kesittt = kesittt.Trim()
        kesittt = kesittt.Replace(Localization.UiStrings.FB(), Localization.UiStrings.Fe())
        ' Nothing on an enum parameter means its zero value. So when the caller passes the zero
        ' voltage, an lR summary is blanked to Bx. This checks the gerilim argument, not the
        ' gerilim2 found in the Select Case.
        If gerilim = Nothing AndAlso ozet = Localization.UiStrings.lR() Then
            ozet = Localization.UiStrings.Bx()
        End If
        ' Style 0 is the only layout that uppercases the cross-section and includes the voltage
        ' type. Styles 0 and 2 drop insulation and summary.
        If style = 0 Then
            cikis = malzemecinsi & Localization.UiStrings.cy() & gerilim2 & Localization.UiStrings.cy() & kesittt.Replace(Localization.UiStrings.bz(), Localization.UiStrings.Bx()).ToUpper
        ElseIf style = 2 Then
            cikis = kesittt.Replace(Localization.UiStrings.bz(), Localization.UiStrings.Bx()) & Localization.UiStrings.bz() & malzemecinsi
        Else

            ' Every style other than 0 and 2, including negative values, ends up in this four-part
            ' layout.
            cikis = kesittt.Replace(Localization.UiStrings.bz(), Localization.UiStrings.Bx()) & Localization.UiStrings.bz() & malzemecinsi & Localization.UiStrings.bz() & izolasyon & Localization.UiStrings.bz() & ozet
        End If


        Return cikis

    End Function
    ''' <summary>
    ''' Returns the first entry the material dialog leaves in MalzemeAttributeList for the given
    ''' position number, or Bx when the list is empty after the dialog closes. It must run on a
    ''' thread that can show a modal form.
    ''' </summary>
    Public Shared Function malzemegetir(ByVal pozno As String) As String
        ' The list is cleared before the dialog opens, so entries from earlier calls cannot be
        ' returned as this selection.
        MalzemeAttributeList.Clear()
        Dim frm as New Formiletken
        frm.secilenpozno = pozno
        frm.tesistipi = 0
        ' ShowDialog blocks until the form closes. The list is read only after that, and the form
        ' is disposed first because only the shared list carries the result.
        frm.ShowDialog()
        frm.Dispose()
        Dim cikis = Localization.UiStrings.Bx()
        ' Only the first entry is taken, whole, and any further entries are ignored. The split by
        ' "|" does not change what is returned.
        For Each atar In MalzemeAttributeList
            Dim tamlist = atar.Split("|"c)
            cikis = atar
            Exit For
        Next
        ' The list is emptied again on the way out, so later readers of the shared list do not see
        ' this selection.
        MalzemeAttributeList.Clear()
        Return cikis
    End Function

End Class
End Namespace
