' Writes a list of string grids into a late-bound COM automation object, one block of 27 rows per
' grid, and draws small items and segments beside each block. The single routine creates the
' object and takes item 1 of one of its collections as the book. It formats a keyed range. Then,
' for each grid, it writes a title, fixed row labels and the grid's values in column pairs, and
' adds drawn items whose positions advance by 405 per grid. Every member name reaches CallByName
' through an AttributeKeys function, so nothing binds at compile time and a wrong key fails only
' at run time.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports App2

Namespace App.Drawing
Partial Module AngleDimensionTools

    ''' <summary>
    ''' Each entry of textoparair is one grid indexed (row, column). Row 0 column 1 holds the title.
    ''' Rows 11 and 16 column 1 hold single values. The other rows hold values from column 2 upward
    ''' in pairs. An empty list writes only the setup done before the loop, and a Nothing list fails
    ''' at Count.
    ''' </summary>
    Sub ExportGridsToWorksheet(ByVal textoparair As List(Of String(,)))
        ' CreateObject treats its second argument as the server name to create the object on; from
        ' here on each CallByName resolves its member by the AttributeKeys string at run time.
        Dim APLICACION = CreateObject(AttributeKeys.bk(), AttributeKeys.ai())
        ' Follows three property getters from the application and indexes the result with (1), so
        ' LIBRO is the first item of that collection; every cell and range call below goes through
        ' it.
        Dim LIBRO = CallByName(CallByName(CallByName(APLICACION, AttributeKeys.bL(), CallType.Get), AttributeKeys.bb(), CallType.Get), AttributeKeys.bl(), CallType.Get)(1)

        ' TABLA_PRINCIPAL is a reused scratch variable: it holds this keyed range, then each
        ' block's header range, each label cell, and finally the last range built in the merge
        ' loop.
        Dim TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.bM(), CallType.Get, AttributeKeys.aDY())
        CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.adQ())
        CallByName(CallByName(LIBRO, AttributeKeys.Zt(), CallType.Get, AttributeKeys.aDZ()), AttributeKeys.ZS(), CallType.Method)
        ' Sets the same Zu property to 8 here and to 20 on two other keyed items, once, before any
        ' grid is written.
        CallByName(TABLA_PRINCIPAL, AttributeKeys.Zu(), CallType.Let, 8)
        CallByName(CallByName(LIBRO, AttributeKeys.Zt(), CallType.Get, AttributeKeys.aDz()), AttributeKeys.Zu(), CallType.Let, 20)
        CallByName(CallByName(LIBRO, AttributeKeys.Zt(), CallType.Get, AttributeKeys.Zv()), AttributeKeys.Zu(), CallType.Let, 20)

        ' Position values for the drawn items, declared once and reassigned for every grid and
        ' every column pair.
        Dim qw As Single
        Dim aw As Single
        Dim seww As Single
        Dim zw As Single
        Dim mw As Single

        ' Each grid takes 27 sheet rows. Starting at -27 puts block j at a = 27*j: j=0 writes rows
        ' 1-18 and j=1 writes rows 28-45.
        Dim a = -27
        For j = 0 To textoparair.Count - 1

            ' a advances before any writing, so block j uses rows 27j+1 to 27j+18 and the nine
            ' rows after it stay empty.
            a += 27
            ' Asks LIBRO for the range spanning cells (a+1,1) and (a+1,2), which is row 1, columns
            ' 1-2 for j=0; the settings and the zE call below apply to it before the title goes
            ' in.
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.bM(), CallType.Get, CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 1, 1), CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 1, 2))
            CallByName(TABLA_PRINCIPAL, AttributeKeys.Zz(), CallType.Let, -4131)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zA(), CallType.Let, -4107)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.za(), CallType.Let, False)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zB(), CallType.Let, 0)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zb(), CallType.Let, False)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zC(), CallType.Let, 0)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zc(), CallType.Let, False)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zD(), CallType.Let, -5002)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zd(), CallType.Let, False)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.zE(), CallType.Method)
            CallByName(CallByName(TABLA_PRINCIPAL, AttributeKeys.Zy(), CallType.Get), AttributeKeys.ZZ(), CallType.Let, True)
            ' The title comes from datos(0,1); the same row's values from column 2 on are written
            ' later by the data loop.
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, textoparair(j)(0, 1))

            ' Fixed labels go into column 1 of rows a+2 to a+12 and a+14 to a+17. Row a+13 gets no
            ' label; it and row a+18 receive single values in column 2 after the data loop.
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 2, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.bp())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 3, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.adq())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 4, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.bq())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 5, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.adR())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 6, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.PQ())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 7, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.Pq())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 8, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.PR())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 9, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.Pr())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 10, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.PS())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 11, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.Ps())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 12, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.PT())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 14, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.Pt())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 15, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.PU())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 16, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.Pu())
            TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 17, 1)
            CallByName(TABLA_PRINCIPAL, AttributeKeys.aBh(), CallType.Let, AttributeKeys.PV())

            ' datos refers to the caller's array, not a copy, because arrays are reference types,
            ' so the Nothing replacement below changes textoparair itself.
            Dim datos As String(,) = textoparair(j)
            ' Number of column pairs. The second dimension must reach index 2*filas+1: an upper
            ' bound of 9 gives CInt(8/2) = 4 pairs reading columns 2 to 9. CInt rounds halves to
            ' even, so an upper bound of 10 gives CInt(4.5) = 4.
            Dim filas = CInt((datos.GetUpperBound(1) - 1) / 2)
            Dim columnas = -2
            ' Runs to filas-1 and keeps only the last range; with filas = 4 that is columns 7-8 of
            ' row a+2. When filas is 1 or less the loop does not run and TABLA_PRINCIPAL still
            ' holds label cell (a+17,1).
            For i = 1 To filas - 1
                columnas += 2
                TABLA_PRINCIPAL = CallByName(LIBRO, AttributeKeys.bM(), CallType.Get, CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 2, columnas + 3), CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 2, columnas + 3 + 1))
            Next

            ' Calls ZS on an item fetched from APLICACION by key, then styles the Zy sub-object of
            ' whatever range TABLA_PRINCIPAL holds after the loop above.
            CallByName(CallByName(APLICACION, AttributeKeys.Zt(), CallType.Get, AttributeKeys.adj()), AttributeKeys.ZS(), CallType.Method)
            Dim fuente = CallByName(TABLA_PRINCIPAL, AttributeKeys.Zy(), CallType.Get)
            CallByName(fuente, AttributeKeys.UD(), CallType.Let, AttributeKeys.adK())
            CallByName(fuente, AttributeKeys.zL(), CallType.Let, 9)
            CallByName(fuente, AttributeKeys.zl(), CallType.Let, False)
            CallByName(fuente, AttributeKeys.zM(), CallType.Let, False)
            CallByName(fuente, AttributeKeys.zm(), CallType.Let, False)
            CallByName(fuente, AttributeKeys.zN(), CallType.Let, False)
            CallByName(fuente, AttributeKeys.zn(), CallType.Let, False)
            CallByName(fuente, AttributeKeys.abW(), CallType.Let, -4142)
            CallByName(fuente, AttributeKeys.abw(), CallType.Let, 2)
            CallByName(fuente, AttributeKeys.zj(), CallType.Let, 0)
            CallByName(fuente, AttributeKeys.abX(), CallType.Let, 2)
            ' fuente is cleared here; each grid fetches its own.
            fuente = Nothing

            ' Because columnas = 2(i-1), pair i reads datos columns 2i and 2i+1 into sheet columns
            ' 2i+1 and 2i+2; for i=2, column 4 goes to 5 and column 5 to 6. Datos row k lands on
            ' sheet row a+2+k. Rows 1, 4 and 5 use the odd column and sit one column right; the
            ' rest use the even one.
            columnas = -2
            For i = 1 To filas
                columnas += 2
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 2, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(0, columnas + 2))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 3, 4 + columnas), AttributeKeys.bN(), CallType.Let, datos(1, columnas + 3))
                ' Besides its value, the row-1 cell gets its Zz property set to -4152.
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 3, 4 + columnas), AttributeKeys.Zz(), CallType.Let, -4152)
                ' Only row 2 gets a default when Nothing. The other rows passed through Replace, 4
                ' to 10 and 12 to 15, must be set for every pair, since calling Replace on Nothing
                ' throws.
                If datos(2, columnas + 2) Is Nothing Then
                    datos(2, columnas + 2) = AttributeKeys.ai()
                End If
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 4, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(2, columnas + 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 5, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(3, columnas + 2))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 6, 4 + columnas), AttributeKeys.bN(), CallType.Let, datos(4, columnas + 4 - 1).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 7, 4 + columnas), AttributeKeys.bN(), CallType.Let, datos(5, columnas + 4 - 1).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 8, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(6, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 9, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(7, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 10, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(8, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 11, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(9, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 12, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(10, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 14, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(12, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 15, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(13, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 16, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(14, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
                CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 17, 3 + columnas), AttributeKeys.bN(), CallType.Let, datos(15, columnas + 4 - 2).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
            Next
            ' Rows 11 and 16 hold one value per grid, read from column 1 and written once to
            ' column 2 of rows a+13 and a+18.
            CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 13, 2), AttributeKeys.bN(), CallType.Let, datos(11, 1).Replace(AttributeKeys.hD(), AttributeKeys.ak()))
            CallByName(CallByName(LIBRO, AttributeKeys.adA(), CallType.Get, a + 18, 2), AttributeKeys.bN(), CallType.Let, datos(16, 1).Replace(AttributeKeys.hD(), AttributeKeys.ak()))

            '    PARA CADA RENGLON

            qw = 217.3171
            ' aw, zw and mw grow by 405 per grid: j=0 gives 45, 45 and 60, and j=1 gives 450, 450
            ' and 465.
            aw = 45 + 405 * (j)
            seww = 309.1464
            zw = 45 + 405 * (j)
            mw = 60 + 405 * (j)

            ' Creates an item through the adL getter and calls ZS on it; for j=0 the arguments are
            ' 9, 202.3171, 37.5, 15, 15.
            CallByName(CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zs(), CallType.Get), AttributeKeys.adk(), CallType.Get), AttributeKeys.adL(), CallType.Get, 9, qw - 15, aw - 7.5, 15, 15), AttributeKeys.ZS(), CallType.Method)

            ' This styling does not use the object created above. It reaches its target through a
            ' fresh chain from APLICACION, so it depends on the state the preceding ZS call leaves
            ' there, and the two must stay in this order.
            CallByName(CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zx(), CallType.Get), AttributeKeys.adl(), CallType.Get), AttributeKeys.adM(), CallType.Get), AttributeKeys.CE(), CallType.Let, 0)
            Dim linea = CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zx(), CallType.Get), AttributeKeys.adl(), CallType.Get), AttributeKeys.adm(), CallType.Get)
            CallByName(linea, AttributeKeys.CE(), CallType.Let, -1)
            ' RGB(0, 0, 0) is black, value 0.
            CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adn(), CallType.Let, RGB(0, 0, 0))
            CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.zj(), CallType.Let, 0)
            CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adO(), CallType.Let, 0)
            CallByName(linea, AttributeKeys.ado(), CallType.Let, 0)
            linea = Nothing

            ' Second item with the same other arguments but 7.5 further left: 194.8171 for the
            ' first grid.
            CallByName(CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zs(), CallType.Get), AttributeKeys.adk(), CallType.Get), AttributeKeys.adL(), CallType.Get, 9, qw - 15 - 7.5, aw - 7.5, 15, 15), AttributeKeys.ZS(), CallType.Method)

            CallByName(CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zx(), CallType.Get), AttributeKeys.adl(), CallType.Get), AttributeKeys.adM(), CallType.Get), AttributeKeys.CE(), CallType.Let, 0)
            linea = CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zx(), CallType.Get), AttributeKeys.adl(), CallType.Get), AttributeKeys.adm(), CallType.Get)
            CallByName(linea, AttributeKeys.CE(), CallType.Let, -1)
            CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adn(), CallType.Let, RGB(0, 0, 0))
            CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.zj(), CallType.Let, 0)
            CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adO(), CallType.Let, 0)
            CallByName(linea, AttributeKeys.ado(), CallType.Let, 0)
            linea = Nothing

            ' One pair of segments per column pair. qw and seww both advance 91.829 per pass, and
            ' seww starts 91.8292913386 above qw, so each pass begins within 0.0003 of the
            ' previous pass's seww: i=1 spans 217.317 to 309.146, and i=2 starts at 309.146.
            For i = 1 To filas
                ' CSng narrows the Double expression to qw's Single type.
                qw = CSng(217.3170866142 + 91.829 * (i - 1))
                aw = 45 + 405 * (j)
                seww = CSng(309.1463779528 + 91.829 * (i - 1))
                zw = 45 + 405 * (j)
                mw = 60 + 405 * (j)

                ' Arguments are 1, qw, aw, seww, zw; aw always equals zw, so the first pair and
                ' second pair differ only in qw versus seww.
                CallByName(CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zs(), CallType.Get), AttributeKeys.adk(), CallType.Get), AttributeKeys.adP(), CallType.Get, 1, qw, aw, seww, zw), AttributeKeys.ZS(), CallType.Method)

                linea = CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zx(), CallType.Get), AttributeKeys.adl(), CallType.Get), AttributeKeys.adm(), CallType.Get)
                CallByName(linea, AttributeKeys.CE(), CallType.Let, -1)
                CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adn(), CallType.Let, RGB(0, 0, 0))
                CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.zj(), CallType.Let, 0)
                CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adO(), CallType.Let, 0)
                CallByName(linea, AttributeKeys.ado(), CallType.Let, 0)
                ' Both segment kinds set zK to 1; only the second also sets adp to 2.
                CallByName(linea, AttributeKeys.zK(), CallType.Let, 1)
                linea = Nothing

                ' Reuses seww for both positions and runs from zw to mw, which are 15 apart.
                CallByName(CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zs(), CallType.Get), AttributeKeys.adk(), CallType.Get), AttributeKeys.adP(), CallType.Get, 1, seww, zw, seww, mw), AttributeKeys.ZS(), CallType.Method)

                linea = CallByName(CallByName(CallByName(APLICACION, AttributeKeys.Zx(), CallType.Get), AttributeKeys.adl(), CallType.Get), AttributeKeys.adm(), CallType.Get)
                CallByName(linea, AttributeKeys.CE(), CallType.Let, -1)
                CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adn(), CallType.Let, RGB(0, 0, 0))
                CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.zj(), CallType.Let, 0)
                CallByName(CallByName(linea, AttributeKeys.adN(), CallType.Get), AttributeKeys.adO(), CallType.Let, 0)
                CallByName(linea, AttributeKeys.ado(), CallType.Let, 0)
                CallByName(linea, AttributeKeys.zK(), CallType.Let, 1)
                CallByName(linea, AttributeKeys.adp(), CallType.Let, 2)
                linea = Nothing

            Next
        Next
        ' After all grids, sets CE and Ce on the application to True; both references are then
        ' dropped, with no further call made on either object.
        CallByName(APLICACION, AttributeKeys.CE(), CallType.Let, True)
        CallByName(APLICACION, AttributeKeys.Ce(), CallType.Let, True)
        LIBRO = Nothing
        APLICACION = Nothing
    End Sub
End Module
End Namespace
