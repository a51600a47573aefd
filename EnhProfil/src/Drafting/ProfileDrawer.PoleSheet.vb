' Builds a formatted table in a sheet of a late-bound automation object and fills it with the rows
' passed in, one string array per row. The object is created from resource-held names, and every
' property and method is reached through CallByName, so nothing is checked at compile time. The
' code first sets fixed headings and column sizes, then picks a label from a numeric code on the
' active document, then writes the data rows from row 4 down, then frames the whole table. Each
' write goes through a member read from appXl right after a region is chosen on shXl, so the order
' of every choose-then-write pair matters.
Option Compare Text

Imports ProjectText

Namespace Drafting
    Partial Friend Module ProfileDrawer

        ''' <summary>
        ''' liste holds one array per data row, written left to right into columns 2 to 7 of that
        ''' row; an empty list writes no rows but still formats the header row.
        ''' </summary>
        Public Sub WriteRowsToSheet(ByVal liste As List(Of String()))

            Dim shXl As Object
            ' The second argument here, dK(), is also the fallback label that typeref starts with
            ' below.
            Dim appXl As Object = CreateObject(TextResources.dz(), TextResources.dK())
            ' Walks three Get properties down from appXl and takes element 1 of the last one;
            ' every later sheet-level call goes through this one object in shXl.
            shXl = CallByName(CallByName(CallByName(appXl, TextResources.EA(), CallType.Get), TextResources.Ea(), CallType.Get), TextResources.EB(), CallType.Get)(1)
            ' The result of this Get is thrown away, so only any side effect of the call itself
            ' counts.
            CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.EC())
            ' Chooses a region on shXl so that the assignments through appXl.Ed just below apply
            ' to it.
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.Ec()), TextResources.ED(), CallType.Method)
            ' Each assignment through Ed acts on whatever was last chosen by an ED call, so these
            ' lines must stay right after their ED call.
            CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.nV())
            CallByName(CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EF(), CallType.Get), TextResources.Ef(), CallType.Let, True)
            CallByName(CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EF(), CallType.Get), TextResources.EG(), CallType.Let, 16)
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.nv()), TextResources.ED(), CallType.Method)
            ' The label starts as dK(), so a code with no matching Case below keeps this value.
            Dim typeref As String = TextResources.dK()
            Dim j As Integer
            ' The code read from the active document is compared against a fixed set of numbers,
            ' and each matching Case swaps in its own resource text.
            Select Case CallByName(ObjLib.AppSession.ActiveDoc1, TextResources.Ll(), CallType.Get)
                Case 0
                    typeref = TextResources.nW()
                Case 4326
                    typeref = TextResources.nw()
                Case 23035
                    typeref = TextResources.nX()
                Case 23036
                    typeref = TextResources.nx()
                Case 23037
                    typeref = TextResources.nY()
                Case 23038
                    typeref = TextResources.ny()
                Case 5253
                    typeref = TextResources.nZ()
                Case 5254
                    typeref = TextResources.nz()
                Case 5255
                    typeref = TextResources.OA()
                Case 5256
                    typeref = TextResources.Oa()
                Case 5257
                    typeref = TextResources.OB()
                Case 5258
                    typeref = TextResources.Ob()
                Case 5259
                    typeref = TextResources.OC()
                Case 2319
                    typeref = TextResources.Oc()
                Case 2320
                    typeref = TextResources.OD()
                Case 2321
                    typeref = TextResources.Od()
                Case 2322
                    typeref = TextResources.OE()
                Case 2323
                    typeref = TextResources.Oe()
                Case 2324
                    typeref = TextResources.OF()
                Case 2325
                    typeref = TextResources.Of()
            End Select

            ' The chosen label, followed by the OH() text, is written through a different property
            ' chain (OG then Og) than the cell writes use.
            CallByName(CallByName(CallByName(appXl, TextResources.OG(), CallType.Get), TextResources.Og(), CallType.Get), TextResources.EE(), CallType.Let, typeref & TextResources.OH())

            ' All five members named below get the same value, 15.
            CallByName(CallByName(shXl, TextResources.Eg(), CallType.Get, TextResources.EH()), TextResources.Eh(), CallType.Let, 15)
            CallByName(CallByName(shXl, TextResources.Eg(), CallType.Get, TextResources.EI()), TextResources.Eh(), CallType.Let, 15)
            CallByName(CallByName(shXl, TextResources.Eg(), CallType.Get, TextResources.Oh()), TextResources.Eh(), CallType.Let, 15)
            CallByName(CallByName(shXl, TextResources.Eg(), CallType.Get, TextResources.OI()), TextResources.Eh(), CallType.Let, 15)
            CallByName(CallByName(shXl, TextResources.Eg(), CallType.Get, TextResources.Oi()), TextResources.Eh(), CallType.Let, 15)

            ' Six choose-then-write pairs follow; gf() and gG() are each written twice, to
            ' different regions.
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.Ei()), TextResources.ED(), CallType.Method)
            CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.Fc())
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.Ej()), TextResources.ED(), CallType.Method)
            CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.gf())
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.Ek()), TextResources.ED(), CallType.Method)
            CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.gG())
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.OJ()), TextResources.ED(), CallType.Method)
            CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.fa())
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.Oj()), TextResources.ED(), CallType.Method)
            CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.gf())
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, TextResources.OK()), TextResources.ED(), CallType.Method)
            CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, TextResources.gG())

            ' Data starts at row 4, the row just below the header row that the final framing step
            ' starts from.
            j = 4

            For Each s As String() In liste
                ' Each pass chooses the six cells from column 2 to column 7 of row j, so a row
                ' array fills those six places.
                CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, CallByName(shXl, TextResources.ER(), CallType.Get, j, 2), CallByName(shXl, TextResources.ER(), CallType.Get, j, 7)), TextResources.ED(), CallType.Method)
                ' The row array is wrapped in a one-element Object array before it is assigned, so
                ' the whole row goes across the chosen region in one call.
                CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EE(), CallType.Let, New Object() {s})
                ' With three arrays in liste, rows 4, 5 and 6 are written and j ends at 7.
                j = j + 1
            Next

            ' Chooses rows 3 to j - 1 across columns 2 to 7; in the three-row example that is rows
            ' 3 to 6, and with an empty list j - 1 is 3, so only row 3 is chosen.
            CallByName(CallByName(shXl, TextResources.Eb(), CallType.Get, CallByName(shXl, TextResources.ER(), CallType.Get, 3, 2), CallByName(shXl, TextResources.ER(), CallType.Get, j - 1, 7)), TextResources.ED(), CallType.Method)
            ' Items 5 and 6 of the EU collection on that region get -4142, while items 7 to 12 get
            ' the settings set below.
            CallByName(CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 5), TextResources.Eu(), CallType.Let, -4142)
            CallByName(CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 6), TextResources.Eu(), CallType.Let, -4142)

            ' Items 7 to 12 each get the same four values in the same order: 1, 0, 0 and 2.
            Dim border As Object = CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 7)
            CallByName(border, TextResources.Eu(), CallType.Let, 1)
            CallByName(border, TextResources.EV(), CallType.Let, 0)
            CallByName(border, TextResources.Ev(), CallType.Let, 0)
            CallByName(border, TextResources.EW(), CallType.Let, 2)

            border = CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 8)
            CallByName(border, TextResources.Eu(), CallType.Let, 1)
            CallByName(border, TextResources.EV(), CallType.Let, 0)
            CallByName(border, TextResources.Ev(), CallType.Let, 0)
            CallByName(border, TextResources.EW(), CallType.Let, 2)

            border = CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 9)
            CallByName(border, TextResources.Eu(), CallType.Let, 1)
            CallByName(border, TextResources.EV(), CallType.Let, 0)
            CallByName(border, TextResources.Ev(), CallType.Let, 0)
            CallByName(border, TextResources.EW(), CallType.Let, 2)

            border = CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 10)
            CallByName(border, TextResources.Eu(), CallType.Let, 1)
            CallByName(border, TextResources.EV(), CallType.Let, 0)
            CallByName(border, TextResources.Ev(), CallType.Let, 0)
            CallByName(border, TextResources.EW(), CallType.Let, 2)

            border = CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 11)
            CallByName(border, TextResources.Eu(), CallType.Let, 1)
            CallByName(border, TextResources.EV(), CallType.Let, 0)
            CallByName(border, TextResources.Ev(), CallType.Let, 0)
            CallByName(border, TextResources.EW(), CallType.Let, 2)

            border = CallByName(CallByName(appXl, TextResources.Ed(), CallType.Get), TextResources.EU(), CallType.Get, 12)
            CallByName(border, TextResources.Eu(), CallType.Let, 1)
            CallByName(border, TextResources.EV(), CallType.Let, 0)
            CallByName(border, TextResources.Ev(), CallType.Let, 0)
            CallByName(border, TextResources.EW(), CallType.Let, 2)
            ' The last border item has been set, so this reference is no longer needed.
            border = Nothing

            ' These two True settings on appXl itself come last, after every value and format is
            ' in place.
            CallByName(appXl, TextResources.Ew(), CallType.Let, True)
            CallByName(appXl, TextResources.EX(), CallType.Let, True)
            ' Only the local references are cleared; the object made by CreateObject is not closed
            ' here.
            shXl = Nothing
            appXl = Nothing

        End Sub

    End Module

End Namespace
