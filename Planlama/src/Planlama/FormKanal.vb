' A dialog for editing a channel polyline. On load it reads the object's stored attributes, or
' sums the widths of the cables passed in through KanalKablolari. It then sets the location radios
' and the machine-dug check box, and kablotipbul picks the first channel type from
' classplanlama.KanalTipleri that matches the chosen prefix and whose capacity covers the required
' width. Confirming writes type, dimensions, width, cable list and pipe info back as attributes,
' then regenerates and redraws the document. The kablo_geldi flag stops
' ComboKanalTip_SelectedIndexChanged from recomputing while Load fills the type programmatically.
Imports App.Symbols
Imports Localization
Namespace Planlama
Public Class FormKanal


    Public Structure KanalProp
        Dim Tipi As Integer
        Dim BoruTipi As Integer
        Dim G_taban_gen As Integer
        Dim G1_Tepe_gen As Integer
        Dim Height As Integer
        Dim d_ort_kablo_capi As Double
        Dim a_kablo_duvar_mesafesi As Integer
    End Structure


    Private kanalOzellik As New KanalProp
    Private toplamAltGenislik As Integer = 0   'toplam genislik
    Private toplamUstGenislik As Integer = 0   'toplam genislik
    Private toplamAlt1Genislik As Integer = 0   'toplam genislik
    ''' <summary>
    ''' Filled by the caller before the form is shown. Load splits each entry on "|" and needs at
    ''' least eight fields: index 3 is a width, index 4 a numeric amount and index 7 a group key.
    ''' </summary>
    Public KanalKablolari As New List(Of String)
    Public KanalUzunlugu As Double


    ''' <summary>
    ''' Must be set before the form loads, because Load reads its attributes without a null check.
    ''' </summary>
    Public kanal_obj As ObjLib.PolyLineObj

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub FormKanal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim toplamKablo As Double = 0
        Dim typestr As String = UiStrings.Bx()
        ' typestr keeps UiStrings.Bx() unless the object already has a stored type attribute.
        If kanal_obj.Attributes.ContainsKey(UiStrings.BTj()) Then
            typestr = kanal_obj.Attributes.Item(UiStrings.BTj()).DefaultValue

        End If
        If typestr = UiStrings.Bx() Or typestr = UiStrings.BTK() Then
            For Each st As String In KanalKablolari
                Dim uctiklar = st.Split("|")
                ' Numeric fields are converted implicitly from text. A non-numeric field raises
                ' InvalidCastException, and an entry with fewer than eight fields raises
                ' IndexOutOfRangeException.
                toplamKablo = toplamKablo + uctiklar(4)
                Dim kabpoz As String() = uctiklar(1).Split("(")
                ' Widths are grouped by field 7. UiStrings.gi() and gj() both go to the lower
                ' total, and entries matching none of the four keys add no width.
                Select Case uctiklar(7)
                    Case UiStrings.gI()
                        toplamUstGenislik = toplamUstGenislik + uctiklar(3)
                    Case UiStrings.gi(), UiStrings.gj()
                        toplamAltGenislik = toplamAltGenislik + uctiklar(3)
                    Case UiStrings.gJ()
                        toplamAlt1Genislik = toplamAlt1Genislik + uctiklar(3)
                End Select

            Next
            ComboBoruPoz.Enabled = False
            ComboBorumm.Enabled = False
            ComboBox1.Text = KanalKablolari.Count

            ' The combined width becomes the required size that kablotipbul reads. For example,
            ' upper widths 30 and 40 plus a lower width 25 give 95, so the first matching type
            ' with capacity 95 or more is chosen.
            ComboBox1.Text = (toplamUstGenislik + toplamAltGenislik + toplamAlt1Genislik).ToString

            ' The flag stays set while kablotipbul changes ComboKanalTip, so the selection handler
            ' does not run a second pass on top of it.
            kablo_geldi = True
            kablotipbul()

            kablo_geldi = False
            ' Leaving here skips the width attribute restore at the end, so the freshly summed
            ' width is kept.
            Exit Sub

        ElseIf kanal_obj.Attributes.ContainsKey(UiStrings.BTj()) Then
            Dim kanaltipi As Boolean = kanal_obj.Attributes.ContainsKey(UiStrings.BTk())

            Dim kkk = kanal_obj.Attributes.ContainsKey(UiStrings.BTj())

            Dim valkanal = kanal_obj.Attributes.ContainsKey(UiStrings.BTL())
            If typestr <> UiStrings.Bx() Then
                If kanal_obj.Attributes.ContainsKey(UiStrings.BTl()) Then
                    Dim xyz = kanal_obj.Attributes.Item(UiStrings.BTl()).DefaultValue
                    ComboBoruPoz.Enabled = True
                    ComboBorumm.Enabled = True

                    If xyz <> UiStrings.Bx() Then
                        ' The stored pipe value is split by calling the method named by
                        ' UiStrings.Gj() with UiStrings.GK(). Element 0 is the pipe position and
                        ' element 1 the pipe size, matching how ButtonTamamla_Click joins them.
                        ComboBoruPoz.Text = CallByName(xyz, UiStrings.Gj(), CallType.Method, UiStrings.GK())(0)
                        ComboBorumm.Text = CallByName(xyz, UiStrings.Gj(), CallType.Method, UiStrings.GK())(1)
                    End If

                End If
                Dim part1 As String
                Dim part2 As String

                part1 = Strings.Left(typestr, 2)
                part2 = Strings.Left(typestr, 4)


                ' The first two characters of the stored type choose the location radio.
                If part1 = "YK" Then
                    RadioYolKenari.Checked = True
                ElseIf part1 = "KD" Then
                    RadioKaldirim.Checked = True
                ElseIf part1 = "BR" Then
                    RadioBorulu.Checked = True
                End If


                ' Four-character prefixes beginning "MK" are checked afterwards. For these, part1
                ' is "MK" and matches none of the cases above, so this block alone sets the
                ' location and the machine-dug box.
                If part2 = "MKYK" Then
                    CheckMakinali.Checked = True
                    RadioYolKenari.Checked = True
                ElseIf part2 = "MKKD" Then
                    CheckMakinali.Checked = True
                    RadioKaldirim.Checked = True
                ElseIf part2 = "MKBR" Then
                    CheckMakinali.Checked = True
                    RadioBorulu.Checked = True
                End If

                kablo_geldi = True
                kablotipbul()
                kablo_geldi = False
                ' The stored type is applied after kablotipbul has refilled the list, so it
                ' replaces the automatically chosen type.
                ComboKanalTip.Text = typestr
                ' Pipe values are read again because kablotipbul resets the pipe combos to indexes
                ' 1 and 3 when the pipe radio is checked.
                If kanal_obj.Attributes.ContainsKey(UiStrings.BTl()) Then
                    Dim boruBilgi = kanal_obj.Attributes.Item(UiStrings.BTl()).DefaultValue
                    If boruBilgi <> UiStrings.Bx() Then
                        ComboBoruPoz.Text = CallByName(boruBilgi, UiStrings.Gj(), CallType.Method, UiStrings.GK())(0)
                        ComboBorumm.Text = CallByName(boruBilgi, UiStrings.Gj(), CallType.Method, UiStrings.GK())(1)
                    End If
                End If


            End If
        End If


        ' Reached only when no cable list was summed. It restores the previously saved width.
        If kanal_obj.Attributes.ContainsKey(UiStrings.BTL()) Then
            ComboBox1.Text = kanal_obj.Attributes.Item(UiStrings.BTL()).DefaultValue
        End If

    End Sub
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)


    End Sub
    Private kablo_geldi As Boolean
    ''' <summary>
    ''' CheckedChanged fires both for the radio being unchecked and for the one being checked, so a
    ''' switch may recompute twice, ending with the new state.
    ''' </summary>
    Private Sub RadioButtonSecim_CheckedChanged(sender As Object, e As EventArgs) Handles RadioYolKenari.CheckedChanged

        kablotipbul()
    End Sub
    Public Sub kablotipbul()
        If kanal_obj IsNot Nothing Then
            Dim kanalprefix As String = UiStrings.Bx()
            ' The checks run in order, so a later checked radio overrides an earlier prefix. Each
            ' radio yields a different prefix depending on CheckMakinali.
            If RadioYolKenari.Checked = True Then
                kanalprefix = UiStrings.BTM()

                If CheckMakinali.Checked = True Then
                    kanalprefix = UiStrings.BTn()
                End If
            End If
            If RadioKaldirim.Checked = True Then
                If CheckMakinali.Checked = False Then
                    kanalprefix = UiStrings.BTm()

                Else
                    kanalprefix = UiStrings.BTO()
                End If

            End If
            If RadioBorulu.Checked = True Then
                If CheckMakinali.Checked = False Then
                    kanalprefix = UiStrings.BTN()

                Else
                    kanalprefix = UiStrings.BTo()
                End If
            End If
            ComboBoruPoz.Enabled = False
            ComboBorumm.Enabled = False
            ' Pipe position and size are editable only for the pipe option, and they get default
            ' selections 1 and 3.
            If RadioBorulu.Checked = True Then
                ComboBoruPoz.Enabled = True
                ComboBorumm.Enabled = True
                ComboBoruPoz.SelectedIndex = 1
                ComboBorumm.SelectedIndex = 3
            End If

            ComboKanalTip.Items.Clear()
            For Each k In classplanlama.KanalTipleri
                ' Only types whose name starts with the prefix are listed.
                If Strings.Left(k(0), kanalprefix.Length) = kanalprefix Then
                    ComboKanalTip.Items.Add(k(0))
                End If

            Next
            Dim KanalBoyutlari As Integer
            KanalBoyutlari = Val(ComboBox1.Text)
            ' An empty or non-numeric width gives Val 0, so 1000 is used as the required size
            ' instead.
            If KanalBoyutlari = 0 Then
                KanalBoyutlari = 1000
            End If
            For Each k In classplanlama.KanalTipleri
                If Strings.Left(k(0), kanalprefix.Length) = kanalprefix Then
                    ' The first listed type whose capacity k(1) is at least the required size
                    ' wins, so the order of KanalTipleri decides the pick. If none fits, the
                    ' fields are left unchanged.
                    If KanalBoyutlari <= k(1) Then
                        ComboKanalTip.Text = k(0)
                        Dim kanaltipi As String = k(0)
                        Dim kanakpb As Integer = k(1)
                        TextBox3.Text = kanal_obj.Lenght
                        Dim gtabanr = k(2) / 100
                        Dim gteper = k(3) / 100
                        Dim gortar = k(4) / 100
                        ' k(2), k(3) and k(4) are divided by 100 and treated as bottom width, top
                        ' width and depth of a trapezoid. The area is multiplied by length. For
                        ' example, 40, 60 and 80 with length 10 give (0.4+0.6)*0.8/2*10 = 4.
                        TextBox4.Text = (gtabanr + gteper) * gortar / 2 * kanal_obj.Lenght
                        TextBoxBoyutlar.Text = k(2) & UiStrings.Fe() & k(3) & UiStrings.Fe() & k(4)
                        TextBoxBoyutlar.Tag = TextBoxBoyutlar.Tag
                        Exit For
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub RadioPrefix_CheckedChanged(sender As Object, e As EventArgs) Handles RadioKaldirim.CheckedChanged
        kablotipbul()
    End Sub

    Private Sub RadioBorulu_CheckedChanged(sender As Object, e As EventArgs) Handles RadioBorulu.CheckedChanged
        kablotipbul()
    End Sub

    Private Sub CheckMakinali_CheckedChanged(sender As Object, e As EventArgs) Handles CheckMakinali.CheckedChanged
        kablotipbul()
    End Sub

    Private Sub ButtonTamamla_Click(sender As Object, e As EventArgs) Handles Button1.Click


        ' Any missing attribute among the five is added first with UiStrings.Bx(), so each one
        ' exists before its value is updated.
        If kanal_obj.Attributes.ContainsKey(UiStrings.BTj()) = False Then
            EntityExporter.AddAttributeToEntity(UiStrings.BTj(), UiStrings.Bx(), kanal_obj)
        End If

        If kanal_obj.Attributes.ContainsKey(UiStrings.BTk()) = False Then
            EntityExporter.AddAttributeToEntity(UiStrings.BTk(), UiStrings.Bx(), kanal_obj)
        End If
        If kanal_obj.Attributes.ContainsKey(UiStrings.BTL()) = False Then
            EntityExporter.AddAttributeToEntity(UiStrings.BTL(), UiStrings.Bx(), kanal_obj)
        End If


        If kanal_obj.Attributes.ContainsKey(UiStrings.BTl()) = False Then
            EntityExporter.AddAttributeToEntity(UiStrings.BTl(), UiStrings.Bx(), kanal_obj)
        End If
        If kanal_obj.Attributes.ContainsKey(UiStrings.BTP()) = False Then
            EntityExporter.AddAttributeToEntity(UiStrings.BTP(), UiStrings.Bx(), kanal_obj)
        End If

        EntityExporter.UpdateAttributeValue(UiStrings.BTj(), ComboKanalTip.Text, kanal_obj)

        EntityExporter.UpdateAttributeValue(UiStrings.BTk(), TextBoxBoyutlar.Text, kanal_obj)
        EntityExporter.UpdateAttributeValue(UiStrings.BTL(), ComboBox1.Text, kanal_obj)

        Dim test As String = UiStrings.Bx()
        ' Each cable entry is followed by UiStrings.GA(), so the stored list ends with a
        ' separator.
        For Each o In KanalKablolari
            test = test & o & UiStrings.GA()
        Next

        EntityExporter.UpdateAttributeValue(UiStrings.BTP(), test, kanal_obj)

        ' For the pipe option, position and size are joined with UiStrings.GK(), the same
        ' separator Load splits on. Otherwise the pipe attribute is reset to UiStrings.Bx().
        If RadioBorulu.Checked = True Then
            EntityExporter.UpdateAttributeValue(UiStrings.BTl(), ComboBoruPoz.Text & UiStrings.GK() & ComboBorumm.Text, kanal_obj)
        Else
            EntityExporter.UpdateAttributeValue(UiStrings.BTl(), UiStrings.Bx(), kanal_obj)
        End If
        ' Labels and geometry are refreshed from the new attributes before the document is redrawn
        ' and two more document methods are called by name.
        kanal_obj.direk_etiket_guncelle()
        kanal_obj.regen()



        ObjLib.DocumentHost.ActiveDoc1.redraw(False)
        CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.mY(), CallType.Method)
        CallByName(ObjLib.DocumentHost.ActiveDoc1, UiStrings.my(), CallType.Method)


        Me.Close()

    End Sub

    Private Sub ComboKanalTip_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboKanalTip.SelectedIndexChanged
        If kanal_obj Is Nothing Then
            Exit Sub
        End If
        ' This skips the pass while Load or the cable path drives the selection through
        ' kablotipbul.
        If kablo_geldi = True Then
            Exit Sub
        End If
        Dim kanalprefix As Boolean
        If RadioYolKenari.Checked = True Then
            kanalprefix = CheckMakinali.Checked
        End If

        If RadioKaldirim.Checked = True Then
            kanalprefix = CheckMakinali.Checked
        End If
        If RadioBorulu.Checked = True Then
            kanalprefix = CheckMakinali.Checked
        End If
        Dim KanalBoyutlari As Integer
        KanalBoyutlari = Val(ComboBox1.Text)
        ' This looks up the chosen type by exact name and fills the same length, cross-section
        ' volume and dimension fields as kablotipbul. It also shows the type's capacity k(1) in
        ' TextBox1.
        For Each k In classplanlama.KanalTipleri
            If k(0) = ComboKanalTip.Text Then
                ComboKanalTip.Text = k(0)
                Dim kanaltipi As String = k(0)
                TextBox3.Text = kanal_obj.Lenght
                Dim gtabanr = k(2) / 100
                Dim gteper = k(3) / 100
                Dim gortar = k(4) / 100
                TextBox4.Text = (gtabanr + gteper) * gortar / 2 * kanal_obj.Lenght
                TextBoxBoyutlar.Text = k(2) & UiStrings.Fe() & k(3) & UiStrings.Fe() & k(4)
                TextBoxBoyutlar.Tag = TextBoxBoyutlar.Text
                Dim dasdsa As Integer = k(1)
                TextBox1.Text = dasdsa
                Exit For
            End If
        Next
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged





    End Sub
End Class
End Namespace
