' Reads comma-separated point rows typed into TextBox4, gives each row a label not yet used by
' point entities on visible, unfrozen layers, converts its x and y from the source system chosen
' in MevcutCoord to the document's projection code when that code is non-zero, and creates point
' entities from the results. The Load handler fills the form's defaults. Button1 imports in two
' passes: it first parses and converts every row into index-aligned lists of labels and vectors,
' then builds the entities from them. Both EPSG fields are set by Button1 and copied onto each new
' point.
Imports Localization
Imports ObjLib

Namespace Planlama
Public Class FormNoktaEkle

#Region "Ozel"   ' ozel değişken tanımlamaları

    ''' <summary>
    ''' Set at the start of Button1_Click from the document's projection code. Zero means no
    ''' conversion is done and the typed values are kept.
    ''' </summary>
    Private hedefEPSG As Integer
    ''' <summary>
    ''' Parsed from the text before the first colon of the MevcutCoord selection, so a selection
    ''' starting "5254:" gives 5254. CInt throws if that part is not numeric.
    ''' </summary>
    Private kaynakEPSG As Integer

#End Region

    ''' <summary>
    ''' Index 2 of ComboFormat is the label,y,x,z layout in Button1. YeniKoordinat is disabled, so
    ''' it only displays the group of the document's projection code.
    ''' </summary>
    Private Sub FormNoktaEkle_Load(sender As Object, e As EventArgs) Handles Me.Load
        MevcutCoord.SelectedIndex = 0
        YeniKoordinat.Enabled = False
        ComboFormat.Enabled = True
        ComboFormat.SelectedIndex = 2   ' tüm değerler ile 

        ' Groups projection codes into YeniKoordinat entries: 0 maps to 0, 4326 to 1, 23035–23038
        ' to 2, 5253–5259 to 3 and 2319–2325 to 4. Any other code leaves the selection as it was.
        Select Case CInt(DocumentHost.ActiveDoc1.Prj_des)
            Case 0
                YeniKoordinat.SelectedIndex = 0
            Case 4326
                YeniKoordinat.SelectedIndex = 1
            Case 23035
                YeniKoordinat.SelectedIndex = 2
            Case 23036
                YeniKoordinat.SelectedIndex = 2
            Case 23037
                YeniKoordinat.SelectedIndex = 2
            Case 23038
                YeniKoordinat.SelectedIndex = 2
            Case 5253
                YeniKoordinat.SelectedIndex = 3
            Case 5254
                YeniKoordinat.SelectedIndex = 3
            Case 5255
                YeniKoordinat.SelectedIndex = 3
            Case 5256
                YeniKoordinat.SelectedIndex = 3
            Case 5257
                YeniKoordinat.SelectedIndex = 3
            Case 5258
                YeniKoordinat.SelectedIndex = 3
            Case 5259
                YeniKoordinat.SelectedIndex = 3

            Case 2319
                YeniKoordinat.SelectedIndex = 4
            Case 2320
                YeniKoordinat.SelectedIndex = 4
            Case 2321
                YeniKoordinat.SelectedIndex = 4
            Case 2322
                YeniKoordinat.SelectedIndex = 4
            Case 2323
                YeniKoordinat.SelectedIndex = 4
            Case 2324
                YeniKoordinat.SelectedIndex = 4
            Case 2325
                YeniKoordinat.SelectedIndex = 4
        End Select


    End Sub
    ''' <summary>
    ''' A malformed row, an unknown format or a failed conversion shows a message and leaves through
    ''' Exit Sub before the second loop. In that case no point from the batch is created.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' 1. satırlardaki kordinatları okunacak

        Dim outKoor As New Generic.List(Of Vector)
        ' noktaIsmi holds every label already taken, both existing ones and those given to earlier
        ' rows. noktaetiketleri holds only the labels of the new points, kept at the same index as
        ' outKoor.
        Dim noktaIsmi As New Generic.List(Of String)
        Dim noktaetiketleri As New Generic.List(Of String)


        noktaIsmi.Clear()
        noktaetiketleri.Clear()

        kaynakEPSG = CInt(MevcutCoord.Text.Split(":")(0))
        hedefEPSG = CInt(DocumentHost.ActiveDoc1.Prj_des)

        ' mevcut verilerin etiketleri kontrol ediliyor 
        Dim label As String = UiStrings.Bx()
        ' Entities are stored as GCHandle pointers, so each one is turned back into its object
        ' through FromIntPtr before its type is checked.
        For Each lay As Layers In CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get), UiStrings.DA(), CallType.Get)
            If lay.IsVisible = True And lay.isFrozen = False Then
                For Each entHandle As IntPtr In lay.CollectionEntities
                    Dim entPointer As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(entHandle)
                    Dim ent As Entity = entPointer.Target
                    Select Case ent.Type
                        Case EntityType.Point ' artık noktalar için kullanılıyor 
                            Dim pnt As PointEnt = CType(ent, PointEnt)
                            If pnt.label <> UiStrings.Bx() Then ' varsayılan etiket boş olduğunda kabul etme
                                ' A repeated existing label is renamed on the entity itself by
                                ' appending a separator and a random number. Later rows are then
                                ' checked against the renamed label.
                                If noktaIsmi.Contains(pnt.label) Then
                                    pnt.label = pnt.label & UiStrings.cy() & Math.Abs(Int(Rnd() * 234567))   ' değişmiş olan değeri verir

                                End If
                                noktaIsmi.Add(pnt.label)
                            End If
                    End Select
                Next
            End If
        Next


        ' noktalar okunuyor 
        For i As Double = 0 To Val(TextBox4.Lines.Count) - 1
            ' Each line is split on commas. The format index decides how many columns are required
            ' and which column feeds x, y and z.
            Dim satirverisi As String = TextBox4.Lines(i).ToString
            If satirverisi.Trim = UiStrings.Bx() Then Continue For   ' boş satır ise atla
            Dim sut() As String = satirverisi.Split(",")

            ' default etiket bos olduğunda boş gelmesini sağlıyor 

            label = UiStrings.Bx()
            Dim posx As String = UiStrings.Bx()
            Dim posy As String = UiStrings.Bx()
            Dim posz As String = UiStrings.Bx()


            ' Formats 0 and 1 need three columns and get generated labels. Formats 2 and 3 need
            ' four columns and use column 0 as the label stem. The y-first layouts swap columns so
            ' that posx always receives the x value.
            Select Case ComboFormat.SelectedIndex
                Case 0   ' y,x,z
                    If sut.Count <> 3 Then
                        MsgBox(satirverisi & UiStrings.aSI())
                        Exit Sub
                    Else
                        ' Counts up from 0 until a label is not in noktaIsmi. For example, if
                        ' suffixes 0 and 1 are taken, suffix 2 is used.
                        Dim bulunduaNormal As Boolean = True
                        Dim i3 As Integer = 0
                        While bulunduaNormal = True
                            label = UiStrings.aSi() & i3
                            If noktaIsmi.Contains(label) = False Then
                                bulunduaNormal = False
                                Exit While
                            End If
                            i3 += 1
                        End While
                    End If
                    ' Replaces every occurrence of FB with Fe in each coordinate string before the
                    ' strings are turned into Double values below.
                    posx = sut(1).Replace(UiStrings.FB(), UiStrings.Fe())
                    posy = sut(0).Replace(UiStrings.FB(), UiStrings.Fe())
                    posz = sut(2).Replace(UiStrings.FB(), UiStrings.Fe())
                Case 1 ' x , y, z
                    If sut.Count <> 3 Then
                        MsgBox(satirverisi & UiStrings.aSI())
                        Exit Sub
                    Else
                        Dim bulunduaNormal As Boolean = True
                        Dim i3 As Integer = 0
                        While bulunduaNormal = True
                            label = UiStrings.aSi() & i3
                            If noktaIsmi.Contains(label) = False Then
                                bulunduaNormal = False
                                Exit While
                            End If
                            i3 += 1
                        End While
                    End If
                    posx = sut(0).Replace(UiStrings.FB(), UiStrings.Fe())
                    posy = sut(1).Replace(UiStrings.FB(), UiStrings.Fe())
                    posz = sut(2).Replace(UiStrings.FB(), UiStrings.Fe())
                Case 2   ' label , y,x,z
                    If sut.Count <> 4 Then
                        MsgBox(satirverisi & UiStrings.aSI())
                        Exit Sub
                    Else
                        Dim bulunduaNormal As Boolean = True
                        Dim i3 As Integer = 0
                        While bulunduaNormal = True
                            ' Even a label that is unique in the row gets the separator and a
                            ' counter, so the first free result is the column value followed by
                            ' the separator and 0.
                            label = sut(0) & UiStrings.cy() & i3
                            If noktaIsmi.Contains(label) = False Then
                                bulunduaNormal = False
                                Exit While
                            End If
                            i3 += 1
                        End While
                    End If

                    posx = sut(2).Replace(UiStrings.FB(), UiStrings.Fe())
                    posy = sut(1).Replace(UiStrings.FB(), UiStrings.Fe())
                    posz = sut(3).Replace(UiStrings.FB(), UiStrings.Fe())
                Case 3  ' label , x,y,z
                    If sut.Count <> 4 Then
                        MsgBox(satirverisi & UiStrings.aSI())
                        Exit Sub
                    Else
                        Dim bulunduaNormal As Boolean = True
                        Dim i3 As Integer = 0
                        While bulunduaNormal = True
                            label = sut(0) & UiStrings.cy() & i3
                            If noktaIsmi.Contains(label) = False Then
                                bulunduaNormal = False
                                Exit While
                            End If
                            i3 += 1
                        End While
                    End If
                    posx = sut(1).Replace(UiStrings.FB(), UiStrings.Fe())
                    posy = sut(2).Replace(UiStrings.FB(), UiStrings.Fe())
                    posz = sut(3).Replace(UiStrings.FB(), UiStrings.Fe())
                Case Else
                    MsgBox(UiStrings.aSJ(), vbOKOnly)
                    Exit Sub
            End Select
            noktaIsmi.Add(label)   ' sonraki noktalar aynı etiketi almasın

            ' The String values are converted to Double implicitly here, so a non-numeric value
            ' throws instead of showing a message.
            Dim posxy() As Double = {posx, posy}
            Dim poszDizi() As Double = {posz}

            ' dönüşümler yapılıyor 
            If hedefEPSG <> 0 Then

                ' Only x and y are used from the result. The stored z is the typed value, not a
                ' converted height.
                Dim npos() As Double = coord_ozel.ConvertCoord(kaynakEPSG, hedefEPSG, posxy, poszDizi)

                ' A NaN x is treated as a failed conversion, and the message names the chosen
                ' source system.
                If Double.IsNaN(npos(0)) Then
                    MsgBox(UiStrings.aSj() & MevcutCoord.Text & UiStrings.aSK())
                    Exit Sub
                End If
                noktaetiketleri.Add(label)
                outKoor.Add(New Vector(npos(0), npos(1), CDbl(posz)))
            Else
                noktaetiketleri.Add(label)
                outKoor.Add(New Vector(CDbl(posx), CDbl(posy), CDbl(posz)))
            End If
        Next
        ' The count is reported before any entity is created.
        MsgBox(outKoor.Count & UiStrings.aSk())        ' noktaları ekleniyor 

        ' -------------------------------------------------

        For i As Integer = 0 To outKoor.Count - 1
            ' The second pass builds one entity per parsed row from the label and vector at the
            ' same index.
            Dim retag As String = noktaetiketleri(i)
            Dim vect As Vector = outKoor(i)
            ' noktanın qgis görünürlüğü için model kısmından aldığım koordinatları ayarla

            If hedefEPSG = 4326 Then
                ' The ratio starts from a main-form value and is replaced by the first latitude
                ' band whose bound Y exceeds. For example, Y = 41 gives 0.001111447408627534. At Y
                ' of 20 or below, the main-form value stays.
                Dim lgis_orani As Double = CDbl(CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.fR(), CallType.Get), UiStrings.fs(), CallType.Get))

                Select Case vect.Y
                    Case Is > 48
                        lgis_orani = 0.0013
                    Case Is > 46
                        lgis_orani = 0.00125

                    Case Is > 44
                        lgis_orani = 0.0012
                    Case Is > 42
                        lgis_orani = 0.00111144744
                    Case Is > 40
                        lgis_orani = 0.001111447408627534
                    Case Is > 38
                        lgis_orani = 0.001080723704313767
                    Case Is > 36
                        lgis_orani = 0.001050183850824416
                    Case Is > 20
                        lgis_orani = 0.00105

                End Select

                ' The coordinates are scaled by 1e8 and shifted by a vector read from the main
                ' form. X is then scaled by a main-form factor and Y by the banded ratio. Z is
                ' restored from outKoor because the scaled vector had zero Z.
                Dim ptx As Vector = New Vector(vect.X, vect.Y, 0) * 100000000
                vect = ptx - CType(CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.fR(), CallType.Get), UiStrings.fr(), CallType.Get), Vector)
                vect.X *= CallByName(CallByName(DocumentHost.ActiveMainform1, UiStrings.fR(), CallType.Get), UiStrings.fS(), CallType.Get)
                vect.Y *= lgis_orani
                vect.Z = outKoor(i).Z
            End If

            ' Each point gets a new id from GetGlID and a layer looked up by name through the
            ' document, with AciColor 256.
            Dim retmp As Integer = DocumentHost.GetGlID()
            Dim pnta As PointEnt = New PointEnt(vect, 0, retmp, CType(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.cZ(), CallType.Get), UiStrings.cz(), CallType.Get), UiStrings.DK(), CallType.Get, UiStrings.fB()), Layers), New AciColor(256), -1)
            pnta.kaynak_epsg = kaynakEPSG
            pnta.hedef_epsg = hedefEPSG
            If hedefEPSG <> 4326 Then
                ' If a document value reached through this chain is non-zero, the point is moved
                ' by the negated pair of offset values in x and y, with no change in z.
                If CallByName(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.bT(), CallType.Get), UiStrings.bt(), CallType.Get), UiStrings.fT(), CallType.Get), UiStrings.Fd(), CallType.Get) <> 0 Then
                    pnta.MoveEnd(-CallByName(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.bT(), CallType.Get), UiStrings.bt(), CallType.Get), UiStrings.fT(), CallType.Get), UiStrings.GD(), CallType.Get), -CallByName(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, UiStrings.bT(), CallType.Get), UiStrings.bt(), CallType.Get), UiStrings.fT(), CallType.Get), UiStrings.Gd(), CallType.Get), 0)
                End If
            End If

            ' The label is assigned after construction, and then the bounding box is updated
            ' before regen. The local reference is dropped after each point.
            pnta.label = retag
            pnta.BBoxupdate()
            pnta.regen()
            pnta = Nothing
        Next
        ' The form closes only after every parsed point has been created.
        Me.Close()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Clears the input and returns focus so that new rows can be typed at once.
        TextBox4.Text = UiStrings.Bx()
        TextBox4.Focus()
    End Sub
End Class
End Namespace
