' Edits how one pole's conductor template is shown and applied, using a dialog bound to a Direk
' and its Enhsablon. Callers must set MyDirek before assigning SablonObject, because the setter
' reads pole fields to fill the controls. The setter also computes the min and max curve values
' from the template. OK writes any custom temperature and span back to the template, regenerates
' it, re-renders the active document and closes the dialog. Option Compare Text makes the string
' comparisons here, including the Select Case on the conductor text, case-insensitive.
Option Compare Text
Imports ObjLib
Imports ProjectText
Namespace EnhProfil
Public Class FormSablon
    Public MyEnhsablon As Enhsablon
    Public MyDirek As Direk
    Public MyHeight As Integer = 308

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Assigning this property refreshes every control from MyEnhsablon and MyDirek, so CheckBox1's
    ''' handler reassigns it to reload default values after leaving custom mode.
    ''' </summary>
    Public Property SablonObject As Enhsablon
        Get
            Return MyEnhsablon
        End Get
        Set(ByVal value As Enhsablon)
            MyEnhsablon = value
            LabelKesit.Visible = False
            GroupBoxOzel.Visible = False

            ComboTraversTesis.SelectedIndex = MyDirek.Direk_iletken_Tesis_Durumu
            If MyDirek.YeraltiGecisi = False Then
                CheckYeralti.Checked = False
                Combo_iletken_kesit.Text = MyEnhsablon.iletkenTipi.ToString
                GroupBoxOzel.Visible = True
            Else
                CheckYeralti.Checked = True
                ' The stored underground selection is one semicolon-joined string, and its ninth
                ' field (index 8) is the text shown in the conductor box.
                Dim GV As String() = MyDirek.YeraltiKabloKesiti.Split(";")
                If GV.Count > 1 Then
                    Dim GV_HIK As New iletken_history_type
                    With GV_HIK
                        .AG2 = GV(0)
                        .CheckGevsekBag = GV(1)
                        .CheckToprak = GV(2)
                        .CheckToprakKesit = GV(3)
                        .ComboCinsi = GV(4)
                        .ComboKabloAdedi = GV(5)
                        .ComboGerilim = GV(6)
                        .ComboTesisDurumu = GV(7)
                        .ComboIletkenTertibi = GV(8)
                        .ComboKabloTipi = GV(9)
                        .ComboSebekeTuru = GV(10)
                        .DosemeSekli = GV(11)
                        .ComboDevreAdedi_ = GV(12)
                    End With
                    Dim YGDRM As String = TextResources.dK()
                    YGDRM = GV_HIK.ComboIletkenTertibi
                    Combo_iletken_kesit.Text = YGDRM
                End If

            End If
            Dim bolge As Integer = 400
            ' The curve coefficient is divided by (a_ort/2)² × 1000, scaled by 100000 and divided
            ' by bolge. For example, a coefficient of 9000 with a_ort 300 gives 9000 / 22,500,000
            ' × 100000 / 400 = 0.1, which displays as "0.10".
            Dim maxeg1 As Double = MyEnhsablon.maximum_egri_katsayisi / (Math.Pow(MyEnhsablon.a_ort / 2, 2) * 1000) * 100000 / bolge
            Dim mineg1 As Double = MyEnhsablon.minimum_egri_katsayisi / (Math.Pow(MyEnhsablon.a_ort / 2, 2) * 1000) * 100000 / bolge
            ' While ozelSablon is 1, setting these texts fires the TextChanged handlers, which
            ' copy the displayed values into Ozel_MaxParabol and Ozel_MinParabol.
            TextBox_iletken_f_max.Text = maxeg1.ToString("0.00")
            TextBox_iletken_f_min.Text = mineg1.ToString("0.00")

            If MyEnhsablon.ozelSablon = 1 Then
                CheckBox1.Checked = True
                TextSicaklik.Text = MyEnhsablon.ozel_sicaklik
                TextAort.Text = MyEnhsablon.a_ort
            Else
                CheckBox1.Checked = False
                ' bolgeno is 1-based here, so region 1 reads element 0 of Sizaklik_Max.
                TextSicaklik.Text = MyEnhsablon.Sizaklik_Max(MyEnhsablon.bolgeno - 1)
                ' A pole span of 0 leaves TextAort showing whatever it held before.
                If MyDirek.DirekAort <> 0 Then

                    TextAort.Text = MyDirek.DirekAort
                End If
            End If

        End Set
    End Property

    Private Sub Mycancel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Copies this window's position onto the form instance held by the main window.
        AppSession.ActiveMainform1.FormSablon.Location = Me.Location
    End Sub

    Private Sub ButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancel.Click
        Close()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            TextBox_iletken_f_min.Enabled = False
            TextBox_iletken_f_max.Enabled = False
            TextSicaklik.Enabled = True
            TextAort.Enabled = True
            MyEnhsablon.ozelSablon = 1
        Else
            TextBox_iletken_f_min.Enabled = False
            TextBox_iletken_f_max.Enabled = False
            TextSicaklik.Enabled = False
            TextAort.Enabled = False
            MyEnhsablon.ozelSablon = 0
            SablonObject = MyEnhsablon
        End If
    End Sub


    ''' <summary>
    ''' Custom values are written back only in custom mode. In both modes, the pole's installation
    ''' state is copied from the combo and the template is regenerated before drawing.
    ''' </summary>
    Private Sub ButtonOK_Click(sender As System.Object, e As System.EventArgs) Handles ButtonOK.Click
        If MyEnhsablon.ozelSablon = 1 Then
            Select Case Combo_iletken_kesit.Text
                Case TextResources.Hl()
                    MyEnhsablon.iletkenTipi = iletkentip.Covered
                Case TextResources.HM()
                    MyEnhsablon.iletkenTipi = iletkentip.LowReductionLinear
                Case TextResources.Hm()
                    MyEnhsablon.iletkenTipi = iletkentip.HighReductionLinear
                Case TextResources.HN()
                    MyEnhsablon.iletkenTipi = iletkentip.MVAC_DV
                Case TextResources.Hn()
            End Select

            ' Text that does not convert leaves the form open without rendering.
            Try
                ' The text has one resource string replaced by another and is then converted
                ' implicitly to the numeric property. If conversion throws, the handler exits
                ' before anything is rendered or closed.
                MyEnhsablon.a_ort = TextAort.Text.Replace(TextResources.dW(), TextResources.fS())
                MyEnhsablon.ozel_sicaklik = TextSicaklik.Text.Replace(TextResources.dW(), TextResources.fS())
            Catch ex As Exception
                Exit Sub
            End Try
            MyEnhsablon.regen()
        End If

        MyDirek.Direk_iletken_Tesis_Durumu = ComboTraversTesis.SelectedIndex
        MyEnhsablon.regen()

        ' Invalidate(False) queues a repaint without child controls, and Update then forces that
        ' paint to run immediately.
        AppSession.ActiveDoc1.ESP.render()
        AppSession.ActiveDoc1.Invalidate(False)
        AppSession.ActiveDoc1.Update()
        Close()
    End Sub

    Private Sub TextBox_iletken_f_max_TextChanged(sender As Object, e As EventArgs) Handles TextBox_iletken_f_max.TextChanged
        ' Outside custom mode, edits to these boxes are ignored and never reach the template.
        If MyEnhsablon.ozelSablon <> 1 Then Exit Sub
        Try
            MyEnhsablon.Ozel_MaxParabol = TextBox_iletken_f_max.Text.Replace(TextResources.dW(), TextResources.fS())

        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox_iletken_f_min_TextChanged(sender As Object, e As EventArgs) Handles TextBox_iletken_f_min.TextChanged
        If MyEnhsablon.ozelSablon <> 1 Then Exit Sub
        Try
            MyEnhsablon.Ozel_MinParabol = TextBox_iletken_f_min.Text.Replace(TextResources.dW(), TextResources.fS())
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckYeralti_CheckedChanged(sender As Object, e As EventArgs) Handles CheckYeralti.CheckedChanged
        If CheckYeralti.Checked Then
            MyDirek.YeraltiGecisi = True
            Button1.Visible = True
            ' A selection is fetched automatically only when no underground cross-section is
            ' stored yet. Otherwise the saved one is kept until Button1 is pressed.
            If MyDirek.YeraltiKabloKesiti = TextResources.dK() Then

                kesitsecguncelle()
            End If
        Else
            Button1.Visible = False
            MyDirek.YeraltiGecisi = False
        End If
    End Sub
    ''' <summary>
    ''' Copies the main window's current cable selection into the pole and shows its ninth field as
    ''' the conductor text. The selection needs at least 13 semicolon-separated fields, or indexing
    ''' throws.
    ''' </summary>
    Sub kesitsecguncelle()
        MyDirek.YeraltiKabloKesiti = AppSession.ActiveMainform1.Function_Kablo_Sec.SeciliSecimler
        Dim GV As String() = MyDirek.YeraltiKabloKesiti.Split(";")
        Dim GV_HIK As New iletken_history_type
        With GV_HIK
            .AG2 = GV(0)
            .CheckGevsekBag = GV(1)
            .CheckToprak = GV(2)
            .CheckToprakKesit = GV(3)
            .ComboCinsi = GV(4)
            .ComboKabloAdedi = GV(5)
            .ComboGerilim = GV(6)
            .ComboTesisDurumu = GV(7)
            .ComboIletkenTertibi = GV(8)
            .ComboKabloTipi = GV(9)
            .ComboSebekeTuru = GV(10)
            .DosemeSekli = GV(11)
            .ComboDevreAdedi_ = GV(12)
        End With
        Dim YGDRM As String = TextResources.dK()
        YGDRM = GV_HIK.ComboIletkenTertibi
        Combo_iletken_kesit.Text = YGDRM
    End Sub

    Private Sub CheckBox_yeralti_tag_MouseEnter(sender As Object, e As EventArgs) Handles CheckYeralti.MouseEnter
        ' The Tag is 1 while the pointer is over the checkbox and returns to 0 when the pointer
        ' leaves.
        CheckYeralti.Tag = 1
    End Sub

    Private Sub CheckBox_yeralti_tag_MouseLeave(sender As Object, e As EventArgs) Handles CheckYeralti.MouseLeave
        CheckYeralti.Tag = 0
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Reselection is allowed only while the underground crossing is enabled.
        If MyDirek.YeraltiGecisi Then
            kesitsecguncelle()
        End If
    End Sub

End Class
End Namespace
