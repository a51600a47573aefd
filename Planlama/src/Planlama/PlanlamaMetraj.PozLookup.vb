' Maps a main poz and a material poz to the material poz and assembly poz used in quantity
' takeoff, and draws one transport row of the estimate onto the kesif drawing surface. The drawing
' method uses the class-level cursor x_seviye/y_seviye and the shared _textFormat, so the rows
' come out in the order of the calls. It also passes the same values to metraj_excel_satir_ekle so
' the export matches the picture. Each lookup function returns its first matching case. Each one
' falls back to a price-book check for main pozes it does not list.
Imports App.Symbols
Imports Localization

Namespace Planlama
Partial Public Class PlanlamaMetraj

    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    ''' <summary>
    ''' Column x positions are sums of PlanningState widths, so changing any width moves every
    ''' column to its right. Each call moves y_seviye down by 25, or by 45 when the row label wraps.
    ''' </summary>
    Public Sub metraj_agacdirek_nakliye_yaz(ByVal SatirAdi As String, ByVal miktar As Double, ByVal bf As Double)
        'Kesif seviyesinde yazı yazar
        x_seviye = 10 + PlanningState.ItemIndex + 5 : y_seviye += 5
        _textFormat.Alignment = StringAlignment.Near
        ' A label narrower than PrimaryCount is drawn on one line at a point. A wider one wraps
        ' inside a box that is PrimaryCount-30 wide and 50 high.
        If gr_kesif.MeasureString(SatirAdi, PictureKesif.Font).Width < PlanningState.PrimaryCount Then
            gr_kesif.DrawString(SatirAdi, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        Else
            gr_kesif.DrawString(SatirAdi, PictureKesif.Font, Brushes.Black, New Rectangle(x_seviye, y_seviye, PlanningState.PrimaryCount - 30, 50), _textFormat)
            ' After a wrap, the numeric columns are drawn 20 lower. For example, with y_seviye=100
            ' the label starts at 105, the numbers go at 125 and the next row starts at 145.
            y_seviye += 20
        End If
        ' With far alignment, the point given is the right edge of the quantity column, so digits
        ' line up on the right.
        _textFormat.Alignment = StringAlignment.Far : x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + 5
        gr_kesif.DrawString(FormatNumber(miktar, 0, , , ).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        _textFormat.Alignment = StringAlignment.Center
        ' Half of ColumnCount is added so the centred unit text sits in the middle of its column.
        x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.SecondaryCount + PlanningState.ColumnCount / 2 + 9
        gr_kesif.DrawString(UiStrings.boH(), PictureKesif.Font, Brushes.Black, New Point(x_seviye, y_seviye), _textFormat)
        _textFormat.Alignment = StringAlignment.Far : x_seviye = PlanningState.ItemIndex + PlanningState.PrimaryCount + PlanningState.ColumnCount + PlanningState.SecondaryCount + PlanningState.ColumnIndex + PlanningState.DepthLimit + PlanningState.DepthIndex
        ' The unit factor bf has two decimals and is placed 5 past the right edge of its column.
        gr_kesif.DrawString(FormatNumber(bf, 2, , , ).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), _textFormat)
        x_seviye += PlanningState.EntryCount : _textFormat.Alignment = StringAlignment.Far
        ' Total = miktar*bf. For example, miktar=3 and bf=12.5 prints 37.50.
        gr_kesif.DrawString(FormatNumber(miktar * bf, 2, , , ).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), _textFormat)
        ' The same total is drawn again one GroupIndex further right, in a second total column.
        x_seviye += PlanningState.GroupIndex
        gr_kesif.DrawString(FormatNumber(miktar * bf, 2, , , ).ToString, PictureKesif.Font, Brushes.Black, New Point(x_seviye + 5, y_seviye), _textFormat)
        y_seviye += 20
        ' The values sent to the export mirror the drawn row: quantity, unit, bf and the total
        ' twice.
        metraj_excel_satir_ekle(PlanningState.CalculationMode, excelsatirbilgi.malzeme, UiStrings.Bx(), SatirAdi, miktar, UiStrings.boH(), 0, 0, bf, miktar * bf, miktar * bf, 0)
    End Sub
    ''' <summary>
    ''' poznoAna is normalised by replacing two marker strings with UiStrings.Bx() before matching.
    ''' Only the material value UiStrings.bnR() overrides the main poz.
    ''' </summary>
    Function GetPozmalzeme(ByVal poznoAna As String, ByVal poz_malzeme1 As String) As String
        Dim poznoAnaSade As String = poznoAna.Replace(UiStrings.jw(), UiStrings.Bx())
        poznoAnaSade = poznoAnaSade.Replace(UiStrings.bJr(), UiStrings.Bx())
        Select Case True
            Case poz_malzeme1 = UiStrings.bnR()
                Return UiStrings.boh()
        End Select
        ' In each nested Select, Case Else returns the same value as the first case. So only the
        ' second listed material gives a different result.
        Select Case poznoAnaSade
            Case UiStrings.aNt()
                Select Case poz_malzeme1
                    Case UiStrings.bKC()
                        Return UiStrings.bgV()
                    Case UiStrings.boI()
                        Return UiStrings.Jj()
                    Case Else
                        Return UiStrings.bgV()
                End Select
            Case UiStrings.bMP()
                Select Case poz_malzeme1
                    Case UiStrings.boi()
                        Return UiStrings.boj()
                    Case UiStrings.boJ()
                        Return UiStrings.boK()
                    Case Else
                        Return UiStrings.boj()
                End Select
            Case UiStrings.aNU()
                Select Case poz_malzeme1
                    Case UiStrings.bKc()
                        Return UiStrings.biv()
                    Case UiStrings.bok()
                        Return UiStrings.jL()
                    Case Else
                        Return UiStrings.biv()
                End Select
            Case UiStrings.Bsi()
                Select Case poz_malzeme1
                    Case UiStrings.bKD()
                        Return UiStrings.Bjs()
                    Case UiStrings.boL()
                        Return UiStrings.jX()
                    Case Else
                        Return UiStrings.Bjs()
                End Select
            Case UiStrings.bjC()
                Select Case poz_malzeme1
                    Case UiStrings.bKd()
                        Return UiStrings.Bjt()
                    Case UiStrings.bol()
                        Return UiStrings.bjx()
                    Case Else
                        Return UiStrings.Bjt()
                End Select
            Case UiStrings.blX()
                Return UiStrings.boM()
            Case UiStrings.blz()
                Return UiStrings.bom()
            ' For these two main pozes, the material poz is returned after its two marker strings
            ' are replaced.
            Case UiStrings.bjN(), UiStrings.Kj()
                poz_malzeme1 = poz_malzeme1.Replace(UiStrings.blx(), UiStrings.Bx())
                poz_malzeme1 = poz_malzeme1.Replace(UiStrings.bly(), UiStrings.Bx())
                Return poz_malzeme1
            Case UiStrings.blv()
                Return poz_malzeme1
            Case Else
                ' This is a late-bound call on the selected unit price book: it reads the property
                ' named by UiStrings.IY() and calls the method named by UiStrings.bS() with the
                ' material poz. A False result gives UiStrings.Bx(); otherwise the material poz
                ' passes through unchanged.
                If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY(), CallType.Get), UiStrings.bS(), CallType.Method, poz_malzeme1) = False Then Return UiStrings.Bx()
        End Select
        Return poz_malzeme1
    End Function
    ''' <summary>
    ''' poznoAna is matched as given, without the marker replacement GetPozmalzeme applies.
    ''' GenelTip, together with the CiftDirek and project-type flags of MetrajPozTip1, picks between
    ''' assembly variants.
    ''' </summary>
    Function GetPozMontaj(ByVal MetrajPozTip1 As MetrajPozTip, ByVal poznoAna As String, ByVal poz_malzeme As String, ByVal GenelTip As String) As String
        Dim kadroluuzunaralikli As Boolean = False
        Select Case True
            ' The material value UiStrings.bnR() is returned as itself here, whereas GetPozmalzeme
            ' maps it to UiStrings.boh().
            Case poz_malzeme = UiStrings.bnR()
                Return UiStrings.bnR()
        End Select
        Select Case poznoAna
            Case UiStrings.aNt() : Return poz_malzeme 'depolama poz nosunu değiştirme
            Case UiStrings.aNU()
                ' For these two main pozes, a GenelTip of UiStrings.gI() or UiStrings.gi() gives a
                ' fixed assembly poz; any other type keeps the material poz.
                Select Case GenelTip
                    Case UiStrings.gI(), UiStrings.gi()
                        Return UiStrings.bon()
                    Case Else : Return poz_malzeme
                End Select
            Case UiStrings.bjC()
                Select Case GenelTip
                    Case UiStrings.gI(), UiStrings.gi()
                        Return UiStrings.bon()
                    Case Else : Return poz_malzeme
                End Select
            Case UiStrings.blX() : Return UiStrings.boM()
            Case UiStrings.blz(), UiStrings.bOJ() : Return UiStrings.bom()
            Case UiStrings.bMn() : Return UiStrings.bom()
            Case UiStrings.bgu() : Return UiStrings.boO()
            Case UiStrings.boN() : Return UiStrings.boo()
            Case UiStrings.bjN(), UiStrings.Kj(), UiStrings.blp(), UiStrings.[is](), UiStrings.bLq(), UiStrings.bnp()
                If poz_malzeme.Contains(UiStrings.bly()) Then kadroluuzunaralikli = True
                poz_malzeme = poz_malzeme.Replace(UiStrings.blx(), UiStrings.Bx())
                poz_malzeme = poz_malzeme.Replace(UiStrings.bly(), UiStrings.Bx())
                ' The ElseIf chain is checked in order, so a material containing several markers
                ' takes the first branch that matches.
                If poz_malzeme.Contains(UiStrings.boP()) Then
                    poz_malzeme = poz_malzeme.Replace(UiStrings.bop(), UiStrings.Bx())
                    ' Only the text before the first hyphen is kept, then a suffix is appended.
                    ' For example, "X-12" becomes "X" followed by UiStrings.boQ(); a string with
                    ' no hyphen is kept whole.
                    Return poz_malzeme.Split("-"c)(0) & UiStrings.boQ()
                ElseIf poz_malzeme.Contains(UiStrings.boq()) Then
                    Return UiStrings.boO()
                ElseIf poz_malzeme.Contains(UiStrings.boR()) Then
                    Return UiStrings.boo()
                ElseIf poz_malzeme.Contains(UiStrings.bor()) Or poz_malzeme.Contains(UiStrings.boS()) Then
                    Return UiStrings.bOt()
                End If
                poz_malzeme = poz_malzeme.Replace(UiStrings.bos(), UiStrings.Bx())
                ' If no marker matched, the part before the first hyphen gets the UiStrings.boT()
                ' suffix.
                Return poz_malzeme.Split("-"c)(0) & UiStrings.boT()
            Case UiStrings.bih(), UiStrings.blQ(), UiStrings.blq(), UiStrings.big(), UiStrings.blR(), UiStrings.bMM()
                Return UiStrings.boO()
            Case UiStrings.KX(), UiStrings.Kx(), UiStrings.KY(), UiStrings.Ky(), UiStrings.KZ(), UiStrings.Kz(),
                 UiStrings.kA(), UiStrings.ka(), UiStrings.kB(), UiStrings.kb(), UiStrings.kC(), UiStrings.kc(),
                 UiStrings.kD(), UiStrings.kd(), UiStrings.kE(), UiStrings.ke(), UiStrings.kF(), UiStrings.kf(),
                 UiStrings.kG(), UiStrings.kg(), UiStrings.blr(), UiStrings.BKp(), UiStrings.blS()
                ' A double pole gives UiStrings.boo(). Otherwise, a project-type value of 0 gives
                ' UiStrings.bot(), and any other value gives UiStrings.boU().
                If Not MetrajPozTip1.CiftDirek Then
                    If MetrajPozTip1.ProjeTipi_Musterek_or_UzunAralikli = 0 Then
                        Return UiStrings.bot()
                    Else
                        Return UiStrings.boU()
                    End If
                Else
                    Return UiStrings.boo()
                End If
            Case UiStrings.blv()
                If MetrajPozTip1.CiftDirek Then kadroluuzunaralikli = True
                poz_malzeme = poz_malzeme.Replace(UiStrings.blx(), UiStrings.Bx())
                poz_malzeme = poz_malzeme.Replace(UiStrings.bly(), UiStrings.Bx())
                ' GenelTip and the double-pole flag together select one of four fixed assembly
                ' pozes.
                Select Case GenelTip
                    Case UiStrings.gI(), UiStrings.gi()
                        If Not kadroluuzunaralikli Then
                            Return UiStrings.bou()
                        Else
                            Return UiStrings.boV()
                        End If
                    Case Else
                        If Not kadroluuzunaralikli Then
                            Return UiStrings.bov()
                        Else
                            Return UiStrings.boW()
                        End If
                End Select
            Case Else
                ' This uses the same price-book check as GetPozmalzeme. A False result gives
                ' UiStrings.Bx().
                If CallByName(CallByName(classplanlama.SecilenBirimFiyatKitabi, UiStrings.IY(), CallType.Get), UiStrings.bS(), CallType.Method, poz_malzeme) = False Then Return UiStrings.Bx()
        End Select
        ' Only the Case Else path reaches this line, and only after the price book accepted the
        ' material poz.
        GetPozMontaj = poz_malzeme
    End Function
End Class
End Namespace
