' Locates a block and turns rows of a tab-separated text file into quantity entries.
' FindNearbyBlock scans entities on visible, unfrozen, unlocked layers for the first
' planlama_direk block lying near either of two points. ProcessEstimateRows builds a file path
' from a folder kept in the application settings plus two parts of yol. It reads the file line by
' line and passes each qualifying row to ProcessPosition or PlanningState.AddMeasurementItems. The
' values k, sat_eksen1 and yol(2) can change while the rows are read, and later rows see those
' changes. The two methods do not call each other here.
Imports ObjLib
Imports System.IO
Imports System.Math
Imports Localization

Namespace App.Symbols
Partial Friend Module EntityExporter

    ''' <summary>
    ''' Returns the first match in layer and entity order, testing p1 before p2 for each block. The
    ''' same BOundingBox.Width bounds both the X and the Y distance, and the comparison is strict.
    ''' Example: origin (10,10), width 2 and p1 (11,11.5) give dx 1 and dy 1.5, both below 2, so the
    ''' block is returned.
    ''' </summary>
    Public Function FindNearbyBlock(p1 As Vector, p2 As Vector) As BlockInsert
        ' The layer collection is reached through two late-bound property reads whose names come
        ' from UiStrings.
        For Each asd As Layers In CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get).Layers
            If asd.IsVisible And Not asd.isFrozen And Not asd.IsLocked Then
                For Each objh In asd.CollectionEntities
                    ' Each item of CollectionEntities is an IntPtr that is turned back into its
                    ' GCHandle so the entity object can be read.
                    Dim targetObject = Runtime.InteropServices.GCHandle.FromIntPtr(objh)
                    Dim ent As Entity = targetObject.Target
                    If ent.TypeAlt = EntityType.planlama_direk Then
                        Dim b As BlockInsert = CType(ent, BlockInsert)
                        If Abs(b.Origin.X - p1.X) < b.BOundingBox.Width AndAlso Abs(b.Origin.Y - p1.Y) < b.BOundingBox.Width Then
                            Return b
                        ElseIf Abs(b.Origin.X - p2.X) < b.BOundingBox.Width AndAlso Abs(b.Origin.Y - p2.Y) < b.BOundingBox.Width Then
                            Return b
                        End If
                    End If
                Next
            End If
        Next
        ' Nothing means no qualifying block sat near either point on any usable layer.
        Return Nothing
    End Function

    Public Sub ProcessEstimateRows(ByVal yol As String(), ByVal hesapla As HesaplaTipi, ByVal k As Double, ByVal sat_eksen1 As String, ByVal kutle_adi As String)


        ' The folder that holds the text files is read from the stored application settings.
        Dim hesapla_ayar = GetSetting(appname:=UiStrings.bv(), section:=UiStrings.bW(), key:=UiStrings.bw())

        ' A yol with a single element does nothing; otherwise at least three elements are needed
        ' because yol(1) and yol(2) are read.
        If Not yol.Count = 1 Then
            Dim k1 As Double = 1
            ' Example: a folder F, yol(1) " 12-A " and yol(2) "X_Y" give F\12_XiY.txt.
            Dim sln As String = hesapla_ayar & "\" & yol(1).Trim.Split("-"c)(0) & "_" & yol(2).Trim.Replace("Ä°", "I").Replace("_", "i") & ".txt"
            If File.Exists(sln) Then
                ' The file is read as UTF-8, and the Try makes sure the reader is closed even if a
                ' conversion below throws.
                Dim gelen As StreamReader = My.Computer.FileSystem.OpenTextFileReader(sln, System.Text.Encoding.UTF8)
                Try

                ' The number before the first "-" in yol(1) is parsed once and is used later by
                ' the Kj case. A non-numeric value throws before any row is read.
                Dim katsayi As Integer = CInt(yol(1).Split("-"c)(0))
                ' Both branches jump to the Peek check, so reading starts only if the file has
                ' data. A katsayi above 10 forces k to 1000 for every row, so k/1000 becomes 1.
                If katsayi <= 10 Then
                    GoTo buraya1
                Else
                    k = 1000
                    GoTo buraya1
                End If
buraya:
                ' In VB, comparing a string with Nothing treats Nothing as empty, so both
                ' end-of-stream and blank lines are skipped.
                Dim yz As String = gelen.ReadLine

                If Not yz = Nothing Then
                    Dim ar = yz.Split(ChrW(9))
                    ' When the first column is empty, sat_eksen1 keeps the value from an earlier
                    ' row, or the caller's value, so rows inherit their group. One trailing ">" is
                    ' stripped.
                    If ar(0) <> "" Then
                        sat_eksen1 = ar(0).Trim
                        If Right(sat_eksen1, 1) = ">" Then
                            sat_eksen1 = Left(sat_eksen1, sat_eksen1.Length - 1).Trim
                        End If
                    End If

                    ' Only rows with at least eight columns and a non-empty eighth column produce
                    ' output.
                    If ar.Count > 7 AndAlso ar(7) <> "" Then
                        ' For the listed upper-cased file names, k is forced to 1000, and that
                        ' value stays in place for the rows after this one.
                        Dim dosya_adi As String = System.IO.Path.GetFileNameWithoutExtension(sln).ToUpper
                        Select Case dosya_adi
                            Case "AR_DUVAR_CS", "AR_DOSEME_CS", UiStrings.bjA(), UiStrings.bja()
                                k = 1000
                        End Select
                        ar(1) = ar(1).Trim

                        ' Every trailing ">" is removed from the description column, not just one.
                        While Right(ar(1), 1) = ">"
                            ar(1) = Left(ar(1), ar(1).Length - 1)
                        End While

                        ' The eighth column is converted using the current culture and is the
                        ' default quantity for the cases below.
                        k1 = CType(ar(7), Double)
                        ar(1) = ar(1).Replace("m2", "")

                        Select Case sat_eksen1
                            Case UiStrings.bjb()
                                ' The number after the first comma, up to its first space, is read
                                ' with ">" turned into ".". Example: " 2>5 Y" gives 2.5, so an
                                ' eighth column of 10 yields k1 4, and with k 1000 the factor
                                ' passed is 4.
                                Dim d1 = CType(ar(1).Split(",")(1).Trim.Split(" "c)(0).Replace(">", "."), Double)
                                k1 = Math.Round(k1 / d1, 2)
                                ProcessPosition(sat_eksen1, ar(1), 1, k1 * k / 1000, hesapla, kutle_adi, 0)

                            ' The description is dropped, and the suffix added to the name depends
                            ' on whether the row mentions "Eleman".
                            Case "AR_TAS_DOLGU_CS", "AR_TAS_DOLGU_SILME_CS"
                                If ar(1).Contains("Eleman") Then
                                    ProcessPosition(sat_eksen1 & UiStrings.jw(), "", 1, k1 * k / 1000, hesapla, kutle_adi, 0)
                                Else
                                    ProcessPosition(sat_eksen1 & UiStrings.bJr(), "", 1, k1 * k / 1000, hesapla, kutle_adi, 0)
                                End If
                            Case "AR_UNITE_TASIMA"
                                If ar(1).Contains("Kaplin") Then
                                    ' The first argument embeds k1 as text. Example: k1 4 gives
                                    ' "11 mm4e".
                                    PlanningState.AddMeasurementItems("11 mm" & k1 & "e", sat_eksen1 & UiStrings.jw(), 1 * k / 1000, False, True, hesapla, "", "", kutle_adi)
                                Else
                                    PlanningState.AddMeasurementItems("11 mm" & k1 & "e", sat_eksen1 & UiStrings.bJr(), 1 * k / 1000, False, True, hesapla, "", "", kutle_adi)
                                End If

                            Case UiStrings.iJ(), UiStrings.ij()
                                ' The multiplier starts at 3 and becomes 6 or 12 only for the
                                ' yol(2) values listed below. Any other value keeps 3.
                                k1 = 3
                                Select Case yol(2)
                                    Case UiStrings.bjE()
                                        k1 = 3
                                    Case UiStrings.bGn()
                                        k1 = 3
                                    Case UiStrings.bGO()
                                        k1 = 3
                                    Case UiStrings.bje()
                                        k1 = 3
                                    Case UiStrings.bjF()
                                        k1 = 3
                                    Case UiStrings.bjf()
                                        k1 = 3
                                    Case UiStrings.bjG()
                                        k1 = 3
                                    Case UiStrings.bjg()
                                        k1 = 6
                                    Case UiStrings.bjH()
                                        k1 = 6
                                    Case UiStrings.bGr()
                                        k1 = 3
                                    Case UiStrings.bGS()
                                        k1 = 3
                                    Case UiStrings.bGs()
                                        k1 = 6
                                    Case UiStrings.bGT()
                                        k1 = 6
                                    Case UiStrings.bGt()
                                        k1 = 12
                                    Case UiStrings.bGU()
                                        k1 = 12
                                    Case UiStrings.bGu()
                                        k1 = 12
                                    Case UiStrings.bGV()
                                        k1 = 12
                                End Select
                                ' Unlike the other branches, k is passed here without being
                                ' divided by 1000.
                                ProcessPosition(sat_eksen1, ar(1), k1, k, hesapla, kutle_adi, 0)

                            Case UiStrings.ik()
                                k1 = 3
                                ' Because yol is an array, changing yol(2) here changes the
                                ' caller's element and the value every later row sees.
                                If yol(2).Contains("I") Then
                                    yol(2) = yol(2).Replace("I", "Ä°")
                                End If
                                ' yol(2) is reduced to the first of these values it contains,
                                ' checked in this order, so the Select below can match it exactly.
                                If yol(2).Contains(UiStrings.bjh()) Then
                                    yol(2) = UiStrings.bjh()
                                ElseIf yol(2).Contains(UiStrings.bjI()) Then
                                    yol(2) = UiStrings.bjI()
                                ElseIf yol(2).Contains(UiStrings.bji()) Then
                                    yol(2) = UiStrings.bji()
                                ElseIf yol(2).Contains(UiStrings.bjJ()) Then
                                    yol(2) = UiStrings.bjJ()
                                ElseIf yol(2).Contains(UiStrings.bjj()) Then
                                    yol(2) = UiStrings.bjj()
                                ElseIf yol(2).Contains(UiStrings.bjK()) Then
                                    yol(2) = UiStrings.bjK()
                                End If
                                ' A multiplier is picked from yol(2), falling to 1 when the
                                ' description contains one of the marker strings. An unmatched
                                ' yol(2) keeps 3.
                                Select Case yol(2)
                                    Case UiStrings.bjh()
                                        k1 = 5
                                    Case UiStrings.bjI()
                                        k1 = 4
                                    Case UiStrings.bji()
                                        If ar(1).Contains(UiStrings.hF()) Then
                                            k1 = 1
                                        Else
                                            k1 = 4
                                        End If
                                    Case UiStrings.bjJ()
                                        If ar(1).Contains(UiStrings.hf()) Then
                                            k1 = 1
                                        Else
                                            k1 = 3
                                        End If
                                    Case UiStrings.bjj()
                                        If ar(1).Contains(UiStrings.hf()) Then
                                            k1 = 1
                                        ElseIf ar(1).Contains(UiStrings.hF()) Then
                                            k1 = 1
                                        Else
                                            k1 = 3
                                        End If
                                    Case UiStrings.bjK()
                                        If ar(1).Contains(UiStrings.bjk()) Then
                                            k1 = 1
                                        ElseIf ar(1).Contains(UiStrings.hF()) Then
                                            k1 = 1
                                        Else
                                            k1 = 3
                                        End If
                                End Select
                                ProcessPosition(sat_eksen1, ar(1), k1, k, hesapla, kutle_adi, 0)

                            Case UiStrings.Kj()
                                Dim birinci As Boolean = False
                                ' birinci is true only for files whose yol(1) number is exactly 1,
                                ' and it picks the name passed in the branches below.
                                If katsayi = 1 Then
                                    birinci = True
                                End If
                                ' For these file names, the row is passed through with its own
                                ' description and eighth-column quantity; otherwise a fixed
                                ' description is chosen by whether bjl appears.
                                If dosya_adi = UiStrings.bja() OrElse dosya_adi = UiStrings.bjL() Then
                                    ProcessPosition(sat_eksen1, ar(1), CType(ar(7), Double), k / 1000, hesapla, kutle_adi, 0)
                                ElseIf Not ar(1).Contains(UiStrings.bjl()) Then
                                    If Not birinci Then
                                        ProcessPosition(UiStrings.bgu(), UiStrings.bjM(), k1, k / 1000, hesapla, kutle_adi, 0)
                                    Else
                                        ProcessPosition(UiStrings.[is](), UiStrings.bjM(), k1, k / 1000, hesapla, kutle_adi, 0)
                                    End If
                                Else
                                    If Not birinci Then
                                        ProcessPosition(UiStrings.bgu(), UiStrings.bjm(), k1, k / 1000, hesapla, kutle_adi, 0)
                                    Else
                                        ProcessPosition(UiStrings.Kj(), UiStrings.bjm(), k1, k / 1000, hesapla, kutle_adi, 0)
                                    End If
                                End If

                            Case Else
                                ' Every other group passes its row with the eighth-column quantity
                                ' and factor k/1000. Example: katsayi 12 gives factor 1.
                                k1 = CType(ar(7), Double)
                                ProcessPosition(sat_eksen1, ar(1), k1, k / 1000, hesapla, kutle_adi, 0)
                        End Select

                    End If
                End If

buraya1:
                ' Loops until the stream is exhausted. The reader is closed in the Finally block,
                ' including when an exception occurs while reading.
                If gelen.Peek >= 0 Then
                    GoTo buraya
                End If
                Finally
                gelen.Close()
                End Try
            Else
                ' When the file is missing, the user is shown its full path and nothing is
                ' processed.
                MsgBox(sln & " dosyası bulunamadı")
            End If
        End If

    End Sub


End Module
End Namespace
