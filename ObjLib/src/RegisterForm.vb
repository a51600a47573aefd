Imports ObjLib.ama.amq
''' <summary>
''' Form that activates or deactivates a product licence over HTTP and keeps one EvaluationStructure
''' record in Class1.EvaluationStructureCollection at index 1. The collection is 1-based, so every
''' method reads Item(1). The record is saved with SaveSetting through writekey. Each mutator clears
''' the collection and adds the record back, so it always holds exactly one entry.
''' </summary>
Public Class RegisterForm
    ''' <summary>
    ''' Set True only after the server accepts an activation.
    ''' </summary>
    Dim checkSerial As Boolean = False
    ''' <summary>
    ''' Filled from the second token of the activation reply. It must be set before WriteRegFile
    ''' runs, because that method copies it into LicensePeriod.
    ''' </summary>
    Dim remaindays As Integer
    ''' <summary>
    ''' The caller sets this before showing the form. RegisterForm_Load reads it to choose between
    ''' the deactivation layout and the activation layout.
    ''' </summary>
    Public Global_deaktivation As Boolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        ' If the GUID box matches BH(), the form shows a message and returns without closing, so
        ' the user can correct the entry.
        If txtGUID.Text = BH() Then
            MsgBox(xG()) : Exit Sub
        End If
        ' Load assigns the same GetStr(xg()) text to ButtonDeactivate. If this button carries that
        ' text, the click deactivates instead of activating.
        If btnActivate.Text = Class1.GetStr(xg()) Then
            deaktive_et()
        Else
            ' Today's date is appended as Year, Month and Day joined by nJ(). These integers are
            ' not zero-padded, so a single-digit month is sent as one digit.
            Dim kz As String = xH() & cmbProduct.Text & xh() & xI() & TextMail.Text & xi() & txtGUID.Text & xJ() & txtPC.Text & xj() & _
            Year(Now) & nJ() & Month(Now) & nJ() & DateAndTime.Day(Now)
            ' On a network failure GetWebResponse has already shown the error and returns BH().
            ' The length test below then routes it to the failure message.
            Dim webResult As String = GetWebResponse(kz)
            ' Replies shorter than 36 characters are treated as rejected.
            If webResult.Length >= 36 Then
                Dim regStr1 As String = Trim(Replace(webResult, xK(), BH()))
                ' The xk() text is removed before the trimmed reply is split on single spaces. Two
                ' adjacent spaces would create an empty token and shift every later index.
                Dim regStr As String = Trim(Replace(webResult, xk(), BH()))
                Dim parts = regStr.Split(" ")
                ' A first token longer than one character counts as success. parts(1) is converted
                ' to Integer implicitly, so a non-numeric token throws here, and nothing in this
                ' handler catches it.
                If parts(0).Length > 1 Then
                    remaindays = parts(1)
                    checkSerial = True
                    MessageBox.Show(Class1.GetStr(xL()))
                    ' The flag value 1 marks the licence as active. deaktive_et writes 0 to the
                    ' same key.
                    SaveSetting(Gm(), xl(), xM(), 1)
                    ' WriteRegFile builds and saves a fresh record with reg_date = Now, then
                    ' closes the form. The code below still runs after that call.
                    WriteRegFile()
                    ' When the third token contains the nJ() separator, it is read as
                    ' year-month-day split on "-". At least three pieces are needed, or indexing
                    ' throws.
                    If parts(2).Contains(nJ()) Then
                        Dim dates As String() = parts(2).Split("-")
                        ' After WriteRegFile the collection holds only the new record. This step
                        ' overwrites its reg_date with the server date in memory only, because
                        ' writekey has already saved the Now value.
                        Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
                        evaltaken.reg_date = New DateTime(dates(0), dates(1), dates(2))
                        Class1.EvaluationStructureCollection.Clear()
                        Class1.EvaluationStructureCollection.Add(evaltaken)
                    End If
                    Close()
                Else
                    MsgBox(Class1.GetStr(xm()), , xN())
                End If
            Else
                MsgBox(Class1.GetStr(xm()), , xN())
            End If
        End If
        ' Reached on every path except the early exit above, so a cancelled deactivation still
        ' closes the form.
        Close()
    End Sub
    ''' <summary>
    ''' The confirmation defaults to the second button, No. Only a Yes answer contacts the server.
    ''' </summary>
    Public Sub deaktive_et()
        If MessageBox.Show(Class1.GetStr(xn()), xO(), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' Unlike activation, no e-mail text or date is appended. The server reply counts as
            ' success only if it contains xp().
            Dim kz As String = xo() + cmbProduct.Text + xh() + xI() + xi() + txtGUID.Text + xJ() + txtPC.Text + xP()
            Dim webResult As String = GetWebResponse(kz)
            ' A reply without xp() produces no message, and the stored licence is left unchanged.
            If webResult.Contains(xp()) = True Then
                MsgBox(Class1.GetStr(xQ()), , xN())
                ' Builds the same blank record as RESETkeyDates: 1900 dates, zero count and BH()
                ' strings. This method also saves the state below and flags the main form.
                Dim deacticeResult As New EvaluationStructure
                deacticeResult.UrunAdi = BH() : deacticeResult.user_PC = BH()
                deacticeResult.DemoStartDate = New Date(1900, 1, 1)
                deacticeResult.DemoLastCheckDate = Now
                deacticeResult.DemoCheckCount = 0
                deacticeResult.KeyStr = BH() : deacticeResult.UrunAdi = BH()
                deacticeResult.user_GUID = BH() : deacticeResult.user_PC = BH()
                deacticeResult.reg_date = New Date(1900, 1, 1)
                Class1.EvaluationStructureCollection.Clear()
                Class1.EvaluationStructureCollection.Add(deacticeResult)
                deacticeResult = Nothing
                ' Sets the activation flag to 0 and replaces the stored record string under the
                ' key that writekey uses.
                SaveSetting(Gm(), xl(), xM(), 0)
                SaveSetting(Gm(), xq(), xR(), BH())
                ' The main form is told the licence is gone, and xS() is appended to its title
                ' bar.
                Class1.ActiveMainform1.Licencedeactived = True
                Class1.ActiveMainform1.Text &= xS()
                Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The field order here is fixed. GetLicenceDateFromServer reads index 1 as user_GUID and index
    ''' 2 as user_PC.
    ''' </summary>
    Public Function GetRegisterInfo() As ArrayList
        Dim bilgiarray As New ArrayList
        Dim evaluationTUusu As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
        bilgiarray.Add(evaluationTUusu.UrunAdi)
        bilgiarray.Add(evaluationTUusu.user_GUID)
        bilgiarray.Add(evaluationTUusu.user_PC)
        bilgiarray.Add(evaluationTUusu.LastCheck)
        bilgiarray.Add(evaluationTUusu.CheckCount)
        bilgiarray.Add(evaluationTUusu.reg_date)
        bilgiarray.Add(evaluationTUusu.LicensePeriod)
        bilgiarray.Add(evaluationTUusu.DemoStartDate)
        bilgiarray.Add(evaluationTUusu.DemoLastCheckDate)
        bilgiarray.Add(evaluationTUusu.DemoCheckCount)
        Return bilgiarray
    End Function
    ''' <summary>
    ''' Any exception yields BH() silently. GetWebResponse, by contrast, also shows a message box.
    ''' </summary>
    Public Function GetLicenceDateFromServer(ByVal bilgiarray As ArrayList) As String
        Try
            Dim kz As String = xs() + My.Application.Info.ProductName + xh() + xI() + xi() & bilgiarray.Item(1) & "&"c & _
            xT() & bilgiarray.Item(2) & "&"c
            Dim request As System.Net.WebRequest
            request = System.Net.WebRequest.Create(kz)
            request.Credentials = System.Net.CredentialCache.DefaultCredentials
            Dim rep As System.Net.WebResponse = request.GetResponse()
            Dim dataStream As System.IO.Stream = rep.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim akort As String = reader.ReadToEnd()
            reader.Close()
            rep.Close()
            Return akort
        Catch ex As Exception
            Return BH()
        End Try
    End Function
    ''' <summary>
    ''' The request carries the value from Class1.GetModherBoard in place of a licence GUID. It
    ''' follows the same request and read sequence as GetWebResponse, but returns BH() silently on
    ''' error.
    ''' </summary>
    Public Function GetDemoDateFromServer() As String
        Try
            Dim GetModherBoard As String = Class1.GetModherBoard()
            Dim kz As String = xt() + My.Application.Info.ProductName + xh() + xI() + xi() + xJ() + GetModherBoard + xU()
            Dim request As System.Net.WebRequest
            request = System.Net.WebRequest.Create(kz)
            request.Credentials = System.Net.CredentialCache.DefaultCredentials
            Dim rep As System.Net.WebResponse = request.GetResponse()
            Dim dataStream As System.IO.Stream = rep.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim akort As String = reader.ReadToEnd()
            reader.Close()
            rep.Close()
            Return akort
        Catch ex As Exception
            Return BH()
        End Try
    End Function
    ''' <summary>
    ''' The demo fields are reset to 1900 and zero. LicensePeriod comes from remaindays, so the
    ''' activation handler must parse it first. Exceptions are swallowed, so a failed save is never
    ''' reported.
    ''' </summary>
    Private Sub WriteRegFile()
        Try
            Dim liz As New EvaluationStructure
            liz.DemoStartDate = New Date(1900, 1, 1)
            liz.DemoLastCheckDate = New Date(1900, 1, 1)
            liz.DemoCheckCount = 0
            liz.KeyStr = BH()
            liz.UrunAdi = cmbProduct.Text
            liz.user_GUID = txtGUID.Text
            liz.user_PC = txtPC.Text
            liz.reg_date = Now
            liz.LicensePeriod = remaindays
            liz.LastCheck = Now
            liz.CheckCount = 0
            writekey(liz)
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Serialises 13 fields separated by Bl(), in a fixed order that any reader of this setting
    ''' must mirror. UrunAdi and user_PC each appear twice, at positions 1 and 7 and at 2 and 9.
    ''' Dates are converted by VB string concatenation.
    ''' </summary>
    Public Sub writekey(ByVal evalsettingss As EvaluationStructure)
        Dim hepsiList As String = BH()
        With evalsettingss
            hepsiList &= .UrunAdi & Bl()
            hepsiList &= .user_PC & Bl()
            hepsiList &= .DemoStartDate & Bl()
            hepsiList &= .DemoLastCheckDate & Bl()
            hepsiList &= .DemoCheckCount & Bl()
            hepsiList &= .KeyStr & Bl()
            hepsiList &= .UrunAdi & Bl()
            hepsiList &= .user_GUID & Bl()
            hepsiList &= .user_PC & Bl()
            hepsiList &= .reg_date & Bl()
            hepsiList &= .CheckCount & Bl()
            hepsiList &= .LastCheck & Bl()
            hepsiList &= .LicensePeriod
        End With
        ' This is the same setting that deaktive_et replaces with BH().
        SaveSetting(Gm(), xq(), xR(), hepsiList)
        ' The saved record also becomes the only in-memory entry, so later Item(1) reads return
        ' it.
        Class1.EvaluationStructureCollection.Clear()
        Class1.EvaluationStructureCollection.Add(evalsettingss)
        evalsettingss = Nothing
    End Sub
    ''' <summary>
    ''' This setter and SetDemoCheckDate and SetDemoCheckCount save through writekey. The other
    ''' setters and resets change memory only, until a later writekey call.
    ''' </summary>
    Public Sub SetCheckDate()
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.LastCheck = Now
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
            writekey(evaltaken)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Memory only. If the collection is empty, Item(1) throws, the empty Catch swallows it and
    ''' nothing changes.
    ''' </summary>
    Public Sub SetRegDate(ByVal date1 As DateTime)
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.reg_date = date1
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
        Catch
        End Try
    End Sub
    Public Sub SetDemoCheckDate()
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.DemoLastCheckDate = Now
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
            writekey(evaltaken)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Updates LastCheck and adds one to CheckCount in memory only. For example, a count of 4
    ''' becomes 5 but is not saved until writekey runs.
    ''' </summary>
    Public Sub SetCheckCount()
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.LastCheck = Now
            evaltaken.CheckCount = evaltaken.CheckCount + 1
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
        Catch
        End Try
    End Sub
    Public Sub SetDemoCheckCount()
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.DemoLastCheckDate = Now
            evaltaken.DemoCheckCount = evaltaken.DemoCheckCount + 1
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
            writekey(evaltaken)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub ResetCheckCount()
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.CheckCount = 0
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
        Catch
        End Try
    End Sub
    Public Sub ResetDemoCheckCount()
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.DemoCheckCount = 0
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
        Catch
        End Try
    End Sub
    Public Sub ResetDemoRegisterDate(ByVal date1 As DateTime)
        Try
            Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
            evaltaken.DemoStartDate = date1
            Class1.EvaluationStructureCollection.Clear()
            Class1.EvaluationStructureCollection.Add(evaltaken)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads Item(1) outside any Try, so the form throws on load if the collection is empty.
    ''' </summary>
    Private Sub RegisterForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim evaltaken As EvaluationStructure = DirectCast(Class1.EvaluationStructureCollection.Item(1), EvaluationStructure)
        txtPC.Text = evaltaken.KeyStr
        txtGUID.Text = evaltaken.user_GUID
        cmbProduct.Text = Class1.ActiveMainform1.MellelixAppTitle1
        txtGUID.Text = evaltaken.user_GUID
        ' This overwrites the KeyStr value placed in txtPC above, so the box always shows the
        ' board value.
        txtPC.Text = Class1.GetModherBoard()
        Try
            ' The Windows account name is shown with sz() replaced by xV(). A failure just leaves
            ' the box empty.
            TextMail.Text = System.Security.Principal.WindowsIdentity.GetCurrent.Name.Replace(sz(), xV())
        Catch ex As Exception

        End Try
        StartLabelLicenceProduct.Text = Class1.GetStr(xv())
        StartLabelLicenceLicenceID.Text = Class1.GetStr(XV())
        LabelLicenceInfoRegDate.Text = Class1.GetStr(XW())
        LabelLicenceInfoExpDate.Text = Class1.GetStr(Xx())
        LabelLicenceInfoRemainDays.Text = Class1.GetStr(xA())
        cmbProduct.Visible = True : txtPC.Visible = True
        labelProcessorID.Visible = True : LabelProductName.Visible = True
        btnActivate.Visible = True
        ButtonDeactivate.Visible = False
        Label1.Visible = True
        TextMail.Visible = True
        TextMail.Enabled = False
        LabelRegisterDate.Text = BH()
        LabelExpirationDate.Text = BH()
        LabelKalanGun.Text = BH()
        ' Deactivation layout: only ButtonDeactivate is offered, and the product, PC and mail
        ' fields are hidden.
        If Global_deaktivation = True Then
            btnActivate.Text = Class1.GetStr(xW())
            If Global_deaktivation = True Then
                btnActivate.Visible = False
                txtGUID.Enabled = False
                ButtonDeactivate.Visible = True
                ButtonDeactivate.Text = Class1.GetStr(xg())
                cmbProduct.Visible = False : txtPC.Visible = False
                labelProcessorID.Visible = False : LabelProductName.Visible = False
                Label1.Visible = False
                TextMail.Visible = False
            End If

        Else
            btnActivate.Text = Class1.GetStr(xW())
            ' The GUID can be edited, and the activate button shown, only while the stored GUID
            ' equals BH().
            If txtGUID.Text = BH() Then
                txtGUID.Enabled = True
                TextMail.Enabled = False
                btnActivate.Visible = True
            Else
                txtGUID.Enabled = False
                TextMail.Enabled = False
                btnActivate.Visible = False
            End If
            LabelProduct.Text = evaltaken.UrunAdi
            LabelLicenceInfo.Text = evaltaken.user_GUID
            LabelRegisterDate.Text = evaltaken.reg_date
            Dim arald As Date = DateAndTime.Now
            Dim reg_dat As Date = evaltaken.reg_date
            Dim lic_period As Integer = evaltaken.LicensePeriod
            ' Expiry is reg_date plus LicensePeriod months. DateAdd clamps to the last valid day
            ' when the target month is shorter.
            Dim regdplusperiod As Date = DateAdd(DateInterval.Month, lic_period, reg_dat)
            ' Counts day boundaries from now to expiry, so the result is negative once expiry has
            ' passed. For example, a 12-month period ending 40 days from now gives 40.
            Dim remdays As Long = DateDiff(DateInterval.Day, arald, regdplusperiod, FirstDayOfWeek.Sunday)
            ' More than 1095 days, which is three years of 365 days, shows xw() in place of both
            ' the date and the count.
            If remdays > 1095 Then
                LabelExpirationDate.Text = xw()
                LabelKalanGun.Text = xw()
            Else
                LabelExpirationDate.Text = regdplusperiod
                LabelKalanGun.Text = remdays
            End If
            If remdays < 0 Then
                ' An expired licence blanks all three labels. This cannot clash with the xw()
                ' case, which needs more than 1095 days.
                LabelRegisterDate.Text = BH() : LabelExpirationDate.Text = BH() : LabelKalanGun.Text = BH()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows any exception text to the user and returns BH(). Callers detect failure by length or
    ''' content checks, not by catching.
    ''' </summary>
    Function GetWebResponse(ByVal uri As String) As String
        Try
            Dim request As System.Net.WebRequest
            request = System.Net.WebRequest.Create(uri)
            request.Credentials = System.Net.CredentialCache.DefaultCredentials
            Dim rep As System.Net.WebResponse = request.GetResponse()
            Dim dataStream As System.IO.Stream = rep.GetResponseStream()
            Dim reader As New System.IO.StreamReader(dataStream)
            Dim akort As String = reader.ReadToEnd()
            reader.Close()
            rep.Close()
            Return akort
        Catch ex As Exception
            MsgBox(ex.Message, , xN())
            Return BH()
        End Try
    End Function
    ''' <summary>
    ''' Same blank record as in deaktive_et, but nothing is saved and the main form is not flagged.
    ''' </summary>
    Public Sub RESETkeyDates()
        Dim deacticeResult As New EvaluationStructure
        deacticeResult.UrunAdi = BH()
        deacticeResult.user_PC = BH()
        deacticeResult.DemoStartDate = New Date(1900, 1, 1)
        deacticeResult.DemoLastCheckDate = Now
        deacticeResult.DemoCheckCount = 0
        deacticeResult.KeyStr = BH()
        deacticeResult.UrunAdi = BH()
        deacticeResult.user_GUID = BH()
        deacticeResult.user_PC = BH()
        deacticeResult.reg_date = New Date(1900, 1, 1)
        Class1.EvaluationStructureCollection.Clear()
        Class1.EvaluationStructureCollection.Add(deacticeResult)
        deacticeResult = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub RegisterForm_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        Dim bilgiarray As ArrayList = GetRegisterInfo()
        ' The cleaned reply is split on "R" into three pieces: start date, last-check date (both
        ' year-month-day) and a month count. A BH() reply after an error leaves fewer pieces, and
        ' the indexing throws uncaught.
        Dim parts As String() = GetLicenceDateFromServer(bilgiarray).Replace(xX(), BH()).Replace(xx(), cf()).Replace(xk(), BH()).Trim.Split("R")
        Dim Startdate As New Date(parts(0).Trim.Split("-")(0), parts(0).Trim.Split("-")(1), parts(0).Trim.Split("-")(2))
        Dim lastcheckdate As New Date(parts(1).Trim.Split("-")(0), parts(1).Trim.Split("-")(1), parts(1).Trim.Split("-")(2))
        ' Int truncates the month count. For example, 12 months added to the last-check date, with
        ' a start date equal to the last check, gives about 365 days below.
        Dim regplusLicenceperiodDate As Date = DateAdd(DateInterval.Month, Int(parts(2).Trim()), lastcheckdate)
        ' This local variable hides the remaindays field, so the field is not changed here.
        Dim remaindays As Long = DateDiff(DateInterval.Day, Startdate, regplusLicenceperiodDate, FirstDayOfWeek.Sunday)
        MsgBox(xY() & remaindays)
    End Sub
    ''' <summary>
    ''' Runs the same path that btnActivate takes when it shows the deactivation text.
    ''' </summary>
    Private Sub ButtonDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeactivate.Click
        deaktive_et()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            LinkLabel1.LinkVisited = True
            ' Any failure to open xy() is reported in a message box rather than thrown.
            Process.Start(xy())
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
