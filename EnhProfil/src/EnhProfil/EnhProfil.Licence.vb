' Decides whether the product may run, first from registration items stored locally and then from
' a licence reply fetched from a server, both through ObjLib.AppSession.RegisterForm. The local
' record must match the product name and pass a period check built from its start date and month
' count before the server is asked. Tokens in the server reply decide whether key dates are reset,
' a check count is raised, or server and licence dates are parsed for a second expiry check.
Option Compare Text

Imports System.Math
Imports ProjectText

Namespace EnhProfil
Partial Public Class EnhProfil
    
    Public Shared Function CheckLicence() As Boolean
        CheckLicence = False
        Dim evalstat As Boolean = False
        Dim registerinitems As ArrayList
        registerinitems = ObjLib.AppSession.RegisterForm.GetRegisterInfo
        If registerinitems(0) = TextResources.dK Then
            registerinitems(0) = TextResources.dK
            Dim es As New ObjLib.EvaluationStructure
            es.UrunAdi = TextResources.dK
            es.user_PC = TextResources.dK
            es.DemoStartDate = New Date(1900, 1, 1)
            es.DemoLastCheckDate = Now
            es.DemoCheckCount = 0
            es.KeyStr = TextResources.dK
            es.UrunAdi = TextResources.dK
            es.user_GUID = TextResources.dK
            es.user_PC = TextResources.dK
            es.reg_date = New Date(1900, 1, 1)
            ObjLib.AppSession.EvaluationStructureCollection.Clear()
            ObjLib.AppSession.EvaluationStructureCollection.Add(es)
            es = Nothing
            SaveSetting(TextResources.nr, TextResources.nS, TextResources.ns, 0)
            SaveSetting(TextResources.nr, TextResources.nT, TextResources.nt, TextResources.dK)

        ElseIf Application.ProductName <> registerinitems(0) Then
            evalstat = False
            Exit Function
        End If
        ' And evaluates every operand. Items 5 and 6 are read only when items 0, 1 and 2 differ
        ' from TextResources.dK and item 4 is below 10.
        If CBool(registerinitems(0) <> TextResources.dK And registerinitems(1) <> TextResources.dK And registerinitems(2) <> TextResources.dK And registerinitems(4) < 10) Then
            evalstat = True
            Dim nowdatex As Date = Now
            Dim sdate As Date = CType(registerinitems(5), Date)
            Dim scntval As Object = registerinitems(6)
            ' Example: a start date plus 3 months, checked 10 days after that end, gives
            ' remainingDays of -10 and resets the key dates.
            Dim scnd As Date = DateAdd(DateInterval.Month, scntval, sdate)

            evalstat = True
            Dim remainingDays As Long = DateDiff(DateInterval.Day, nowdatex, scnd)
            If remainingDays < 0 Then
                evalstat = False
                ObjLib.AppSession.RegisterForm.RESETkeyDates()

            End If
        Else
            evalstat = False
            Exit Function
        End If
        Dim licinfo_server As String
        licinfo_server = ObjLib.AppSession.RegisterForm.GetLicenceDateFromServer(registerinitems)

        If licinfo_server.Trim = TextResources.dK Then
            evalstat = False
            Exit Function
        Else
            ' Contains and Replace compare by ordinal value, so Option Compare Text does not apply
            ' to them.
            If Not licinfo_server.Contains(TextResources.nU) And licinfo_server.Contains(TextResources.Ju) Then
                ObjLib.AppSession.RegisterForm.RESETkeyDates()
            Else
                If Not licinfo_server.Contains(TextResources.nu) Then
                    ObjLib.AppSession.RegisterForm.SetCheckCount()
                Else
                    ObjLib.AppSession.RegisterForm.ResetCheckCount()
                    ObjLib.AppSession.RegisterForm.SetCheckDate()
                    licinfo_server = licinfo_server.Replace(TextResources.nU, TextResources.dK)
                    licinfo_server = licinfo_server.Replace(TextResources.nu, TextResources.ix)
                    licinfo_server = licinfo_server.Replace(TextResources.Ju, TextResources.dK)
                    licinfo_server = licinfo_server.Trim
                    Dim licinfo_server_ar() As String
                    ' The string "R" is converted to the character R. The cleaned reply must then
                    ' hold at least three parts: a server date, a licence date and a month count.
                    ' Each date is written as year, month and day joined by hyphens.
                    licinfo_server_ar = licinfo_server.Split("R")
                    Dim nowdate_server As Date = New Date(CInt(licinfo_server_ar(0).Trim.Split("-")(0)), CInt(licinfo_server_ar(0).Trim.Split("-")(1)), CInt(licinfo_server_ar(0).Trim.Split("-")(2)))
                    Dim licdate_server As Date = New Date(CInt(licinfo_server_ar(1).Trim.Split("-")(0)), CInt(licinfo_server_ar(1).Trim.Split("-")(1)), CInt(licinfo_server_ar(1).Trim.Split("-")(2)))
                    ' Int truncates the month count. Expiry is measured against the server's date,
                    ' not the local clock.
                    Dim clid_def As Date = DateAdd(DateInterval.Month, Int(licinfo_server_ar(2).Trim), licdate_server)
                    ObjLib.AppSession.RegisterForm.SetRegDate(licdate_server)
                    evalstat = True
                    Dim remainingDays As Long = DateDiff(DateInterval.Day, nowdate_server, clid_def)
                    If remainingDays < 0 Then
                        ObjLib.AppSession.RegisterForm.RESETkeyDates()
                        evalstat = False
                    End If
                End If
            End If
            If evalstat = False Then
                CheckLicence = False
                Exit Function
            End If
            If evalstat = True Then CheckLicence = True
        End If
    End Function

    ''' <summary>
    ''' Delegates to Drafting.ProfileDrawer.RebuildProfileMap with no further work.
    ''' </summary>
    Shared Sub Regen_hazirla()
        Drafting.ProfileDrawer.RebuildProfileMap()
    End Sub
End Class
End Namespace
