' Lists the model's points whose label starts with the typed text, and recenters the display on a
' point picked from that list. Each keystroke rebuilds the list with the label and the X, Y and Z
' of utmCoord. Selecting one row parses X and Y back from that row's text and takes their offset
' from the view center vm. The offset then moves either the map origin or the scene center, and
' the document is refreshed afterwards.
Imports ObjLib
Imports ObjLib.DocumentHost

Namespace Planlama
Public Class FormNoktaBul

    ''' <summary>
    ''' The list is cleared and rebuilt from scratch on every text change, so an empty or
    ''' whitespace-only search leaves it empty.
    ''' </summary>
    Private Sub SearchBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchBox.TextChanged
        ResultList.Items.Clear()

        ResultList.View = View.Details

        ResultList.FullRowSelect = True

        ' When Vts() reports zero, the map context is redrawn first if it exists; the search still
        ' runs either way.
        If ActiveDoc1.Model.Vts() = 0 Then
            If Not ActiveMainform1.MapCtx Is Nothing Then
                ActiveMainform1.MapCtx.Redraw()
            End If
        End If

        For Each nk As MapNokta In ActiveDoc1.Model.Nks

            ' Null entries in Nks are skipped rather than raising an error.
            If Not nk Is Nothing Then

                Dim ara As String = ""

                ara = SearchBox.Text.Trim()

                If ara <> "" Then

                    ' Case-sensitive prefix match on the trimmed text; Left returns the
                    ' whole label when it is shorter, which then cannot match a longer search.
                    Dim adi As String = Microsoft.VisualBasic.Left(nk.NoktaEnt.label, ara.Length)

                    If adi = ara Then
                        Dim list As New ListViewItem()

                        list.Text = nk.NoktaEnt.label
                        ' Subitem 1 holds X and subitem 2 holds Y, and the selection handler reads
                        ' them back by index, so this column order must stay.
                        list.SubItems.Add(nk.utmCoord.X)
                        list.SubItems.Add(nk.utmCoord.Y)
                        list.SubItems.Add(nk.utmCoord.Z)


                        ResultList.Items.Add(list)

                    End If


                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Only a single selected row recenters the display; with more than one selected, nothing
    ''' happens.
    ''' </summary>
    Private Sub ResultList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultList.SelectedIndexChanged
        Dim li As ListViewItem
        Dim vec As Vector
        Dim vmerkez, obo, obs, kk As Object
        Dim vdif As Vector
        Dim pt, TR As Object, UprTopLatitude, UprTopLongitude As Long

        If ResultList.SelectedItems.Count <= 1 Then
            Try

                ' When Bir() returns 4326, the offset is scaled by BBD and BKM, shifted by BBGN's
                ' OTL and EK, and sent to the map. Otherwise it moves the scene center instead.
                If ActiveDoc1.Bir() = 4326 Then

                    If ResultList.SelectedItems.Count > 0 Then

                        li = ResultList.SelectedItems(0)
                        ' Z is dropped, so only the point's X and Y position the view.
                        vec = New Vector(CDbl(li.SubItems(1).Text), CDbl(li.SubItems(2).Text), 0)
                        vmerkez = ActiveDoc1.Gorunum.Cm.vm
                        vdif = vec - CType(vmerkez, Vector)
                        obo = ActiveMainform1.Harita.BBGN
                        obs = ActiveMainform1.Harita.BBD
                        kk = ActiveMainform1.Harita.BKM


                        If ActiveDoc1.Bir() = 4326 Then
                            TR = ((vdif.X / obs) + obo.OTL) / 100000000
                            pt = ((vdif.Y / kk) + obo.EK) / 100000000


                            ' The two trailing Long variables are read after this call as the
                            ' map's new origin, and the map list and view are rebuilt from them.
                            ActiveMainform1.Harita.MapKayitNoktasiAl(pt, TR, ActiveMainform1.Harita.Zoom, UprTopLongitude, UprTopLatitude)

                            ActiveMainform1.Harita.OTL = UprTopLongitude
                            ActiveMainform1.Harita.OTLat = UprTopLatitude - 256

                            ActiveMainform1.Harita.ListeOlustur()

                            ActiveMainform1.Harita.BKDegistir()
                        End If


                    End If


                Else

                    If ResultList.SelectedItems.Count > 0 Then

                        li = ResultList.SelectedItems(0)
                        vec = New Vector(CDbl(li.SubItems(1).Text), CDbl(li.SubItems(2).Text), 0)
                        vmerkez = ActiveDoc1.Gorunum.Cm.vm
                        vdif = vec - CType(vmerkez, Vector)

                        ' The scene center is the negated offset: for example, point (500,300)
                        ' with vm at (100,100) gives an offset of (400,200) and a center of
                        ' (-400,-200).
                        ActiveDoc1.Sahne.Cm.Merkez = vdif * -1
                    End If
                End If
                ' Any exception above, such as unparsable text, skips these steps and is reported.
                ActiveDoc1.BKDegistir(False)
                ActiveDoc1.Redraw()
                ActiveDoc1.ResetIMapModel()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else

        End If

    End Sub

End Class
End Namespace
