' Computes and draws a table of calculated values for a profile's pole groups, as a point entity.
' iletken_hesapla_yeniden groups the profile's poles by a positive-DirekAort owner and solves a
' cubic per group and per temperature step. It stores each result as a delimited text record in
' montaj_verileri, and builds a second record set in montajstringsagmi for the one group whose
' DirekAort is nearest a_kritik. drawalt renders both lists as gridded OpenGL tables through
' montajlistesiyaz, placing the second below the first by the bottom y left in ye; regen reruns
' the calculation and recompiles the entity's display list so Draw can replay it. Drawalt_explode
' sends the same lists through montajlistesiyaz_explode, which builds string rows and can pass
' them to montajListExcelYaz, a late-bound COM writer. The calculation must run before either
' drawing path, since both read the lists and aortmparametre it fills; Option Compare Text makes
' every string comparison here case-insensitive.
Option Compare Text

Imports ObjLib
Imports Tao.OpenGl
Imports Drafting
Imports ProjectText

Namespace EnhProfil
''' <summary>
''' Drawing relies on the inherited ID, _x and _y: a nonzero ID names the display list compiled in
''' regen, and X and Y are the table origin that drawalt translates to. Width and Height only feed
''' the bounding box.
''' </summary>
Public Class EnhMontajListesi
    Inherits ObjLib.PointEnt

    Public Width As Double
    Public Height As Double

    ''' <summary>
    ''' Shared by every call to the five-argument textyaz, which overwrites its size, angle, text
    ''' and origin before drawing, so after a table is drawn it holds the last cell written.
    ''' </summary>
    Public TextObj As New ObjLib.TextObj

    ''' <summary>
    ''' Entry 0 holds the temperature range as temin &amp; TextResources.ei() &amp; tmaxx; after it
    ''' come one record per group per temperature step, with groups in iletkenlistesi order. Rebuilt
    ''' by iletken_hesapla_yeniden and read by both drawing paths.
    ''' </summary>
    Dim montaj_verileri As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Same layout as montaj_verileri, but holding only the group whose DirekAort is closest to
    ''' a_kritik, computed with E_ani instead of E_devamli.
    ''' </summary>
    Dim montajstringsagmi As List(Of String) = New List(Of String)

    ''' <summary>
    ''' DirekAort of the group chosen for montajstringsagmi; drawalt and Drawalt_explode compare
    ''' each group's DirekAort with it to find that group's first pole number.
    ''' </summary>
    Dim aortmparametre As Double
    Dim ty_list() As Double = New Double() {87.81, 44.24, 149.13, 59.41}
    Dim aciklikdizileri(,) As Double = New Double(3, 4) {{76.93, 95.67, 0, 0, 0},
                                                         {44.24, 0, 0, 0, 0},
                                                         {185.82, 133.5, 106.3, 135.32, 0},
                                                         {59.41, 0, 0, 0, 0}}
    ''' <summary>
    ''' One group: aortDirek is a pole with positive DirekAort, and a_list holds the poles that
    ''' point to it through a negative DirekAort, followed by aortDirek itself as the last element,
    ''' so a_list is never empty.
    ''' </summary>
    Public Structure aortlisttype
        Dim aortDirek As Direk
        Dim a_list As List(Of Direk)
    End Structure

    ''' <summary>
    ''' Groups in profile order; both drawing paths do nothing while this list is empty.
    ''' </summary>
    Dim iletkenlistesi As List(Of aortlisttype) = New List(Of aortlisttype)

    ''' <summary>
    ''' Lowest y reached by the last montajlistesiyaz call, in table-local coordinates; drawalt uses
    ''' it to place the second table below the first.
    ''' </summary>
    Dim ye As Double

    'transformasyon
    Dim Tdx As Double
    ''' <summary>
    ''' Tdx and Tdy are added to every position by the nine-argument textyaz and by cizgiciz;
    ''' Drawalt_explode sets both from its arguments.
    ''' </summary>
    Dim Tdy As Double

    ''' <summary>
    ''' Rows built by montajlistesiyaz_explode. Each is a string array of kolonsayisi + 4 cells:
    ''' index 0 holds a title or pole label, 1 and 2 hold labels, and 3 onward hold one value per
    ''' temperature column.
    ''' </summary>
    Dim montajlistesilist As List(Of String()) = New List(Of String())

    Sub New()

    End Sub
    ''' <summary>
    ''' Places the table at Pt with a default size of 500 by 1000. The text style is read late-bound
    ''' from AppSession.ActiveDoc1, so an active document has to exist when this constructor runs.
    ''' </summary>
    Sub New(ByVal ID As Integer,
            ByVal Pt As Vector,
            ByVal LayerName As Layers,
            ByVal colors As AciColor,
            ByVal CizgiTip As CizgiTipi,
            ByVal lineweight1 As LineWeight)
        Me.ID = ID
        _x = Pt.X
        _y = Pt.Y
        Width = 500
        Height = 1000

        _Layer = LayerName
        _Color = colors
        MyLineType = CizgiTip
        _LineTypeScale = 1

        _LineWeight = lineweight1


        TextObj.TextStyle = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.dX(), CallType.Get), TextResources.dx(), CallType.Get)
        Type = EntityType.ENH_Montaj_Listesi
        ProfileDrawer.InitializeEntity(Me)

    End Sub

    ''' <summary>
    ''' The box extends 50 left of and 200 below the origin, and is 100 wider and 500 taller than
    ''' Width and Height. With X = 100, Y = 200 and the default size, it starts at (50, 0) with size
    ''' 600 by 1500.
    ''' </summary>
    Public Overrides Sub BBoxupdate()
        BOundingBox.X = X - 50
        BOundingBox.Y = Y - 200
        BOundingBox.Width = Width + 100
        BOundingBox.Height = Height + 500
    End Sub

    ''' <summary>
    ''' With a nonzero ID the list compiled by the last regen is replayed, so record changes made
    ''' since then do not appear; with ID 0 the tables are drawn directly on every call.
    ''' </summary>
    Overrides Sub Draw()
        If Me.ID <> 0 Then
            Gl.glCallList(Me.ID)
        Else
            drawalt()
        End If

    End Sub
    ''' <summary>
    ''' Draws both tables relative to (X, Y) and restores the GL matrix afterwards. The first table
    ''' numbers poles from the first pole of the first group; the second starts from the first pole
    ''' of the group whose DirekAort equals aortmparametre, and keeps the first group's number if no
    ''' group matches.
    ''' </summary>
    Public Overrides Sub drawalt()
        If iletkenlistesi.Count > 0 Then
            Gl.glPushMatrix()
            Gl.glTranslated(X, Y, 0)

            ye = 0
            Dim dirsay = iletkenlistesi(0).a_list(0).DirekNo
            montajlistesiyaz(montaj_verileri, dirsay, TextResources.dY())
            ' ye is the bottom y of the first table, so translating by ye - 20 puts the second
            ' table's origin 20 units below it; the second call then measures its own y values
            ' from 0 again.
            Gl.glTranslated(0, ye - 20, 0)

            For Each aortitem As aortlisttype In iletkenlistesi
                If aortitem.aortDirek.DirekAort = aortmparametre Then
                    dirsay = aortitem.a_list(0).DirekNo
                    Exit For
                End If
            Next
            montajlistesiyaz(montajstringsagmi, dirsay, TextResources.dy())

            Gl.glPopMatrix()
        End If

    End Sub

    ''' <summary>
    ''' Export counterpart of drawalt: the same two record lists go through montajlistesiyaz_explode
    ''' instead of OpenGL.
    ''' </summary>
    Sub Drawalt_explode(dx As Double, dy As Double, profilobj As ENH_profil)
        Tdx = dx
        Tdy = dy
        If iletkenlistesi.Count > 0 Then


            ye = 0
            Dim dirsay = iletkenlistesi(0).a_list(0).DirekNo

            ' When the flag read late-bound from the main form (TextResources.DR(), then
            ' TextResources.dZ()) is not False, numbering starts one lower; for example, a first
            ' pole number of 4 gives labels starting at 3.
            If CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dZ(), CallType.Get) = False Then
                dirsay = iletkenlistesi(0).a_list(0).DirekNo
            Else
                dirsay = iletkenlistesi(0).a_list(0).DirekNo - 1
            End If

            montajlistesiyaz_explode(montaj_verileri, dirsay, TextResources.dY(), profilobj)

            ' montajlistesiyaz_explode does not assign ye, so after the reset above this line
            ' lowers Tdy by 20.
            Tdy += (ye - 20)

            For Each aortitem As aortlisttype In iletkenlistesi
                If aortitem.aortDirek.DirekAort = aortmparametre Then
                    If CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get), TextResources.dZ(), CallType.Get) = False Then
                        dirsay = aortitem.a_list(0).DirekNo
                    Else
                        dirsay = aortitem.a_list(0).DirekNo - 1
                    End If

                    Exit For
                End If
            Next
            ' Called second; montajlistesiyaz_explode compares this title with TextResources.dY()
            ' to decide whether to clear the accumulated rows first or to write them out at the
            ' end.
            montajlistesiyaz_explode(montajstringsagmi, dirsay, TextResources.dy(), profilobj)

        End If

    End Sub
    ''' <summary>
    ''' Unlike the five-argument overload, creates a separate TextObj entity with its own id from
    ''' AppSession.GetGlID(), positioned at (x, y) shifted by Tdx and Tdy, and regenerates it. The
    ''' rotation is carried in the z component of the angle vector.
    ''' </summary>
    Private Sub textyaz(ByVal txt As String, ByVal x As Double, ByVal y As Double, ByVal textsize As Double, ByVal aci As Double,
                        ByVal layer As Layers, ByVal color1 As AciColor, ByVal linetype1 As CizgiTipi, ByVal textstyle1 As TextStylesInfo)
        Dim yaziacisi As Vector
        yaziacisi.Z = aci

        Dim textkonum As Vector = New Vector(x, y, 0) + New Vector(Tdx, Tdy, 0)

        Dim textObj1 As ObjLib.TextObj = New ObjLib.TextObj(textkonum,
                                              0,
                                              AppSession.GetGlID(),
                                              layer,
                                              color1,
                                              linetype1,
                                              -1,
                                              textstyle1,
                                              textsize,
                                              txt,
                                              yaziacisi,
                                              False)
        textObj1.BBoxupdate()
        textObj1.regen()


    End Sub

    ''' <summary>
    ''' Both end points are scaled by olcek before the Tdx, Tdy offset is added, so the offset is
    ''' not scaled: p1 = (1, 2) with olcek 10, Tdx = 5 and Tdy = 0 becomes (15, 20).
    ''' </summary>
    Sub cizgiciz(olcek As Double, p1 As Vector, p2 As Vector, layer As Layers, color1 As AciColor, linetype1 As CizgiTipi)
        'cizgi cizimi
        Dim line1 As Line
        line1 = New Line(p1 * olcek + New Vector(Tdx, Tdy, 0),
                             p2 * olcek + New Vector(Tdx, Tdy, 0),
                             0,
                             AppSession.GetGlID(),
                             layer,
                             color1, linetype1,
                             -1)
        line1.regen()
        line1.BBoxupdate()

    End Sub

    ''' <summary>
    ''' Writes rows into the item at index 1 of a collection reached from a COM object made by
    ''' CreateObject with resource-supplied names; every member is addressed late-bound through
    ''' CallByName. kolonsayisi counts columns from t1 to t2 in steps of 5, so t1 = -15 and t2 = 45
    ''' give 60/5 + 1 = 13. References are released by setting them to Nothing.
    ''' </summary>
    Sub montajListExcelYaz(t1 As Integer, t2 As Integer, strlist As List(Of String()))
        Dim sheet As Object
        Dim kolonsayisi = CInt((t2 - t1) / 5 + 1)

        Dim aralik
        Dim secim As Object
        Dim kenar As Object

        Dim excel As Object = CreateObject(TextResources.dz(), TextResources.dK())
        Dim worksheets = CallByName(CallByName(CallByName(excel, TextResources.EA(), CallType.Get), TextResources.Ea(), CallType.Get), TextResources.EB(), CallType.Get)

        sheet = worksheets(1)

        aralik = CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.EC())
        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.Ec()), TextResources.ED(), CallType.Method)
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.Ee())
        CallByName(CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EF(), CallType.Get), TextResources.Ef(), CallType.Let, True)
        CallByName(CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EF(), CallType.Get), TextResources.EG(), CallType.Let, 16)

        CallByName(CallByName(sheet, TextResources.Eg(), CallType.Get, TextResources.EH()), TextResources.Eh(), CallType.Let, 12)
        CallByName(CallByName(sheet, TextResources.Eg(), CallType.Get, TextResources.EI()), TextResources.Eh(), CallType.Let, 14.86)

        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.Ei()), TextResources.ED(), CallType.Method)
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.EJ())

        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.Ej()), TextResources.ED(), CallType.Method)
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.EK())

        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.Ek()), TextResources.ED(), CallType.Method)
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.EL())

        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.El()), TextResources.ED(), CallType.Method)

        ' Each formatting block takes the current selection into secim, sets the same nine
        ' properties, clears secim, and then invokes TextResources.Eq() on the selection. The
        ' block after the range at first index 3 sets the third property to False; the other
        ' blocks set it to True.
        secim = CallByName(excel, TextResources.Ed(), CallType.Get)
        CallByName(secim, TextResources.EM(), CallType.Let, -4108)
        CallByName(secim, TextResources.Em(), CallType.Let, -4107)
        CallByName(secim, TextResources.EN(), CallType.Let, True)
        CallByName(secim, TextResources.En(), CallType.Let, 0)
        CallByName(secim, TextResources.EO(), CallType.Let, False)
        CallByName(secim, TextResources.Eo(), CallType.Let, 0)
        CallByName(secim, TextResources.EP(), CallType.Let, False)
        CallByName(secim, TextResources.Ep(), CallType.Let, -5002)
        CallByName(secim, TextResources.EQ(), CallType.Let, False)
        secim = Nothing
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        ' One header cell per temperature: with t1 = -15, the cells at (4, 5), (4, 6) and onward
        ' receive TextResources.Er() followed by -15, -10, and so on up to t2.
        For i As Integer = 0 To kolonsayisi - 1
            CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get,
                                  CallByName(sheet, TextResources.ER(), CallType.Get, 4, 5 + i),
                                  CallByName(sheet, TextResources.ER(), CallType.Get, 4, 5 + i)), TextResources.ED(), CallType.Method)
            CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.Er() & (t1 + i * 5))
        Next

        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.ES()), TextResources.ED(), CallType.Method)
        secim = CallByName(excel, TextResources.Ed(), CallType.Get)
        CallByName(secim, TextResources.EM(), CallType.Let, -4108)
        CallByName(secim, TextResources.Em(), CallType.Let, -4107)
        CallByName(secim, TextResources.EN(), CallType.Let, True)
        CallByName(secim, TextResources.En(), CallType.Let, 0)
        CallByName(secim, TextResources.EO(), CallType.Let, False)
        CallByName(secim, TextResources.Eo(), CallType.Let, 0)
        CallByName(secim, TextResources.EP(), CallType.Let, False)
        CallByName(secim, TextResources.Ep(), CallType.Let, -5002)
        CallByName(secim, TextResources.EQ(), CallType.Let, False)
        secim = Nothing
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.Es()), TextResources.ED(), CallType.Method)
        secim = CallByName(excel, TextResources.Ed(), CallType.Get)
        CallByName(secim, TextResources.EM(), CallType.Let, -4108)
        CallByName(secim, TextResources.Em(), CallType.Let, -4107)
        CallByName(secim, TextResources.EN(), CallType.Let, True)
        CallByName(secim, TextResources.En(), CallType.Let, 0)
        CallByName(secim, TextResources.EO(), CallType.Let, False)
        CallByName(secim, TextResources.Eo(), CallType.Let, 0)
        CallByName(secim, TextResources.EP(), CallType.Let, False)
        CallByName(secim, TextResources.Ep(), CallType.Let, -5002)
        CallByName(secim, TextResources.EQ(), CallType.Let, False)
        secim = Nothing
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get, TextResources.ET()), TextResources.ED(), CallType.Method)

        ' Covers the same number of cells as the header loop, from second index 5 to 4 +
        ' kolonsayisi, but at first index 3.
        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get,
                              CallByName(sheet, TextResources.ER(), CallType.Get, 3, 5),
                              CallByName(sheet, TextResources.ER(), CallType.Get, 3, 4 + kolonsayisi)), TextResources.ED(), CallType.Method)
        secim = CallByName(excel, TextResources.Ed(), CallType.Get)
        CallByName(secim, TextResources.EM(), CallType.Let, -4108)
        CallByName(secim, TextResources.Em(), CallType.Let, -4107)
        CallByName(secim, TextResources.EN(), CallType.Let, False)
        CallByName(secim, TextResources.En(), CallType.Let, 0)
        CallByName(secim, TextResources.EO(), CallType.Let, False)
        CallByName(secim, TextResources.Eo(), CallType.Let, 0)
        CallByName(secim, TextResources.EP(), CallType.Let, False)
        CallByName(secim, TextResources.Ep(), CallType.Let, -5002)
        CallByName(secim, TextResources.EQ(), CallType.Let, False)
        secim = Nothing
        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.Eq(), CallType.Method)

        CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.Et())

        ' Each row array is assigned in one step to a range that starts at second index 2 on its
        ' own row, so element 0 of the array lands in that column. j is incremented after each row
        ' and ends one past the last row written.
        Dim j = 5
        For Each elemn As String() In strlist
            CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get,
                                  CallByName(sheet, TextResources.ER(), CallType.Get, j, 2),
                                  CallByName(sheet, TextResources.ER(), CallType.Get, j, kolonsayisi + 4)), TextResources.ED(), CallType.Method)
            CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, CObj(elemn))
            j += 1
        Next

        ' Range from (3, 2) down to the last written row; the border settings below apply to it.
        CallByName(CallByName(sheet, TextResources.Eb(), CallType.Get,
                              CallByName(sheet, TextResources.ER(), CallType.Get, 3, 2),
                              CallByName(sheet, TextResources.ER(), CallType.Get, j - 1, 3 + kolonsayisi - 1)), TextResources.ED(), CallType.Method)

        ' Border items 5 through 12 of the selection are set: 5 and 6 get one value, and 7 through
        ' 12 share the same four settings.
        CallByName(CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 5), TextResources.Eu(), CallType.Let, -4142)
        CallByName(CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 6), TextResources.Eu(), CallType.Let, -4142)

        kenar = CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 7)
        CallByName(kenar, TextResources.Eu(), CallType.Let, 1)
        CallByName(kenar, TextResources.EV(), CallType.Let, 0)
        CallByName(kenar, TextResources.Ev(), CallType.Let, 0)
        CallByName(kenar, TextResources.EW(), CallType.Let, 2)
        kenar = Nothing

        kenar = CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 8)
        CallByName(kenar, TextResources.Eu(), CallType.Let, 1)
        CallByName(kenar, TextResources.EV(), CallType.Let, 0)
        CallByName(kenar, TextResources.Ev(), CallType.Let, 0)
        CallByName(kenar, TextResources.EW(), CallType.Let, 2)
        kenar = Nothing

        kenar = CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 9)
        CallByName(kenar, TextResources.Eu(), CallType.Let, 1)
        CallByName(kenar, TextResources.EV(), CallType.Let, 0)
        CallByName(kenar, TextResources.Ev(), CallType.Let, 0)
        CallByName(kenar, TextResources.EW(), CallType.Let, 2)
        kenar = Nothing

        kenar = CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 10)
        CallByName(kenar, TextResources.Eu(), CallType.Let, 1)
        CallByName(kenar, TextResources.EV(), CallType.Let, 0)
        CallByName(kenar, TextResources.Ev(), CallType.Let, 0)
        CallByName(kenar, TextResources.EW(), CallType.Let, 2)
        kenar = Nothing

        kenar = CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 11)
        CallByName(kenar, TextResources.Eu(), CallType.Let, 1)
        CallByName(kenar, TextResources.EV(), CallType.Let, 0)
        CallByName(kenar, TextResources.Ev(), CallType.Let, 0)
        CallByName(kenar, TextResources.EW(), CallType.Let, 2)
        kenar = Nothing

        kenar = CallByName(CallByName(excel, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 12)
        CallByName(kenar, TextResources.Eu(), CallType.Let, 1)
        CallByName(kenar, TextResources.EV(), CallType.Let, 0)
        CallByName(kenar, TextResources.Ev(), CallType.Let, 0)
        CallByName(kenar, TextResources.EW(), CallType.Let, 2)
        kenar = Nothing

        ' Two Boolean properties are set on the top-level object only after all writing and
        ' formatting are done.
        CallByName(excel, TextResources.Ew(), CallType.Let, True)
        CallByName(excel, TextResources.EX(), CallType.Let, True)

        sheet = Nothing
        excel = Nothing
    End Sub

    ''' <summary>
    ''' Converts a record list into montajlistesilist rows: a title row, then for each group one row
    ''' of field 2 across the temperatures, followed by one row per pole pair. Records are split on
    ''' ";" and each field on "=", and the number after "=" is used. The rows are cleared when the
    ''' title equals TextResources.dY(), and passed to montajListExcelYaz when it does not.
    ''' </summary>
    Sub montajlistesiyaz_explode(verilistesi As List(Of String), dirsay As Integer, tabloadi As String, profilobj As ENH_profil)
        If tabloadi = TextResources.dY() Then
            montajlistesilist.Clear()
        End If

        Dim strarr = verilistesi(0).Split(";")
        ' The range comes from entry 0: "-15" and "45" give 13 columns. This must equal the number
        ' of temperature records per group, or the stepping below falls out of step.
        Dim kolonsayisi = CInt((CDbl(strarr(1)) - CDbl(strarr(0))) / 5 + 1)

        Dim excelstr(kolonsayisi + 3) As String
        excelstr(0) = tabloadi
        montajlistesilist.Add(excelstr)


        'satırlar
        For activeverisay As Integer = 1 To verilistesi.Count - 2 Step kolonsayisi
            Dim excelstr2(kolonsayisi + 3) As String
            For i As Integer = 0 To kolonsayisi - 1
                Dim elemn = verilistesi(activeverisay + i).Split(";")
                Dim elemn1 = elemn(0).Split("=")
                Dim deger = CDbl(elemn1(1))
                ' Field 0 of the group's first record fills cell 1, rounded to two places.
                If i = 0 Then
                    excelstr2(1) = TextResources.Ex() & Math.Round(deger, 2)  'sıcaklık
                    excelstr2(2) = TextResources.EY()
                End If

                elemn1 = elemn(2).Split("=")
                deger = CDbl(elemn1(1))
                ' Field 2 of each temperature record goes into column 3 + i.
                excelstr2(3 + i) = Math.Round(deger, 2)

            Next
            montajlistesilist.Add(excelstr2)

            ' Fields after the first three form pairs, one per pole row: 7 fields give (7 - 3)/2 =
            ' 2 rows. dirsay grows with each row and is not reset between groups, so numbering
            ' runs on through the whole list.
            For j As Integer = 1 To (verilistesi(activeverisay).Split(";").Length - 3) / 2
                Dim excelstr3(kolonsayisi + 3) As String
                excelstr3(0) = TextResources.Er() & dirsay & TextResources.Ey() & dirsay + 1 'direk numarasi yazılıyor
                For i As Integer = 0 To kolonsayisi - 1
                    Dim elemn = verilistesi(activeverisay + i).Split(";")
                    ' For pair j the label reads field 2j + 1 (3, 5, and so on) and the cell reads
                    ' the next field (4, 6, and so on). Cell 1 is rewritten for every temperature,
                    ' so it ends up holding the last record's value.
                    Dim elemn1 = elemn(2 + j * 2 - 1).Split("=")

                    Dim deger = CDbl(elemn1(1))
                    excelstr3(1) = TextResources.EZ() & j & TextResources.Ez() & Math.Round(deger, 2)
                    excelstr3(2) = TextResources.eA()

                    ' A malformed field shows its message and leaves that cell empty; the
                    ' remaining temperatures are still processed.
                    Try
                        ' Runs exactly once, with j1 = 3 + 2(j - 1), so the value read is the
                        ' field right after the label field.
                        For j1 As Integer = 3 + (j - 1) * 2 To 3 + (j - 1) * 2  'ACIKLIK YAZDIRiliyor
                            elemn1 = elemn(j1 + 1).Split("=")
                            deger = elemn1(1)
                            ' Multiplying by 100 undoes the division by 100 applied when
                            ' iletken_hesapla_yeniden built the record.
                            excelstr3(3 + i) = Math.Round(deger * 100, 2)
                        Next
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                Next
                montajlistesilist.Add(excelstr3)
                dirsay += 1
            Next
        Next

        If tabloadi <> TextResources.dY() Then
            montajListExcelYaz(CInt(strarr(0)), CInt(strarr(1)), montajlistesilist)
        End If


    End Sub
    ''' <summary>
    ''' Draws one record list as a grid, using OpenGL lines and the shared TextObj, relative to the
    ''' caller's translation, and leaves the lowest y in ye. The column count comes from the region
    ''' of the profile's first pole, not from entry 0 of the list, so the two have to agree for the
    ''' values to fit the grid. dirsay is passed ByVal, so numbering changes made here do not reach
    ''' the caller.
    ''' </summary>
    Sub montajlistesiyaz(verilistesi As List(Of String), dirsay As Integer, tabloadi As String)


        Dim profilobj As ENH_profil
        ' The profile is read late-bound from the active document every time the table is drawn.
        profilobj = CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get)

        Dim tx As Double
        Dim ty As Double = 0
        Dim t_bıy As Double

        Dim excelstr1() As String

        ' Vertical cursor: starts at 0 and moves down by a_aralık_sabit (4) for each value
        ' written.
        Dim anahtar As Double
        ' Key of the group being drawn; a record whose field 0 differs from it starts a new group.
        Dim sabitanahtar = TextResources.dK()
        Dim asayi = 0
        Dim textFontsize = 2.0
        Dim a_aralık_sabit As Double = 4

        Dim kol_gen As Double = 15
        Dim kolonsayisi As Integer

        ' Counts the records seen; only the first record, the range entry, draws the column
        ' header.
        Dim baskakolon = 0
        Dim baslik_yazilmali As Boolean = False

        tx = 0 'sag montaj tablosunu ekleyince baslangic noktasi teyin ediliyor

        textyaz(TextResources.ea() & tabloadi & TextResources.eB(), tx - 50, ty + 15, 2, 0)



        Dim sicaklık = profilobj.Direkler(0).SablonEgrisi.bolgeno
        Dim tmino = Get_min_max_sicaklik(sicaklık)
        Dim teminmax As Double = tmino.X
        Dim tmaxmax As Double = tmino.Y

        ' Region 2 gives |-15 - 45|/5 + 1 = 13 columns of kol_gen = 15, so with tx = 0 the grid
        ' spans x = -50 to 13 × 15 - 3 = 192.
        kolonsayisi = Math.Abs(teminmax - tmaxmax) / 5 + 1

        For Each elemn In verilistesi
            excelstr1 = elemn.Split(";")
            baslik_yazilmali = False
            ' On a new group, the cursor restarts 4 below the lowest y reached so far and the
            ' column index returns to 0.
            If sabitanahtar <> excelstr1(0) Then
                ty = anahtar - a_aralık_sabit
                asayi = 0

                sabitanahtar = excelstr1(0)
                baslik_yazilmali = True
            End If

            ' Within a group every record starts at the same y, because ty changes only on a new
            ' group; records in a group differ only in x, through asayi.
            anahtar = ty  'arada bırakacağı

            ' Drawn once, from the first record: the labels sit 10 units (2.5 × 4) above the
            ' cursor, and the grid top is 16 units above it.
            If baskakolon = 0 Then
                textyaz(TextResources.eb(), 33, anahtar + 2.5 * a_aralık_sabit, textFontsize, 0)
                textyaz(TextResources.eC(), -47, anahtar + 2.5 * a_aralık_sabit, textFontsize, 0)
                textyaz(TextResources.ec(), -47, anahtar + 2.5 * a_aralık_sabit - 2 * textFontsize, textFontsize, 0)
                textyaz(TextResources.eD(), -30, anahtar + 2.5 * a_aralık_sabit, textFontsize, 0)
                textyaz(TextResources.ed(), -28, anahtar + 2.5 * a_aralık_sabit - 2 * textFontsize, textFontsize, 0)
                textyaz(TextResources.eE(), -13, anahtar + 2.5 * a_aralık_sabit + textFontsize, textFontsize, 0)
                textyaz(TextResources.ee(), -13, anahtar + 2.5 * a_aralık_sabit - 1 * textFontsize + 0.5, textFontsize, 0)
                textyaz(TextResources.eF(), -11, anahtar + 2.5 * a_aralık_sabit - 3 * textFontsize + 1, textFontsize, 0) 'sıcaklık  altı çizgi başlanıyor

                'direk sayısı + 50 montaj listesi yazıyoruz
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex2f(tx - 50, anahtar + 4 * a_aralık_sabit)
                Gl.glVertex2f(tx + kolonsayisi * kol_gen - 3, anahtar + 4 * a_aralık_sabit)


                Gl.glVertex2f(tx + kolonsayisi * kol_gen - 3, anahtar + 4 * a_aralık_sabit)
                Gl.glVertex2f(tx + kolonsayisi * kol_gen - 3, anahtar + a_aralık_sabit - 1)

                Gl.glVertex2f(tx - 3, anahtar + 4 * a_aralık_sabit)
                Gl.glVertex2f(tx - 3, anahtar + a_aralık_sabit - 1)
                Gl.glVertex2f(tx - 15, anahtar + 4 * a_aralık_sabit)
                Gl.glVertex2f(tx - 15, anahtar + a_aralık_sabit - 1)

                Gl.glVertex2f(tx - 37, anahtar + 4 * a_aralık_sabit)
                Gl.glVertex2f(tx - 37, anahtar + a_aralık_sabit - 1)

                Gl.glVertex2f(tx - 50, anahtar + 4 * a_aralık_sabit)
                Gl.glVertex2f(tx - 50, anahtar + a_aralık_sabit - 1)

                ' Inner vertical dividers, for columns 2 through kolonsayisi, start at anahtar +
                ' 7, below the header's top edge.
                For kz As Integer = 2 To kolonsayisi
                    Gl.glVertex2f(tx + kol_gen * (kz - 1) - 3, anahtar + 7)
                    Gl.glVertex2f(tx + kol_gen * (kz - 1) - 3, anahtar + a_aralık_sabit - 1)
                Next

                Gl.glEnd()

                ' The labels are computed from teminmax rather than read from the records: -15,
                ' -10, and so on for region 2, each 2 units right of its column's left edge. The
                ' numeric argument is converted to text implicitly.
                For kz As Integer = 1 To kolonsayisi   'sıcaklıkların başlıklarını yaz
                    textyaz(teminmax + 5 * (kz - 1), tx + kol_gen * (kz - 1) + 2, anahtar + a_aralık_sabit, textFontsize, 0)
                Next
            End If
            baskakolon = baskakolon + 1

            ' Only fields named TextResources.ef() or TextResources.eG() produce output, and each
            ' value moves the cursor 4 down, so a record's values stack vertically in its own
            ' column.
            For al As Integer = 2 To excelstr1.Count - 1
                Dim elemn1 = excelstr1(al).Split("=")
                If elemn1(0) = TextResources.ef() Or elemn1(0) = TextResources.eG() Then  'gerilme yada ağırlık

                    ' Values from ef() fields are drawn as whole numbers; values from eG() fields
                    ' are multiplied by 100 and shown with two decimals.
                    If elemn1(0) = TextResources.ef() Then  'öyle ise aciklik yazacagız
                        Dim deger = CDbl(elemn1(1))
                        textyaz(FormatNumber(deger, 0), tx + (asayi) * kol_gen, anahtar, textFontsize, 0)
                        anahtar -= a_aralık_sabit


                    Else
                        Dim deger = CDbl(elemn1(1)) * 100
                        textyaz(FormatNumber(deger, 2), tx + (asayi) * kol_gen, anahtar, textFontsize, 0)

                        'eğer yazilmali 
                        If excelstr1(1) = TextResources.eg() & teminmax And baslik_yazilmali = True Then
                            Dim deger11 = CDbl(excelstr1(al - 1).Split("=")(1))
                            textyaz(TextResources.EZ() & dirsay & TextResources.Ez() & FormatNumber(deger11, 2), tx - 35, anahtar, textFontsize, 0)
                            t_bıy = (excelstr1.Count - 1 - 2) / 2
                            textyaz(dirsay & TextResources.Ey() & dirsay + 1, tx - 47, anahtar, textFontsize, 0)
                            dirsay = dirsay + 1
                        End If
                        anahtar -= a_aralık_sabit

                    End If

                    ' On field 2 of a group's first record the group frame is drawn with t_bıy =
                    ' (field count - 3)/2 rows, so 7 fields give 2 rows. Horizontal rules are
                    ' spaced 4 apart, and vertical rules are placed at every column edge and at x
                    ' - 15, x - 37 and x - 50.
                    If al = 2 And baslik_yazilmali = True Then
                        t_bıy = (excelstr1.Count - 1 - 2) / 2

                        textyaz(TextResources.eH(), tx - 12, anahtar + a_aralık_sabit, textFontsize, 0)
                        textyaz(TextResources.eh(), tx - 12, anahtar - (t_bıy - 1) * a_aralık_sabit / 2, textFontsize, 0)

                        Dim deger11 = CDbl(excelstr1(0).Split("=")(1))
                        textyaz(TextResources.eI() & FormatNumber(deger11, 2), tx - 35, anahtar + a_aralık_sabit, textFontsize, 0)

                        Gl.glBegin(Gl.GL_LINES) 'iletkentablosu kısmı

                        Gl.glVertex2f(tx - 50, anahtar + a_aralık_sabit + 3)
                        Gl.glVertex2f(tx + kolonsayisi * kol_gen - 3, anahtar + a_aralık_sabit + 3)

                        Gl.glVertex2f(tx - 50, anahtar + 3)
                        Gl.glVertex2f(tx + kolonsayisi * kol_gen - 3, anahtar + 3)

                        ' Interior rules are split into a value part running right from x - 3 and
                        ' a label part from x - 50 to x - 15, which leaves the label column
                        ' between them open.
                        For kz As Double = 1 To t_bıy - 1
                            Gl.glVertex2f(tx - 3, anahtar - a_aralık_sabit * kz + 3)
                            Gl.glVertex2f(tx + kolonsayisi * kol_gen - 3, anahtar - a_aralık_sabit * kz + 3)

                            Gl.glVertex2f(tx - 50, anahtar - a_aralık_sabit * kz + 3)
                            Gl.glVertex2f(tx - 15, anahtar - a_aralık_sabit * kz + 3)
                        Next
                        Gl.glVertex2f(tx - 50, anahtar - a_aralık_sabit * t_bıy + 3)
                        Gl.glVertex2f(tx + kolonsayisi * kol_gen - 3, anahtar - a_aralık_sabit * t_bıy + 3)


                        For kz As Integer = 0 To kolonsayisi
                            Gl.glVertex2f(tx + kz * kol_gen - 3, anahtar + a_aralık_sabit + 3)
                            Gl.glVertex2f(tx + kz * kol_gen - 3, anahtar - t_bıy * a_aralık_sabit + 3)
                        Next

                        Gl.glVertex2f(tx - 15, anahtar + a_aralık_sabit + 3)
                        Gl.glVertex2f(tx - 15, anahtar - t_bıy * a_aralık_sabit + 3)
                        Gl.glVertex2f(tx - 37, anahtar + a_aralık_sabit + 3)
                        Gl.glVertex2f(tx - 37, anahtar - t_bıy * a_aralık_sabit + 3)

                        Gl.glVertex2f(tx - 50, anahtar + a_aralık_sabit + 3)
                        Gl.glVertex2f(tx - 50, anahtar - t_bıy * a_aralık_sabit + 3)

                        Gl.glEnd()
                    End If
                End If


            Next

            ' Moves the next record of the same group one column to the right.
            asayi += 1
        Next


        ' Read by drawalt to offset the next table.
        ye = anahtar

    End Sub

    ''' <summary>
    ''' Draws immediately under the current GL matrix, so x1 and y1 are relative to the translation
    ''' set in drawalt; no entity is created.
    ''' </summary>
    Sub textyaz(ByVal txt1 As String, ByVal x1 As Double, ByVal y1 As Double, ByVal FontSize1 As Double, ByVal angle1 As Double)
        TextObj.FontSize = FontSize1
        TextObj.Angle.Z = angle1
        TextObj.textStr = txt1
        TextObj.Origin.X = x1
        TextObj.Origin.Y = y1

        TextObj.drawalt()

    End Sub


    ''' <summary>
    ''' Drag preview: draws at the shifted position, then restores _x and _y in Finally even if
    ''' drawing throws, so only MoveEnd changes the stored position.
    ''' </summary>
    Overrides Sub Move(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        _x += dx
        _y += dy
        Try
            Draw()
        Finally
            _x -= dx
            _y -= dy
        End Try
    End Sub

    ''' <summary>
    ''' Commits the move; dz is ignored because the entity stores only _x and _y.
    ''' </summary>
    Overrides Sub MoveEnd(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
        _x += dx
        _y += dy
    End Sub

    ''' <summary>
    ''' Recomputes the records first so that the list compiled next reflects current profile data;
    ''' with ID 0 nothing is compiled and Draw falls back to drawalt.
    ''' </summary>
    Overrides Sub regen()
        iletken_hesapla_yeniden()
        If Me.ID <> 0 Then
            Gl.glDeleteLists(Me.ID, 1)
            Gl.glNewList(Me.ID, Gl.GL_COMPILE)
            drawalt()
            Gl.glEndList()
        End If
    End Sub

    ''' <summary>
    ''' Returns TextResources.dK(), the same value montajlistesiyaz uses as its starting group key.
    ''' </summary>
    Overrides Function GetList() As String
        Return TextResources.dK()
    End Function

    ''' <summary>
    ''' Does nothing unless both the main form property named by TextResources.DR() and the active
    ''' document's property named by TextResources.Dr() are set; if either is missing, the previous
    ''' groups and records are kept.
    ''' </summary>
    Private Sub iletken_hesapla_yeniden()
        If CallByName(AppSession.ActiveMainform1, TextResources.DR(), CallType.Get) Is Nothing Then Exit Sub

        Dim profilobj As ENH_profil

        If (CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get) Is Nothing) = False Then
            profilobj = CallByName(AppSession.ActiveDoc1, TextResources.Dr(), CallType.Get)
            iletken_hesapla_yeniden(profilobj)
        End If
    End Sub
    ''' <summary>
    ''' Fills iletkenlistesi, montaj_verileri, montajstringsagmi and aortmparametre from profilobj.
    ''' All material and region values come from the first pole's SablonEgrisi, so every group is
    ''' computed with that template. If no pole has a positive DirekAort, it returns with
    ''' iletkenlistesi cleared and the record lists untouched, and drawing then skips them.
    ''' </summary>
    Sub iletken_hesapla_yeniden(profilobj As ENH_profil)
        Dim enhsablon_ As ObjLib.Enhsablon

        Dim bolgeNo As Integer
        Dim Aort As Double
        Dim Aortort As Double
        Dim BY As Double

        Dim ß As Double
        Dim k_emniyet_gerilmesi As Integer
        Dim S As Double
        Dim E_devamli As Double
        Dim E_ani As Double
        Dim devamliio As Double

        Dim temin As Double
        Dim tmaxx As Double
        Dim tbuz As Double

        Dim ppmin As Double
        Dim buzyuku As Double
        Dim ppmax As Double
        Dim ppmax2 As Double
        Dim tp As Double
        Dim tyon As Double
        Dim tyon_07 As Double
        Dim tyon_042 As Double

        Dim tT1 As Double
        Dim t As Double
        Dim t2 As Double
        Dim hs As Double
        Dim hs_07 As Double
        Dim hs_042 As Double

        Dim a_kritik As Double
        Dim ters_katsayi As Double

        Dim E_aktif As Double
        Dim p_aktif As Double
        Dim t_aktif As Double
        Dim sicaklik As Integer

        Dim i_min As Double
        Dim i_nearest As Integer

        iletkenlistesi.Clear()   'iletkenlist yenilensin

        ' A pole with positive DirekAort owns every pole whose negated DirekAort, rounded by CInt,
        ' equals the owner's index j in Direkler; for example, poles with DirekAort -3 join the
        ' pole at index 3. The ID check keeps a pole from forming two groups.
        For j As Integer = 0 To profilobj.Direkler.Count - 1
            Dim direk1 = profilobj.Direkler(j)
            Dim bulundu As Boolean = False
            For i1 As Integer = 0 To iletkenlistesi.Count - 1
                If iletkenlistesi(i1).aortDirek.ID = direk1.ID Then
                    bulundu = True
                    Exit For
                End If
            Next

            If bulundu = False And direk1.DirekAort > 0 Then
                Dim aortEntry As New aortlisttype
                aortEntry.aortDirek = direk1
                aortEntry.a_list = New List(Of Direk)

                For i1 As Integer = 0 To profilobj.Direkler.Count - 1
                    Dim direk2 = profilobj.Direkler(i1)
                    If direk2.DirekAort < 0 Then

                        If CInt(direk2.DirekAort * -1) = j Then
                            aortEntry.a_list.Add(direk2)
                        End If

                    End If
                Next
                aortEntry.a_list.Add(direk1)
                iletkenlistesi.Add(aortEntry)
            End If
        Next

        If iletkenlistesi.Count = 0 Then Exit Sub

        Dim direk0 = profilobj.Direkler(0)
        enhsablon_ = direk0.SablonEgrisi

        bolgeNo = direk0.SablonEgrisi.bolgeno
        Aort = direk0.SablonEgrisi.a_ort

        Aortort = Aort
        ß = 1
        k_emniyet_gerilmesi = 2
        ' ß is fixed at 1, so it leaves BY and the loads unchanged: BY equals enhsablon_.ZM ×
        ' enhsablon_.S.
        BY = enhsablon_.ZM * enhsablon_.S * ß
        devamliio = enhsablon_.k

        S = enhsablon_.S

        E_devamli = enhsablon_.IEi * ß
        E_ani = enhsablon_.IEs * ß

        ' Any region other than 1 to 5 gives the range 0 to 0, which produces a single temperature
        ' step at 0.
        Dim arr = Get_min_max_sicaklik(bolgeNo)
        temin = arr.X
        tmaxx = arr.Y
        tbuz = -5

        ppmin = enhsablon_.P0 * ß
        ' GetBuzYuku is called with gerilim 2 and altitude 100, so only the region decides its
        ' result: region 1 gives 0, and regions 2 to 5 give 0.2, 0.3, 0.5 and 1.2 × √D. ppmax and
        ' ppmax2 add that load once and twice to P0.
        buzyuku = GetBuzYuku(enhsablon_, bolgeNo, 2, 100) * ß
        ppmax = ppmin + buzyuku
        ppmax2 = ppmin + 2 * buzyuku

        ' The wind load is computed with the template's a_ort as its span.
        tp = GetRuzgarYuku(enhsablon_, bolgeNo, Aortort) * ß
        tyon = Math.Sqrt(ppmin ^ 2 + tp ^ 2)

        If k_emniyet_gerilmesi = 5 Then
            Dim pbuzlu = GetRuzgarYuku_buzlu(enhsablon_, bolgeNo, 5, Aortort) * ß
            pbuzlu = Math.Sqrt(ppmax ^ 2 + pbuzlu ^ 2)
        End If

        tyon_07 = Math.Sqrt(ppmin ^ 2 + (tp * 0.7) ^ 2)
        tyon_042 = Math.Sqrt(ppmin ^ 2 + (tp * 0.42) ^ 2)

        ' Each ratio divides BY by one load case, so a larger load gives a smaller ratio: BY =
        ' 1000 with ppmin = 0.5 gives tT1 = 2000.
        tT1 = BY / ppmin
        t = BY / ppmax
        t2 = BY / ppmax2
        hs = BY / tyon
        hs_07 = BY / tyon_07
        hs_042 = BY / tyon_042

        tbuz = 5
        a_kritik = tT1 * t * Math.Sqrt(24 * devamliio * (tbuz - temin) / (tT1 ^ 2 - hs ^ 2))
        tbuz = -5
        ' The a_kritik compared below is tT1 · t · √(24k(-5 - temin)/(tT1² - t²)). In region 1
        ' GetBuzYuku returns 0, so t equals tT1 and the denominator is 0; the positive numerator
        ' then makes a_kritik +Infinity, every group takes the ppmin branch, and the nearest-span
        ' search leaves i_nearest at 0.
        a_kritik = tT1 * t * Math.Sqrt(24 * devamliio * (tbuz - temin) / (tT1 ^ 2 - t ^ 2))

        tbuz = 5
        ters_katsayi = 1 / (S * E_ani * devamliio)
        tbuz = -5
        ters_katsayi = 1 / (S * E_ani * devamliio)

        E_aktif = E_devamli
        p_aktif = 0
        t_aktif = 0
        sicaklik = -5

        montaj_verileri.Clear()
        montaj_verileri.Add(temin & TextResources.ei() & tmaxx)

        ' Each group's reference state depends on its DirekAort: above a_kritik it uses -5 with
        ' ppmax and t; otherwise it uses temin with ppmin and tT1.
        For j As Integer = 0 To iletkenlistesi.Count - 1
            Aort = iletkenlistesi(j).aortDirek.DirekAort
            If Aort > a_kritik Then
                tbuz = -5
                p_aktif = ppmax
                t_aktif = t
            Else
                tbuz = temin
                p_aktif = ppmin
                t_aktif = tT1
            End If

            ' One record per temperature from temin to tmaxx in steps of 5: -15 to 45 gives 13
            ' records, matching the column count derived in the drawing and export code.
            For sicaklikd As Double = temin To tmaxx Step 5
                sicaklik = CInt(sicaklikd)
                ' Coefficients of x³ + a·x² - c = 0 (b is 0). The root found, multiplied by ppmin,
                ' is stored as this record's value.
                Dim katsayi_a = 1 / ppmin * (S * E_aktif * Aort ^ 2 / (24 * t_aktif ^ 2) - p_aktif * t_aktif - S * E_aktif * devamliio * (tbuz - sicaklik))
                Dim katsayi_b = 0.0
                Dim katsayi_c = S * E_aktif * Aort ^ 2 / (24 * ppmin)
                ' solveequation returns the first positive root it finds, or 0; a 0 result makes
                ' the stored value 0 and the sag below Infinity.
                Dim eksensesi = solveequation(katsayi_a, katsayi_b, katsayi_c * -1, 0)
                Dim gerilme = eksensesi * ppmin

                ' Fields are appended in this order: TextResources.eI() & DirekAort, eJ() &
                ' temperature, ej() & value, then for each member pole eK() & DirekSolAciklik and
                ' ek() & sag / 100. The readers split records on ";" and fields on "=".
                Dim kombinekabloeksensesi = TextResources.eI() & Aort & TextResources.eJ() & sicaklikd & TextResources.ej() & gerilme

                For m As Integer = 0 To iletkenlistesi(j).a_list.Count - 1
                    Dim ydirekino = iletkenlistesi(j).a_list(m).DirekSolAciklik
                    ' Sag is span² / (8x): a span of 100 with x = 1250 gives 10000 / 10000 = 1,
                    ' which is stored as 0.01.
                    Dim sehim = ydirekino ^ 2 / (8 * eksensesi)
                    kombinekabloeksensesi = kombinekabloeksensesi & TextResources.eK() & ydirekino & TextResources.ek() & sehim / 100
                Next

                montaj_verileri.Add(kombinekabloeksensesi)
            Next
        Next

        ' The second list uses E_ani and only the group whose DirekAort is closest to a_kritik;
        ' because the test is strict, a tie keeps the earlier group.
        E_aktif = E_ani
        i_min = 10000000000
        i_nearest = 0

        For j As Integer = 0 To iletkenlistesi.Count - 1

            If Math.Abs(iletkenlistesi(j).aortDirek.DirekAort - a_kritik) < i_min Then
                i_min = Math.Abs(iletkenlistesi(j).aortDirek.DirekAort - a_kritik)
                i_nearest = j
            End If
        Next

        montajstringsagmi.Clear()
        montajstringsagmi.Add(temin & TextResources.ei() & tmaxx)
        Aort = iletkenlistesi(i_nearest).aortDirek.DirekAort
        ' Stored so that the drawing code can find this group again by its DirekAort.
        aortmparametre = Aort
        If Aort > a_kritik Then
            tbuz = -5
            p_aktif = ppmax
            t_aktif = t
        Else
            tbuz = temin
            p_aktif = ppmin
            t_aktif = tT1
        End If

        For sicaklikd As Double = temin To tmaxx Step 5
            sicaklik = CInt(sicaklikd)
            Dim katsayi_a = 1 / ppmin * (S * E_aktif * Aort ^ 2 / (24 * t_aktif ^ 2) - p_aktif * t_aktif - S * E_aktif * devamliio * (tbuz - sicaklik))
            Dim katsayi_b = 0.0
            Dim katsayi_c = S * E_aktif * Aort ^ 2 / (24 * ppmin)
            Dim eksensesi = solveequation(katsayi_a, katsayi_b, katsayi_c * -1, 0)
            Dim gerilme = eksensesi * ppmin

            Dim kombinekabloeksensesi = TextResources.eI() & Aort & TextResources.eJ() & sicaklikd & TextResources.ej() & gerilme

            For m As Integer = 0 To iletkenlistesi(i_nearest).a_list.Count - 1
                Dim ydirekino = iletkenlistesi(i_nearest).a_list(m).DirekSolAciklik
                Dim sehim = ydirekino ^ 2 / (8 * eksensesi)
                kombinekabloeksensesi = kombinekabloeksensesi & TextResources.eK() & ydirekino & TextResources.ek() & sehim / 100
            Next

            montajstringsagmi.Add(kombinekabloeksensesi)
        Next

    End Sub

    ''' <summary>
    ''' Solves z³ + a·z² + b·z + c = 0 through the shift z = y - a/3, which gives y³ + p·y + q = 0.
    ''' The sign of D1 chooses Cardano's form for one real root or the trigonometric form for three.
    ''' In the three-root case it returns the first positive root in the order z1, z2, z3, and it
    ''' returns 0 when D1 is 0 or no root is positive.
    ''' </summary>
    Function solveequation(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double) As Double

        Dim p As Double
        Dim q As Double
        Dim D1 As Double
        'oz=z-a/3 dönüşümü için katsayılar hesaplanıyor.

        p = b - a ^ 2 / 3
        q = 2 * a ^ 3 / 27 - a * b / 3 + c

        'köklerden hangisi kullanılacak tartışılıyor
        D1 = q ^ 2 / 4 + p ^ 3 / 27
        If D1 > 0 Then

            'TEK REEL KÖK
            solveequation = (-q / 2 + Math.Sqrt(D1)) ^ (1 / 3) + (-q / 2 - Math.Sqrt(D1)) ^ (1 / 3) - a / 3

        Else
            If D1 < 0 Then

                'ÜÇ REEL KÖK. kocsarayan sayfa 108
                Dim z1, z2, z3 As Double
                ' z1, z2 and z3 all use the angle (1/3)·asin(3√3·q / (2(√-p)³)); D1 < 0 requires
                ' p³/27 < -q²/4, so p is negative and √-p is real.
                z1 = 2 / Math.Sqrt(3) * Math.Sqrt(-p) * Math.Sin(1 / 3 * Math.Asin(3 * Math.Sqrt(3) * q / (2 * (Math.Sqrt(-p)) ^ 3))) - a / 3
                If z1 > 0 Then
                    solveequation = z1
                    Exit Function
                End If

                z2 = -2 / Math.Sqrt(3) * Math.Sqrt(-p) * Math.Sin(1 / 3 * Math.Asin(3 * Math.Sqrt(3) * q / (2 * (Math.Sqrt(-p)) ^ 3)) + Math.PI / 3) - a / 3

                If z2 > 0 Then
                    solveequation = z2
                    Exit Function
                End If

                z3 = 2 / Math.Sqrt(3) * Math.Sqrt(-p) * Math.Cos(1 / 3 * Math.Asin(3 * Math.Sqrt(3) * q / (2 * (Math.Sqrt(-p)) ^ 3)) + Math.PI / 6) - a / 3

                If z3 > 0 Then
                    solveequation = z3
                    Exit Function
                End If
            End If
            solveequation = 0
        End If

    End Function

    ''' <summary>
    ''' Solves a cubic built from one state (tmax, t_1, p_1) and another (t_n, P_n) and returns one
    ''' real root. Parameters declared without As are Object, so the arithmetic on them is
    ''' late-bound.
    ''' </summary>
    Function calcTn(tmax, t_1, p_1, t_n, P_n, Aort, E, S, ß) As Double

        Dim a As Double = S * E * Aort ^ 2 * p_1 ^ 2 / 24 / tmax ^ 2 - tmax + S * ß * E * (t_n - t_1)
        Dim b As Double = -S * E * P_n ^ 2 * Aort ^ 2 / 24

        Dim p As Double = a ^ 3 / 13.5 + b
        Dim q As Double = -a ^ 2 / 3
        Dim D As Double = p ^ 2 / 4 + q ^ 3 / 27

        If D > 0 Then 'tek reel pozitif kök

            Dim u = -p / 2 + Math.Sqrt(D)
            Dim v = -p / 2 - Math.Sqrt(D)
            ' The cube root is taken of the magnitude and the sign restored afterwards, so a
            ' negative u or v still yields a real root: -8 becomes -2.
            If u > 0 Then
                u = u ^ (1 / 3)
            Else
                u = -u
                u = -u ^ (1 / 3)
            End If
            If v > 0 Then
                v = v ^ (1 / 3)
            Else
                v = -v
                v = -v ^ (1 / 3)
            End If
            calcTn = u + v - a / 3
        Else  'ÜÇ REEL KÖK
            ' atan(y/√(1 - y²)) equals asin(y) for |y| < 1, and the result is shifted and divided
            ' by 3 to give the cosine angle.
            Dim y = -(13.5 * b / a ^ 3 + 1)
            Dim tetal = (-Math.Atan(y / Math.Sqrt(-y ^ 2 + 1)) + 1.5707795) / 3

            calcTn = 2 * Math.Sqrt(-q / 3) * Math.Cos(tetal) - a / 3
        End If

    End Function
    ''' <summary>
    ''' The load depends on the region and, for regions 1 to 3, on Yukselti: D = 16 in region 2 at
    ''' Yukselti 100 gives 0.2 × 4 = 0.8. In region 1, gerilim = 5 selects the load regardless of
    ''' altitude; other regions ignore gerilim, and unknown regions give 0.
    ''' </summary>
    Function GetBuzYuku(ByVal iletken As ObjLib.Enhsablon, ByVal bolge As Integer, ByVal gerilim As gerilimtip, ByVal Yukselti As Double) As Double
        Dim Buzyuku As Double
        Dim cap As Double

        cap = iletken.D

        Select Case bolge
            Case 1
                If (gerilim = 5) Then 'buzlu
                    Buzyuku = 0.2 * Math.Sqrt(cap)
                Else
                    If (Yukselti <= 600) Then
                        Buzyuku = 0
                    Else
                        Buzyuku = 0.2 * Math.Sqrt(cap)
                    End If
                End If
            Case 2
                If (Yukselti <= 900) Then
                    Buzyuku = 0.2 * Math.Sqrt(cap)
                Else
                    Buzyuku = 0.3 * Math.Sqrt(cap)
                End If
            Case 3
                If (Yukselti <= 1800) Then
                    Buzyuku = 0.3 * Math.Sqrt(cap)
                Else
                    Buzyuku = 0.5 * Math.Sqrt(cap)
                End If
            Case 4
                Buzyuku = 0.5 * Math.Sqrt(cap)
            Case 5
                Buzyuku = 1.2 * Math.Sqrt(cap)
            Case Else
                Buzyuku = 0

        End Select

        Return Buzyuku

    End Function

    ''' <summary>
    ''' Spans under 200 give coefficient × pressure × D × 0.001; from 200 up, Kr = 0.6 + 80/span is
    ''' applied as well. The height passed is fixed at 20, which falls in the 15 to 40 band of case
    ''' 1, so the pressure here is always 53. Example: D = 14 and span 250 give 0.92 × 1.1 × 53 × 14
    ''' × 0.001 ≈ 0.751.
    ''' </summary>
    Function GetRuzgarYuku(ByVal iletken As ObjLib.Enhsablon, ByVal bolge As Integer, ByVal aw_ruzgaracikligi As Double) As Double

        Dim Kr As Double
        Dim cap As Double
        Dim Ruzgaryuku As Double

        Ruzgaryuku = 0
        cap = iletken.D

        ' A span of 0 makes Kr Infinity, but that case takes the under-200 branch, which does not
        ' use Kr.
        Kr = 0.6 + 80 / aw_ruzgaracikligi
        Dim basincKatsayisi = getDinamikRuzgarBasincKatsayisi(7, cap)
        Dim rvm = aw_ruzgaracikligi
        Dim qaw = getDinamikRuzgarBasinci(1, 20, rvm)

        If aw_ruzgaracikligi < 200 Then
            Ruzgaryuku = basincKatsayisi * qaw * cap * 0.001

        Else
            Ruzgaryuku = Kr * basincKatsayisi * qaw * cap * 0.001

        End If

        Return Ruzgaryuku
    End Function

    ''' <summary>
    ''' oge 1 to 6 return fixed coefficients. For 7 the diameter decides: up to 12.5 gives 1.2, up
    ''' to 15.8 gives 1.1, and anything larger gives 1.0, so a diameter of 14 gives 1.1. Any other
    ''' oge returns 0.
    ''' </summary>
    Function getDinamikRuzgarBasincKatsayisi(ByVal oge As Integer, Optional ByVal iletkencapi As Double = 0) As Double

        Select Case oge
            Case 1 : Return 1.6 'ac_TekPrez
            Case 2 : Return 2.8 'ac_Kafes
            Case 3 : Return 1.2 'ac_girdap
            Case 4 : Return 2.1 'ac_cimbirgiivme
            Case 5 : Return 0.7 'ac_siddet
            Case 6 : Return 1.0 'ac_yildirimdusmesi
            Case 7

                If iletkencapi <= 12.5 Then
                    Return 1.2
                ElseIf iletkencapi <= 15.8 Then
                    Return 1.1
                Else
                    Return 1.0
                End If

            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Height bands are closed at both ends and checked in order, so a boundary height takes the
    ''' lower band: 15 gives 55 in case 0. In case 1 the lowest band also depends on aw (44 below
    ''' 200, otherwise 53). Heights outside 0 to 200, and other oge values, fall through to 0.
    ''' </summary>
    Function getDinamikRuzgarBasinci(ByVal oge As Integer, ByVal zeminden_yukseklik As Double, ByVal aw As Double) As Double

        Select Case oge
            Case 0

                If zeminden_yukseklik >= 0 AndAlso zeminden_yukseklik <= 15 Then
                    Return 55
                End If
                If zeminden_yukseklik >= 15 AndAlso zeminden_yukseklik <= 40 Then
                    Return 70
                End If
                If zeminden_yukseklik >= 40 AndAlso zeminden_yukseklik <= 100 Then
                    Return 90
                End If
                If zeminden_yukseklik >= 100 AndAlso zeminden_yukseklik <= 150 Then
                    Return 115
                End If
                If zeminden_yukseklik >= 150 AndAlso zeminden_yukseklik <= 200 Then
                    Return 125
                End If

            Case 1

                If zeminden_yukseklik >= 0 AndAlso zeminden_yukseklik <= 15 Then
                    If aw < 200 Then
                        Return 44
                    Else
                        Return 53
                    End If

                End If
                If zeminden_yukseklik >= 15 AndAlso zeminden_yukseklik <= 40 Then
                    Return 53
                End If
                If zeminden_yukseklik >= 40 AndAlso zeminden_yukseklik <= 100 Then
                    Return 68
                End If
                If zeminden_yukseklik >= 100 AndAlso zeminden_yukseklik <= 150 Then
                    Return 86
                End If
                If zeminden_yukseklik >= 150 AndAlso zeminden_yukseklik <= 200 Then
                    Return 95
                End If
        End Select

        Return 0

    End Function

    ''' <summary>
    ''' Returns 0 unless gerilim equals 5; otherwise returns GetRuzgarYuku for the same template,
    ''' region and aw.
    ''' </summary>
    Function GetRuzgarYuku_buzlu(ByVal iletken As ObjLib.Enhsablon, ByVal bolge As Integer, ByVal gerilim As gerilimtip, ByVal aw As Double) As Double

        If (gerilim <> 5) Then Return 0

        Dim cap As Double
        Dim kaplamakalinligi As Double
        Dim Ruzgaryuku As Double
        Dim dl As Double

        cap = iletken.D

        Select Case bolge
            Case 2
                dl = Math.Sqrt(cap ^ 2 + 424 * Math.Sqrt(cap))   'Mm (Kaplama kalınlığı)
                kaplamakalinligi = dl
            Case 3
                dl = Math.Sqrt(cap ^ 2 + 637 * Math.Sqrt(cap))
                kaplamakalinligi = dl
            Case 4
                dl = Math.Sqrt(cap ^ 2 + 1061 * Math.Sqrt(cap))
                kaplamakalinligi = dl
            Case 5
                dl = Math.Sqrt(cap ^ 2 + 2547 * Math.Sqrt(cap))
                kaplamakalinligi = dl
            Case 1
                kaplamakalinligi = 0
        End Select

        Ruzgaryuku = GetRuzgarYuku(iletken, bolge, aw)

        Return Ruzgaryuku
    End Function

    ''' <summary>
    ''' X is the region's minimum and Y its maximum temperature; any region other than 1 to 5 gives
    ''' (0, 0).
    ''' </summary>
    Function Get_min_max_sicaklik(ByVal bolge As Integer) As Vector

        Select Case bolge
            Case 1
                Return New Vector(-10, 50, 0)
            Case 2
                Return New Vector(-15, 45, 0)
            Case 3
                Return New Vector(-25, 40, 0)
            Case 4
                Return New Vector(-30, 40, 0)
            Case 5
                Return New Vector(-30, 40, 0)
        End Select

        Return New Vector(0, 0, 0)

    End Function

    ''' <summary>
    ''' Mirror, rotate and scale requests leave the table untouched; only Move and MoveEnd change
    ''' where it is placed.
    ''' </summary>
    Overrides Sub Mirror(ByVal p1 As Vector, ByVal p2 As Vector)

    End Sub

    Overrides Sub MirrorEnd(ByVal p1 As Vector, ByVal p2 As Vector)

    End Sub

    Overrides Sub Rotate(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub

    Overrides Sub RotateEnd(ByVal p1 As Vector, ByVal EksenPt2 As Vector, ByVal Aci As Double)

    End Sub

    Overrides Sub ScaleEnd(ByVal p1 As Vector, ByVal sFactor As Vector)

    End Sub

    ''' <summary>
    ''' MemberwiseClone is shallow, so the clone shares TextObj, ID and all the lists with the
    ''' original, and a regen on either one rebuilds the data both of them draw.
    ''' </summary>
    Overrides Sub Clone(ByRef Obj As Entity)
        Obj = CType(Me.MemberwiseClone, EnhMontajListesi)
    End Sub

    ''' <summary>
    ''' The entity exposes no properties and accepts none.
    ''' </summary>
    Overrides Sub GetProperties(ByRef Prop As System.Collections.ArrayList)

    End Sub

    Overrides Sub SetProperties(ByVal Prop As System.Collections.ArrayList)

    End Sub

    ''' <summary>
    ''' Printing through System.Drawing produces nothing for this entity.
    ''' </summary>
    Overrides Sub Print(ByVal Gr As System.Drawing.Graphics, ByVal pen1 As System.Drawing.Pen, ByVal Panpt As Vector, ByVal scale1 As Vector)

    End Sub

    Overrides Sub LineWeightUpdate()

    End Sub

    ''' <summary>
    ''' Grip moves and on-screen edit callbacks are ignored.
    ''' </summary>
    Overrides Sub EkrandaCizim(ByVal PolyPoints() As PolylineVertex, ByVal newMousePt As Vector)

    End Sub
    Overrides Sub MoveGrip(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub
    Overrides Sub MoveGripEnd(ByVal GripNo As Integer, ByVal Pt As Vector, ByVal rawcoord As Vector)

    End Sub

End Class
End Namespace
