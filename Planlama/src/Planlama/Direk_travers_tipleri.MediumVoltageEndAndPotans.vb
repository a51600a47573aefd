' Builds a cross-arm text code from fixed UiStrings pieces, choosing them by tip, genel, bolge and
' span values. Get_OG_Travers_Nihayet handles the plain cases itself. When genel equals
' UiStrings.gi and potansvar is True, it hands over to getPotansTravers with the same genel, tip,
' bolge, pole function and pigeon flag. getPotansTravers returns its own code and also writes
' ConstantValue and ScriptText, which live outside both methods, so a caller must read them right
' after the call that set them. Inputs that match no case yield UiStrings.Bx, the value both
' methods start from.
Imports ObjLib
Imports Localization


Namespace Planlama
Partial Public Class Direk_travers_tipleri

    ''' <summary>
    ''' Returns Bx &amp; Bkr &amp; a digit &amp; GA &amp; a suffix, or the getPotansTravers result.
    ''' The digit is type (1 or 2) in the gk branch and always 1 in the JJ/jK branch. potans_L3 is
    ''' an Integer here and widens to the Double parameter of getPotansTravers. Example: tip gk,
    ''' genel gi, potansvar False, bolge 2, direk_aciklik 60 and araaci 130 give type 1, because 130
    ''' &gt; 120. The konsol choice is skipped because 60 is not under 50 and 130 is not over 150,
    ''' so the result ends with dugmesiz_hat.
    ''' </summary>
    Public Shared Function Get_OG_Travers_Nihayet(ByVal genel As String, ByVal tip As String, ByVal potansvar As Boolean, ByVal konsolvarog As Boolean, ByVal direk_fonksiyonu As ObjLib.direktasimatip, ByVal og_iletken_kucuk_pigeon As Boolean, ByVal bolge As Integer, ByVal potans_L3 As Integer, ByVal direk_aciklik As Double, ByVal araaci As Double) As String

        ' Starting value and fallback. With potansvar False, it is returned unchanged for any tip
        ' other than gk, JJ or jK, any genel other than gi, or a bolge outside 1 to 5.
        Dim travers_string As String = UiStrings.Bx

        Select Case tip
            ' This branch builds something only when genel is gi; otherwise it returns the
            ' starting value at once.
            Case UiStrings.gk 'konsol profilleri
                If genel = UiStrings.gi Then
                    'dugmesiz izolator
                    Dim dugmesiz_konsol, dugmesiz_hat As String

                    ' Two candidate suffixes are prepared, each a slash-separated string whose
                    ' second field is read as an integer. Which one is used depends on bolge,
                    ' direk_aciklik and araaci below.
                    dugmesiz_konsol = UiStrings.auv

                    'referance deger altinda kullanilmayacak
                    Dim tcountdugme As Integer = classplanlama.TraversOgMinDurdurucu.Split("/")(1)
                    ' Clamps the candidate to the minimum held in
                    ' classplanlama.TraversOgMinDurdurucu by comparing the second slash fields as
                    ' integers. If the candidate's field is lower, the whole minimum string
                    ' replaces it. For example, a candidate field of 3 against a minimum field of
                    ' 4 swaps in the minimum, while 4 or more keeps the candidate. A string with
                    ' no slash, or with a non-numeric field, throws here.
                    If CInt(dugmesiz_konsol.Split("/")(1)) < tcountdugme Then dugmesiz_konsol = classplanlama.TraversOgMinDurdurucu


                    dugmesiz_hat = UiStrings.bA

                    'referance deger altinda kullanilmayacak
                    tcountdugme = classplanlama.TraversOgMinDurdurucu.Split("/")(1)
                    ' Same clamp for the second candidate, re-reading the minimum's field so both
                    ' candidates are held to the same floor.
                    If CInt(dugmesiz_hat.Split("/")(1)) < tcountdugme Then dugmesiz_hat = classplanlama.TraversOgMinDurdurucu

                    Dim type As Integer = 1
                    ' The boundary is inclusive: araaci of exactly 120 gives type 2, and anything
                    ' above gives 1. Only the gk branch uses this digit.
                    If araaci <= 120 Then type = 2

                    'bolgelere gore degisiklik gostermekte
                    If potansvar = False Then

                        ' Without potans handling, bolge picks between the konsol and hat suffixes
                        ' with its own thresholds. A bolge outside 1 to 5 matches nothing and
                        ' leaves the result at Bx.
                        Select Case bolge
                            ' bolge 1 always takes the konsol suffix, whatever the span or araaci.
                            Case 1
                                travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_konsol

                            Case 2
                                ' A direk_aciklik under 50 always takes konsol; only spans of 50
                                ' or more look at araaci.
                                If direk_aciklik < 50 Then
                                    travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_konsol
                                Else
                                    ' The test is strictly greater than 150, so araaci of exactly
                                    ' 150 falls to the hat suffix.
                                    If araaci > 150 Then
                                        travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_konsol

                                    Else
                                        travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_hat

                                    End If
                                End If

                            Case 3
                                If direk_aciklik < 50 Then
                                    travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_konsol
                                Else
                                    ' Same rule as bolge 2 but with a threshold of 148 instead of
                                    ' 150.
                                    If araaci > 148 Then
                                        travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_konsol

                                    Else
                                        travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_hat

                                    End If
                                End If

                            ' bolge 4 and 5 ignore direk_aciklik and decide on araaci alone, with
                            ' a threshold of 152.
                            Case 4, 5
                                If araaci > 152 Then
                                    travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_konsol
                                Else
                                    travers_string = travers_string & UiStrings.Bkr & CStr(type) & UiStrings.GA & dugmesiz_hat

                                End If

                        End Select

                    Else

                        ' With potansvar True the whole result comes from getPotansTravers, and
                        ' araaci and direk_aciklik have no effect on it.
                        travers_string = getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)

                    End If
                Else
                    ' A genel other than gi in the gk branch returns the Bx starting value
                    ' immediately.
                    Return travers_string
                End If

            ' Two tip values share this branch; jK differs only in the konssel prefix placed
            ' before the suffix.
            Case UiStrings.JJ, UiStrings.jK

                If genel = UiStrings.gi Then
                    'dugmesiz izolator
                    If potansvar = False Then
                        ' konssel stays Bx for JJ and becomes BjT for jK; it sits between GA and
                        ' the bolge-dependent suffix.
                        Dim konssel As String = UiStrings.Bx

                        If tip = UiStrings.jK Then
                            'sac profilcileri
                            konssel = UiStrings.BjT
                        End If

                        ' The digit is fixed at 1 here, so araaci plays no part. Only bolge and
                        ' whether direk_aciklik is under 50 choose the suffix.
                        Select Case bolge
                            Case 1
                                ' bolge 1 uses BkW for spans under 50 and bC for 50 or more; bolge
                                ' 2 and 3 instead take bC for the short spans.
                                If direk_aciklik < 50 Then
                                    travers_string = travers_string & UiStrings.Bkr & CStr(1) & UiStrings.GA & konssel & UiStrings.BkW
                                Else
                                    travers_string = travers_string & UiStrings.Bkr & CStr(1) & UiStrings.GA & konssel & UiStrings.bC

                                End If

                            ' bolge 2 and 3 share identical rules: bC under 50 and Bkw from 50 up.
                            Case 2
                                If direk_aciklik < 50 Then
                                    travers_string = travers_string & UiStrings.Bkr & CStr(1) & UiStrings.GA & konssel & UiStrings.bC
                                Else
                                    travers_string = travers_string & UiStrings.Bkr & CStr(1) & UiStrings.GA & konssel & UiStrings.Bkw
                                End If

                            Case 3
                                If direk_aciklik < 50 Then
                                    travers_string = travers_string & UiStrings.Bkr & CStr(1) & UiStrings.GA & konssel & UiStrings.bC
                                Else
                                    travers_string = travers_string & UiStrings.Bkr & CStr(1) & UiStrings.GA & konssel & UiStrings.Bkw
                                End If

                            Case 4, 5
                                ' bolge 4 and 5 ignore direk_aciklik and always take Bkw.
                                travers_string = travers_string & UiStrings.Bkr & CStr(1) & UiStrings.GA & konssel & UiStrings.Bkw

                        End Select

                        ' Returns directly, so this path never reaches the shared return below. A
                        ' genel other than gi skips this block, falls through and returns Bx.
                        Return travers_string

                    Else
                        ' Same handoff as in the gk branch; whatever getPotansTravers returns,
                        ' including Bx, is the result.
                        Return getPotansTravers(genel, tip, potans_L3, bolge, direk_fonksiyonu, og_iletken_kucuk_pigeon)
                    End If
                End If
        End Select

        ' Reached from the gk branch after the bolge selection and for any tip that no case
        ' matched.
        Return travers_string

    End Function

    ''' <summary>
    ''' Returns Bko &amp; "1" &amp; GA &amp; galvaniz &amp; a suffix chosen by genel,
    ''' direk_fonksiyonu, potans_L3, bolge and, under the gi genel, og_iletken_kucuk_pigeon. As side
    ''' effects it assigns ConstantValue where the table row matches, and ScriptText on the corner,
    ''' end and ayırma_direği paths. The askı/ara_nokta paths leave ScriptText with whatever value
    ''' it already had.
    ''' </summary>
    Public Shared Function getPotansTravers(ByVal genel As String, ByVal tip As String, ByVal potans_L3 As Double, ByVal bolge As Integer, ByVal direk_fonksiyonu As ObjLib.direktasimatip, ByVal og_iletken_kucuk_pigeon As Boolean) As String
        ' Fallback result; most unmatched combinations reach the final return still holding this
        ' value.
        Dim potansonly As String = UiStrings.Bx

        ' galvaniz is BjT unless classplanlama.PotansGalvanizYap is False, in which case it is Bx.
        ' It is inserted into every code built here, so that one setting changes all results at
        ' once.
        Dim galvaniz As String = UiStrings.BjT

        If classplanlama.PotansGalvanizYap = False Then
            galvaniz = UiStrings.Bx
        End If

        ' Every result shares the Bko & "1" & GA & galvaniz prefix; the cases below only choose
        ' the final suffix and the side values.
        Select Case genel
            Case UiStrings.gI


                ' The pole function picks the table: askı and ara_nokta share one, Köşe_direk and
                ' sonlandırma another, and ayırma_direği a third. Other functions leave the Bx
                ' result.
                Select Case direk_fonksiyonu
                    Case ObjLib.direktasimatip.askı, ObjLib.direktasimatip.ara_nokta
                        ' potans_L3 is a Double, so only exact 50, 100, 150 or 200 match. A value
                        ' such as 120 matches nothing and leaves the result Bx and ConstantValue
                        ' unchanged.
                        Select Case potans_L3
                            Case 50
                                potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BkX
                                ' ConstantValue here depends only on potans_L3 (40, 69, 98 and 127
                                ' for 50 to 200); bolge only changes the suffix.
                                ConstantValue = 40

                            Case 100
                                ' For 100, bolge 1 has its own suffix, and every other bolge,
                                ' including values outside 1 to 5, takes the Case Else suffix.
                                Select Case bolge
                                    Case 1
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.Bkx
                                        ConstantValue = 69
                                    Case Else
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BkY
                                        ConstantValue = 69
                                End Select

                            Case 150
                                ' For 150 and 200 the split is bolge 1 and 2 versus all other
                                ' values.
                                Select Case bolge
                                    Case 1, 2
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.Bky
                                        ConstantValue = 98
                                    Case Else
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BkZ
                                        ConstantValue = 98
                                End Select

                            Case 200
                                Select Case bolge
                                    Case 1, 2
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.Bkz
                                        ConstantValue = 127
                                    Case Else
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLA
                                        ConstantValue = 127
                                End Select

                        End Select

                    Case ObjLib.direktasimatip.Köşe_direk, ObjLib.direktasimatip.sonlandırma
                        ' On corner and end poles the suffix depends on potans_L3 alone and is set
                        ' before bolge is checked, while ConstantValue and ScriptText come from
                        ' bolge. A bolge outside 1 to 5 therefore returns a code but leaves both
                        ' side values as they were.
                        Select Case potans_L3
                            Case 50
                                potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLa
                                ' ConstantValue rises with bolge: 15, 28, 39 and 62 for 50.
                                Select Case bolge
                                    Case 1
                                        ConstantValue = 15
                                        ScriptText = UiStrings.BLB

                                    Case 2
                                        ConstantValue = 28
                                        ScriptText = UiStrings.BLb

                                    Case 3
                                        ConstantValue = 39
                                        ScriptText = UiStrings.BLC

                                    Case 4, 5
                                        ConstantValue = 62
                                        ScriptText = UiStrings.BLc

                                End Select

                            Case 100
                                potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLD
                                Select Case bolge

                                    Case 1
                                        ConstantValue = 43
                                        ScriptText = UiStrings.BLd

                                    Case 2
                                        ConstantValue = 77
                                        ScriptText = UiStrings.BLE

                                    Case 3
                                        ConstantValue = 109
                                        ScriptText = UiStrings.BLe

                                    Case 4, 5
                                        ConstantValue = 168
                                        ScriptText = UiStrings.BLF

                                End Select

                            ' 150 and 200 share one suffix and one table, the largest values in
                            ' this genel (83 up to 314).
                            Case 150, 200
                                potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLf
                                Select Case bolge

                                    Case 1
                                        ConstantValue = 83
                                        ScriptText = UiStrings.BLG

                                    Case 2
                                        ConstantValue = 147
                                        ScriptText = UiStrings.BLg

                                    Case 3
                                        ConstantValue = 206
                                        ScriptText = UiStrings.BLH

                                    Case 4, 5
                                        ConstantValue = 314
                                        ScriptText = UiStrings.BLh

                                End Select

                        End Select
                    ' This table only covers a potans_L3 of 50, with the same ConstantValue
                    ' numbers as the corner table's 50 row (15, 28, 39, 62).
                    Case ObjLib.direktasimatip.ayırma_direği
                        Select Case potans_L3
                            Case 50
                                potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLI
                                Select Case bolge
                                    Case 1
                                        ConstantValue = 15
                                        ScriptText = UiStrings.BLi

                                    Case 2
                                        ConstantValue = 28
                                        ScriptText = UiStrings.BLJ

                                    Case 3
                                        ConstantValue = 39
                                        ScriptText = UiStrings.BLj

                                    Case 4, 5
                                        ConstantValue = 62
                                        ScriptText = UiStrings.BLK

                                End Select

                            Case Else
                                ' Any other potans_L3 returns Bx directly, setting neither
                                ' ConstantValue nor ScriptText.
                                Return UiStrings.Bx

                        End Select

                End Select

            ' This genel adds og_iletken_kucuk_pigeon as a further key. Each ConstantValue in its
            ' True tables is smaller than the one for the same potans_L3 and bolge in the False
            ' tables.
            Case UiStrings.gi
                Select Case direk_fonksiyonu
                    Case ObjLib.direktasimatip.askı, ObjLib.direktasimatip.ara_nokta
                        If og_iletken_kucuk_pigeon = True Then
                            ' With the flag True only 50, 100 and 150 are handled, and bolge is
                            ' not consulted. A value of 200 returns Bx with ConstantValue
                            ' unchanged.
                            Select Case potans_L3
                                Case 50
                                    potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLk
                                    ConstantValue = 55
                                Case 100
                                    potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLL
                                    ConstantValue = 74
                                Case 150
                                    potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLl
                                    ConstantValue = 94
                            End Select

                        Else
                            ' With the flag False, 50 gives 129 for any bolge. Values 100 to 200
                            ' give 176, where only bolge 3 changes the suffix and a bolge outside
                            ' 1 to 5 sets nothing.
                            Select Case potans_L3
                                Case 50
                                    potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLk
                                    ConstantValue = 129
                                Case 100, 150, 200
                                    Select Case bolge
                                        Case 1, 2
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLL
                                            ConstantValue = 176
                                        Case 3
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLM
                                            ConstantValue = 176
                                        Case 4, 5
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLL
                                            ConstantValue = 176
                                    End Select
                            End Select
                        End If

                    ' For corner and end poles the suffix is BLm for 50 and BLP for 100 to 200
                    ' across bolge 1 to 5. Here the suffix is set inside the bolge cases, so an
                    ' out-of-range bolge returns Bx.
                    Case ObjLib.direktasimatip.Köşe_direk, ObjLib.direktasimatip.sonlandırma
                        If og_iletken_kucuk_pigeon = True Then
                            Select Case potans_L3
                                Case 50
                                    Select Case bolge
                                        Case 1
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 8
                                            ScriptText = UiStrings.BLN
                                        Case 2
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 18
                                            ScriptText = UiStrings.BLn
                                        Case 3
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 23
                                            ScriptText = UiStrings.BLO
                                        Case 4, 5
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 34
                                            ScriptText = UiStrings.BLo
                                    End Select

                                Case 100, 150, 200
                                    Select Case bolge
                                        Case 1
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 15
                                            ScriptText = UiStrings.BLp
                                        Case 2
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 33
                                            ScriptText = UiStrings.BLQ
                                        Case 3
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 42
                                            ScriptText = UiStrings.BLq
                                        Case 4, 5
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 63
                                            ScriptText = UiStrings.BLR
                                    End Select
                            End Select

                        Else
                            ' Same layout as the True branch with larger ConstantValue numbers;
                            ' for example, 50 in bolge 2 gives 30 instead of 18.
                            Select Case potans_L3
                                Case 50
                                    Select Case bolge
                                        Case 1
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 14
                                            ScriptText = UiStrings.BLr
                                        Case 2
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 30
                                            ScriptText = UiStrings.BLS
                                        Case 3
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 33
                                            ScriptText = UiStrings.BLs
                                        Case 4, 5
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLm
                                            ConstantValue = 47
                                            ScriptText = UiStrings.BLT
                                    End Select

                                Case 100, 150, 200
                                    Select Case bolge
                                        Case 1
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 25
                                            ScriptText = UiStrings.BLt
                                        Case 2
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 55
                                            ScriptText = UiStrings.BLU
                                        Case 3
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 60
                                            ScriptText = UiStrings.BLu
                                        Case 4, 5
                                            potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLP
                                            ConstantValue = 86
                                            ScriptText = UiStrings.BLV
                                    End Select
                            End Select

                        End If
                    ' ayırma_direği ignores potans_L3 entirely. Its ConstantValue numbers equal
                    ' the corner table's 50 row for the same flag (8, 18, 23, 34 or 14, 30, 33,
                    ' 47).
                    Case ObjLib.direktasimatip.ayırma_direği
                            If og_iletken_kucuk_pigeon = True Then
                                Select Case bolge
                                    Case 1
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLv
                                        ConstantValue = 8
                                        ScriptText = UiStrings.BLW
                                    Case 2
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLv
                                        ConstantValue = 18
                                        ScriptText = UiStrings.BLw
                                    Case 3
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLv
                                        ConstantValue = 23
                                        ScriptText = UiStrings.BLX
                                    Case 4, 5
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLv
                                        ConstantValue = 34
                                        ScriptText = UiStrings.BLx
                                End Select
                            Else
                                Select Case bolge
                                    Case 1
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLv
                                        ConstantValue = 14
                                        ScriptText = UiStrings.BLY
                                    Case 2
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLv
                                        ConstantValue = 30
                                        ScriptText = UiStrings.BLy
                                    Case 3
                                        ' In the False table, bolge 3 is the only case with a
                                        ' different suffix, BLZ instead of BLv.
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLZ
                                        ConstantValue = 33
                                        ScriptText = UiStrings.BLz
                                    Case 4, 5
                                        potansonly = UiStrings.Bko & CStr(1) & UiStrings.GA & galvaniz & UiStrings.BLv
                                        ConstantValue = 47
                                        ScriptText = UiStrings.BlA
                                End Select
                            End If
                End Select

            ' A genel matched by neither case returns Bx directly and sets neither side value.
            Case Else
                Return UiStrings.Bx

        End Select

        ' potansonly can still be Bx here when a table matched direk_fonksiyonu but not potans_L3
        ' or bolge.
        Return potansonly

    End Function

 
End Class
End Namespace
