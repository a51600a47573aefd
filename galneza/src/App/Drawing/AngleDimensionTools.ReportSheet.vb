' Builds a spreadsheet-style report through a late-bound COM automation object created at run
' time. Every member name, cell address and literal text comes from App2.AttributeKeys and is
' invoked through CallByName. BuildReport first selects cells one at a time and writes header
' values into them, then formats whatever is selected. It then picks a label from a numeric value
' on ActiveDocumentHost.ActiveDoc1 and fills one row per entry of hazir_liste, starting at row 3.
' Most formatting and value calls act on the application's current selection rather than on a
' named range, so the order of the select calls decides which cells each step changes.
Namespace App.Drawing
Partial Module AngleDimensionTools

    ''' <summary>
    ''' hazir_liste holds one pipe-delimited string per data row, and its Count also sets the row
    ''' suffix of ranges selected later. basliktipi only matters when it equals AttributeKeys.aEh(),
    ''' which forces the label chosen below.
    ''' </summary>
    Public Sub BuildReport(hazir_liste As List(Of String), ByVal basliktipi As String)
        Dim uygulama As Object
        ' CreateObject creates the COM class named by the first key on the server named by the
        ' second. If the class cannot be created it throws, and nothing below runs.
        uygulama = CreateObject(App2.AttributeKeys.bk(), App2.AttributeKeys.ai())
        Dim bookx As Object
        ' Walks three property gets from the application and takes item 1 of the resulting
        ' collection. COM collections are 1-based. Every later range lookup goes through bookx.
        bookx = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.bL(), CallType.Get), App2.AttributeKeys.bb(), CallType.Get), App2.AttributeKeys.bl(), CallType.Get)(1)

        ' Each pair of lines selects one cell by address key, then writes a value through the
        ' application's CD.adr object. The value lands in whatever was just selected, so swapping
        ' the order would write into the previously selected cell.
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.Zr()), App2.AttributeKeys.ZS(), CallType.Method)
        CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.adr(), CallType.Get), App2.AttributeKeys.aBh(), CallType.Let, App2.AttributeKeys.vo())
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.aDG()), App2.AttributeKeys.ZS(), CallType.Method)
        CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.adr(), CallType.Get), App2.AttributeKeys.aBh(), CallType.Let, App2.AttributeKeys.adS())
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.aBj()), App2.AttributeKeys.ZS(), CallType.Method)
        CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.adr(), CallType.Get), App2.AttributeKeys.aBh(), CallType.Let, App2.AttributeKeys.dj())
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.ads()), App2.AttributeKeys.ZS(), CallType.Method)
        CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.adr(), CallType.Get), App2.AttributeKeys.aBh(), CallType.Let, App2.AttributeKeys.dK())
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.adT()), App2.AttributeKeys.ZS(), CallType.Method)
        CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.adr(), CallType.Get), App2.AttributeKeys.aBh(), CallType.Let, App2.AttributeKeys.adt())
        ' Re-selects the aDG address used earlier, so the call on the next line runs with that
        ' cell active.
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.aDG()), App2.AttributeKeys.ZS(), CallType.Method)
        ' Gets the Zt object for the aDz key, reads its adU member and calls that member's adu
        ' method with no arguments.
        CallByName(CallByName(CallByName(bookx, App2.AttributeKeys.Zt(), CallType.Get, App2.AttributeKeys.aDz()), App2.AttributeKeys.adU(), CallType.Get), App2.AttributeKeys.adu(), CallType.Method)
        ' This selection decides which cells the block of nine settings below changes.
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.adV()), App2.AttributeKeys.ZS(), CallType.Method)

        Dim koordinat_adi As String
        Dim sayac As Integer

        ' hizalama is read from the application's CD.Zx member, so the nine property writes that
        ' follow apply to the range selected just before. The numbers are passed to the COM server
        ' as they stand.
        Dim hizalama As Object = CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get)
        CallByName(hizalama, App2.AttributeKeys.Zz(), CallType.Let, -4108)
        CallByName(hizalama, App2.AttributeKeys.zA(), CallType.Let, -4107)
        CallByName(hizalama, App2.AttributeKeys.za(), CallType.Let, False)
        CallByName(hizalama, App2.AttributeKeys.zB(), CallType.Let, 0)
        CallByName(hizalama, App2.AttributeKeys.zb(), CallType.Let, False)
        CallByName(hizalama, App2.AttributeKeys.zC(), CallType.Let, 0)
        CallByName(hizalama, App2.AttributeKeys.zc(), CallType.Let, False)
        CallByName(hizalama, App2.AttributeKeys.zD(), CallType.Let, -5002)
        CallByName(hizalama, App2.AttributeKeys.zd(), CallType.Let, False)
        ' Setting the local to Nothing releases this reference; the settings already sent stay
        ' applied.
        hizalama = Nothing

        ' Each of the three blocks below follows one pattern: select an address, fetch the Zy
        ' object of the selection, set two properties, release it.
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.adV()), App2.AttributeKeys.ZS(), CallType.Method)
        Dim yazi1 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.Zy(), CallType.Get)
        ' yazi1 and yazi2 differ only in the number written to adv, while yazi3 sets zJ instead.
        ' All three set zj to 0.
        CallByName(yazi1, App2.AttributeKeys.adv(), CallType.Let, -16776961)
        CallByName(yazi1, App2.AttributeKeys.zj(), CallType.Let, 0)
        yazi1 = Nothing

        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.adW()), App2.AttributeKeys.ZS(), CallType.Method)
        Dim yazi2 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.Zy(), CallType.Get)
        CallByName(yazi2, App2.AttributeKeys.adv(), CallType.Let, -10477568)
        CallByName(yazi2, App2.AttributeKeys.zj(), CallType.Let, 0)
        yazi2 = Nothing

        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.adw()), App2.AttributeKeys.ZS(), CallType.Method)
        Dim yazi3 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.Zy(), CallType.Get)
        CallByName(yazi3, App2.AttributeKeys.zJ(), CallType.Let, -4105)
        CallByName(yazi3, App2.AttributeKeys.zj(), CallType.Let, 0)
        yazi3 = Nothing

        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.adX()), App2.AttributeKeys.ZS(), CallType.Method)
        ' Starts from the ai() text, so a value with no matching Case keeps that default label.
        koordinat_adi = App2.AttributeKeys.ai()
        ' The value read from ActiveDoc1 is compared against each Case number. For example, 23036
        ' selects adZ(), and any unlisted number leaves the default.
        Select Case CallByName(ActiveDocumentHost.ActiveDoc1, App2.AttributeKeys.dH(), CallType.Get)
            Case 0
                koordinat_adi = App2.AttributeKeys.adx()
            Case 4326
                koordinat_adi = App2.AttributeKeys.adY()
            Case 23035
                koordinat_adi = App2.AttributeKeys.ady()
            Case 23036
                koordinat_adi = App2.AttributeKeys.adZ()
            Case 23037
                koordinat_adi = App2.AttributeKeys.adz()
            Case 23038
                koordinat_adi = App2.AttributeKeys.aEA()
            Case 5253
                koordinat_adi = App2.AttributeKeys.aEa()
            Case 5254
                koordinat_adi = App2.AttributeKeys.aEB()
            Case 5255
                koordinat_adi = App2.AttributeKeys.aEb()
            Case 5256
                koordinat_adi = App2.AttributeKeys.aEC()
            Case 5257
                koordinat_adi = App2.AttributeKeys.aEc()
            Case 5258
                koordinat_adi = App2.AttributeKeys.aED()
            Case 5259
                koordinat_adi = App2.AttributeKeys.aEd()
            Case 2319
                koordinat_adi = App2.AttributeKeys.aEE()
            Case 2320
                koordinat_adi = App2.AttributeKeys.aEe()
            Case 2321
                koordinat_adi = App2.AttributeKeys.aEF()
            Case 2322
                koordinat_adi = App2.AttributeKeys.aEf()
            Case 2323
                koordinat_adi = App2.AttributeKeys.aEG()
            Case 2324
                koordinat_adi = App2.AttributeKeys.aEg()
            Case 2325
                koordinat_adi = App2.AttributeKeys.aEH()
        End Select
        ' When basliktipi equals aEh(), the label becomes adY(), the same text used for Case 4326,
        ' whatever ActiveDoc1 returned.
        If basliktipi = App2.AttributeKeys.aEh() Then
            koordinat_adi = App2.AttributeKeys.adY()
        End If
        ' Writes the chosen label into the cell selected at the adX address.
        CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.adr(), CallType.Get), App2.AttributeKeys.aBh(), CallType.Let, koordinat_adi)

        ' The address is aEI() followed by 3 plus the entry count. With 4 entries the data rows
        ' run 3 to 6 and the suffix is 7; with an empty list it is 3. The zI settings below act on
        ' this selection.
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.aEI() & CStr(3 + hazir_liste.Count)), App2.AttributeKeys.ZS(), CallType.Method)
        ' Items 5 and 6 of the zI collection get zi set to -4142, while items 7 to 12 get a
        ' different set of values.
        CallByName(CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 5), App2.AttributeKeys.zi(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 6), App2.AttributeKeys.zi(), CallType.Let, -4142)

        ' Each of items 7 to 12 receives zi 1, zJ 0, zj 0 and zK 2. The six blocks are identical
        ' apart from the index passed to zI.
        Dim kenar7 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 7)
        CallByName(kenar7, App2.AttributeKeys.zi(), CallType.Let, 1)
        CallByName(kenar7, App2.AttributeKeys.zJ(), CallType.Let, 0)
        CallByName(kenar7, App2.AttributeKeys.zj(), CallType.Let, 0)
        CallByName(kenar7, App2.AttributeKeys.zK(), CallType.Let, 2)
        kenar7 = Nothing

        Dim kenar8 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 8)
        CallByName(kenar8, App2.AttributeKeys.zi(), CallType.Let, 1)
        CallByName(kenar8, App2.AttributeKeys.zJ(), CallType.Let, 0)
        CallByName(kenar8, App2.AttributeKeys.zj(), CallType.Let, 0)
        CallByName(kenar8, App2.AttributeKeys.zK(), CallType.Let, 2)
        kenar8 = Nothing

        Dim kenar9 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 9)
        CallByName(kenar9, App2.AttributeKeys.zi(), CallType.Let, 1)
        CallByName(kenar9, App2.AttributeKeys.zJ(), CallType.Let, 0)
        CallByName(kenar9, App2.AttributeKeys.zj(), CallType.Let, 0)
        CallByName(kenar9, App2.AttributeKeys.zK(), CallType.Let, 2)
        kenar9 = Nothing

        Dim kenar10 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 10)
        CallByName(kenar10, App2.AttributeKeys.zi(), CallType.Let, 1)
        CallByName(kenar10, App2.AttributeKeys.zJ(), CallType.Let, 0)
        CallByName(kenar10, App2.AttributeKeys.zj(), CallType.Let, 0)
        CallByName(kenar10, App2.AttributeKeys.zK(), CallType.Let, 2)
        kenar10 = Nothing

        Dim kenar11 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 11)
        CallByName(kenar11, App2.AttributeKeys.zi(), CallType.Let, 1)
        CallByName(kenar11, App2.AttributeKeys.zJ(), CallType.Let, 0)
        CallByName(kenar11, App2.AttributeKeys.zj(), CallType.Let, 0)
        CallByName(kenar11, App2.AttributeKeys.zK(), CallType.Let, 2)
        kenar11 = Nothing

        Dim kenar12 As Object = CallByName(CallByName(CallByName(uygulama, App2.AttributeKeys.CD(), CallType.Get), App2.AttributeKeys.Zx(), CallType.Get), App2.AttributeKeys.zI(), CallType.Get, 12)
        CallByName(kenar12, App2.AttributeKeys.zi(), CallType.Let, 1)
        CallByName(kenar12, App2.AttributeKeys.zJ(), CallType.Let, 0)
        CallByName(kenar12, App2.AttributeKeys.zj(), CallType.Let, 0)
        CallByName(kenar12, App2.AttributeKeys.zK(), CallType.Let, 2)
        kenar12 = Nothing

        ' sayac counts rows written, and the row number is 2 + sayac. The first entry goes to row
        ' 3 and the last to row 2 + Count. An empty list writes no rows.
        sayac = 0
        For Each satir As String In hazir_liste
            sayac = sayac + 1
            ' The split array is wrapped in a one-element Object array so CallByName passes the
            ' whole field array as one value for the bm-to-br range. Otherwise its fields would be
            ' spread into separate arguments. An entry with no pipe gives a one-element array.
            CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.bm() & CStr(2 + sayac), App2.AttributeKeys.br() & CStr(2 + sayac)), App2.AttributeKeys.bN(), CallType.Let, New Object() {satir.Split("|"c)})
            ' Each data row also gets property aEi set to aEJ() on the bO-to-ca range of the same
            ' row number.
            CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.bO() & CStr(2 + sayac), App2.AttributeKeys.ca() & CStr(2 + sayac)), App2.AttributeKeys.aEi(), CallType.Let, App2.AttributeKeys.aEJ())
        Next

        ' Selects the aEj address with the same 3-plus-Count suffix, leaving that cell active when
        ' the method returns.
        CallByName(CallByName(bookx, App2.AttributeKeys.bM(), CallType.Get, App2.AttributeKeys.aEj() & CStr(3 + hazir_liste.Count)), App2.AttributeKeys.ZS(), CallType.Method)
        ' Sets Zu on three Zt objects chosen by key, writing 19, 19 and 35 in turn.
        CallByName(CallByName(bookx, App2.AttributeKeys.Zt(), CallType.Get, App2.AttributeKeys.Zv()), App2.AttributeKeys.Zu(), CallType.Let, 19)
        CallByName(CallByName(bookx, App2.AttributeKeys.Zt(), CallType.Get, App2.AttributeKeys.ZU()), App2.AttributeKeys.Zu(), CallType.Let, 19)
        CallByName(CallByName(bookx, App2.AttributeKeys.Zt(), CallType.Get, App2.AttributeKeys.ZV()), App2.AttributeKeys.Zu(), CallType.Let, 35)
        ' These two application properties are set only after all content and formatting have been
        ' written.
        CallByName(uygulama, App2.AttributeKeys.CE(), CallType.Let, True)
        CallByName(uygulama, App2.AttributeKeys.Ce(), CallType.Let, True)
        ' Releasing both references leaves the COM application running; no quit or close call is
        ' made here.
        bookx = Nothing
        uygulama = Nothing
    End Sub

End Module
End Namespace
