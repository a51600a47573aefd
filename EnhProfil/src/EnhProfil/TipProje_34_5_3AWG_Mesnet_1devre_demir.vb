' Derives foundation dimensions for a Direk from the temel tables declared in the other part of
' this class, chosen by carrier type and by TemelZeminTip. The dimensions are returned as one
' string joined with TextResources separators. For enhAGermeSol and enhPStandartDirek on enhAgir
' or enhNormal soil, a row must match both the height and the span aw. Other types match height
' only, and enhTDirek matches DirekTepeKuvveti instead. Direk1.TemelCinsi is set to enhBlg2Usuli
' or enhBlg3Usuli on most successful paths. The remaining functions return fixed TextResources
' texts.
Imports ObjLib
Imports ProjectText
Namespace EnhProfil
Partial Public Class TipProje_34_5_3AWG_Mesnet_1devre_demir
    Public Function GetTemelOlculeri(ByVal aw As Double, ByVal Direk1 As Direk) As String

        If Direk1.Direktasiyicitip = direktasimatip.enhTerminal Then Return TextResources.dK

        ' A type outside the cases below, or a soil kind other than the three, leaves tablo
        ' Nothing, and dK is returned.
        Dim tablo As Double(,) = Nothing

        Select Case Direk1.Direktasiyicitip
            Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                Select Case Direk1.TemelZeminTip
                    Case enhZeminTip.enhAgir
                        tablo = temelTasiyiciAgir
                    Case enhZeminTip.enhNormal
                        tablo = temelTasiyiciNormal
                    Case enhZeminTip.enhYumusak
                        tablo = temelTasiyiciYumusak
                End Select

            Case direktasimatip.enhADurdurucuSol, direktasimatip.enhPDurdurucu
                Select Case Direk1.TemelZeminTip
                    Case enhZeminTip.enhAgir
                        tablo = temelDurdurucuAgir
                    Case enhZeminTip.enhNormal
                        tablo = temelDurdurucuNormal
                    Case enhZeminTip.enhYumusak
                        tablo = temelDurdurucuYumusak
                End Select


            Case direktasimatip.enhNihayetDirek
                Select Case Direk1.TemelZeminTip
                    Case enhZeminTip.enhAgir
                        tablo = temelNihayetAgir
                    Case enhZeminTip.enhNormal
                        tablo = temelNihayetNormal
                    Case enhZeminTip.enhYumusak
                        tablo = temelNihayetYumusak
                End Select

            Case direktasimatip.enhZaviyeDirek
                Select Case Direk1.TemelZeminTip
                    Case enhZeminTip.enhAgir
                        tablo = temelZaviyeAgir
                    Case enhZeminTip.enhNormal
                        tablo = temelZaviyeNormal
                    Case enhZeminTip.enhYumusak
                        tablo = temelZaviyeYumusak
                End Select


            Case direktasimatip.enhTDirek
                tablo = temelTDirek


        End Select

        If tablo Is Nothing Then Return TextResources.dK

        ' Rows are scanned from the top and the first match returns. Running past the last row
        ' returns dK and leaves TemelCinsi unchanged.
        For i = 0 To UBound(tablo, 1)
            Dim boy As Integer = tablo(i, 0)
            Select Case Direk1.Direktasiyicitip
                Case direktasimatip.enhAGermeSol, direktasimatip.enhPStandartDirek
                    Select Case Direk1.TemelZeminTip
                        Case enhZeminTip.enhAgir, enhZeminTip.enhNormal
                            ' Needs both the height and an aw within column 3. Example: height 12
                            ' and aw 190 on enhNormal skip the 117 row and return from the 200
                            ' row, printing 1, 1 and 1.1.
                            If Direk1.DirekBoyu = boy AndAlso aw <= tablo(i, 3) Then
                                Direk1.TemelCinsi = enhTemelCinsi.enhBlg2Usuli
                                Return tablo(i, 2) & TextResources.Er & tablo(i, 2) & TextResources.ks & tablo(i, 1) & TextResources.kT
                            End If
                        ' enhYumusak returns from the first row without checking height.
                        ' temelTasiyiciYumusak has one row with no height column, so its values
                        ' print in column order 2, 2, 3, 3, 0, 1.
                        Case Else
                            Direk1.TemelCinsi = enhTemelCinsi.enhBlg3Usuli
                            Return tablo(i, 2) & TextResources.Er & tablo(i, 2) & TextResources.Er & tablo(i, 3) & TextResources.Er & tablo(i, 3) & TextResources.Er & tablo(i, 0) & TextResources.Er & tablo(i, 1)
                    End Select

                Case direktasimatip.enhTDirek
                    ' Matched on DirekTepeKuvveti, not height, and TemelCinsi is not set on this
                    ' path.
                    If boy = Direk1.DirekTepeKuvveti Then
                        Return tablo(i, 1) & TextResources.Er & tablo(i, 2) & TextResources.Er & tablo(i, 3) & TextResources.Er & tablo(i, 4)
                    End If

                Case Else
                    If Direk1.DirekBoyu = boy Then
                        Select Case Direk1.TemelZeminTip
                            Case enhZeminTip.enhAgir, enhZeminTip.enhNormal
                                Direk1.TemelCinsi = enhTemelCinsi.enhBlg2Usuli
                                Return tablo(i, 2) & TextResources.Er & tablo(i, 2) & TextResources.ks & tablo(i, 1) & TextResources.kT
                            ' enhYumusak rows print columns 3, 3, 4, 4, 1, 2. For example, the 16
                            ' row of temelDurdurucuYumusak gives 1.4, 1.4, 2.1, 2.1, 1.9, 0.5.
                            Case Else
                                Direk1.TemelCinsi = enhTemelCinsi.enhBlg3Usuli
                                Return tablo(i, 3) & TextResources.Er & tablo(i, 3) & TextResources.Er & tablo(i, 4) & TextResources.Er & tablo(i, 4) & TextResources.Er & tablo(i, 1) & TextResources.Er & tablo(i, 2)
                        End Select
                    End If
            End Select
        Next

        Return TextResources.dK
    End Function

    ''' <summary>
    ''' Any soil kind other than the three listed gets the same text as enhAgir.
    ''' </summary>
    Public Function PropGetTemelTipiString(ByVal direk1 As Direk) As String
        Select Case direk1.TemelZeminTip
            Case enhZeminTip.enhAgir
                Return TextResources.IY
            Case enhZeminTip.enhNormal
                Return TextResources.jn
            Case enhZeminTip.enhYumusak
                Return TextResources.jO
            Case Else
                Return TextResources.IY
        End Select
    End Function

    ''' <summary>
    ''' These two return fixed TextResources texts that do not depend on any Direk.
    ''' </summary>
    Function PropGetTemelTipleri() As String
        Return TextResources.kt
    End Function
    Function PropgetDirekMalzeme() As String
        Return TextResources.kU
    End Function


End Class
End Namespace
