Imports ObjLib

Namespace Planlama
Partial Public Class classplanlama
    ''' <summary>
    ''' Sets up the document's standard drawing resources in three steps: make sure four line types
    ''' exist, create the layers, then define the blocks. The order matters because every layer call
    ''' takes one of the line type variables resolved in the first step.
    ''' </summary>
    Public Shared Sub layer_sembol_yap()
        ' Taken by position, not by name, so it is whatever line type sits at index 1 of the
        ' collection. It is read before any line type is added below, and most layers and every
        ' block use it.
        Dim defaultLineType As ObjLib.CizgiTipi =
            CType(DocumentHost.ActiveDoc1.CizgiTipleri(1), ObjLib.CizgiTipi)

        ' A False result is the only path that loads line types from the resources. When it
        ' returns True, the document's existing entry is used as is.
        If DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiTemizleme("GRIDLINE") = False Then

            ' The resource set is opened again for each missing name, since each of the four
            ' checks does its own load.
            Dim lineTypes As Collection = DocumentHost.OpenLineTypesFromResource()
            ' Guards the Item call, because Item on a Visual Basic Collection throws when the key
            ' is absent. If the resources lack the name, nothing is added and the code carries on.
            If lineTypes.Contains("GRIDLINE") Then
                ' Contains only proves that the key exists. CType still throws
                ' InvalidCastException if the object stored under this key is not a CizgiTipi, and
                ' it passes Nothing through unchanged, so the guard does not cover a stored value
                ' of the wrong type.
                Dim lineType As ObjLib.CizgiTipi =
                    CType(lineTypes.Item("GRIDLINE"), ObjLib.CizgiTipi)

                ' Registered under the name the resource object carries, not the key it was found
                ' by. The lookup that follows uses the key, so both must match for it to find this
                ' entry.
                DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiEkle _
                    (lineType, lineType.name)

            End If
        End If
        ' Runs whether or not a line type was added just above. Its result for a name that is
        ' still absent is whatever salterTip returns, and that value is passed straight on to the
        ' layers that use it.
        Dim gridline As ObjLib.CizgiTipi =
            CType(DocumentHost.ActiveDoc1.CizgiTipleri.salterTip("GRIDLINE"), ObjLib.CizgiTipi)

        ' Same check, load and lookup as above, for the line type the layers receive as
        ' sweepLine1.
        If DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiTemizleme("GERÄ°LMELÄ°") = False Then

            ' This is a fresh Collection from a new resource load, not the one from the first
            ' check. Both locals are named lineTypes, but each is declared inside its own If block
            ' and exists only there, so neither can be reused by the other checks.
            Dim lineTypes As Collection = DocumentHost.OpenLineTypesFromResource()
            ' The key tested here must be spelled exactly like the one in the CizgiTipiTemizleme
            ' call above and the salterTip lookup below. If these copies drift apart, the check
            ' may load a line type that the lookup never finds.
            If lineTypes.Contains("GERÄ°LMELÄ°") Then
                Dim lineType As ObjLib.CizgiTipi =
                    CType(lineTypes.Item("GERÄ°LMELÄ°"), ObjLib.CizgiTipi)

                DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiEkle _
                    (lineType, lineType.name)

            End If
        End If
        ' sweepLine1 is passed to more layers than any of the other three resource line types.
        ' Every one of those layers sits in the lnw70 run, so a wrong result here affects that
        ' part of the list the most.
        Dim sweepLine1 As ObjLib.CizgiTipi =
            CType(DocumentHost.ActiveDoc1.CizgiTipleri.salterTip("GERÄ°LMELÄ°"), ObjLib.CizgiTipi)

        ' Same check, load and lookup, for the line type passed to layers as sweepLine.
        If DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiTemizleme("BORU") = False Then

            Dim lineTypes As Collection = DocumentHost.OpenLineTypesFromResource()
            ' The key here must match its use in the check, in Item and in salterTip. A name that
            ' passes the check but is missing from the resources adds nothing, and that gives no
            ' error.
            If lineTypes.Contains("BORU") Then
                Dim lineType As ObjLib.CizgiTipi =
                    CType(lineTypes.Item("BORU"), ObjLib.CizgiTipi)

                DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiEkle _
                    (lineType, lineType.name)

            End If
        End If
        ' sweepLine reaches exactly six layers, all in the lnw70 run, and no block. Layers that
        ' need this line type therefore depend on this one lookup.
        Dim sweepLine As ObjLib.CizgiTipi =
            CType(DocumentHost.ActiveDoc1.CizgiTipleri.salterTip("BORU"), ObjLib.CizgiTipi)

        ' Same check, load and lookup, for the line type passed to layers as sweepLine2.
        If DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiTemizleme("") = False Then

            ' The same literal appears four times for this line type: in the check, in Contains,
            ' in Item and in salterTip. All four must be changed together, or the load and the
            ' lookup will disagree.
            Dim lineTypes As Collection = DocumentHost.OpenLineTypesFromResource()
            If lineTypes.Contains("") Then
                Dim lineType As ObjLib.CizgiTipi =
                    CType(lineTypes.Item(""), ObjLib.CizgiTipi)

                DocumentHost.ActiveDoc1.CizgiTipleri.CizgiTipiEkle _
                    (lineType, lineType.name)

            End If
        End If
        ' sweepLine2 is used only by layers in the lnw70 run. It is never used by a block or by
        ' any layer after the switch to lnwDefault.
        Dim sweepLine2 As ObjLib.CizgiTipi =
            CType(DocumentHost.ActiveDoc1.CizgiTipleri.salterTip(""), ObjLib.CizgiTipi)

        ' Each call gives a layer its name, color, line weight and line type, in that argument
        ' order. Colors come in two forms: a Short literal (suffix S) selects the constructor
        ' taking a single index, while three Single literals (suffix !) select the constructor
        ' taking three components. Changing a suffix changes which constructor is called. All five
        ' line type variables resolved above are used somewhere in this list, so removing one of
        ' the four checks affects every layer that uses that variable.
        addLayer("GERÄ°LMELÄ° DEMET", New ObjLib.AciColor(126S), ObjLib.LineWeight.lnw70, sweepLine1)
        ' This is the first three-component color. Each call builds its own AciColor with New, so
        ' no two layers are handed the same color instance, even when the values are equal.
        addLayer("BORU SEMBOL", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        ' This is the first layer to take sweepLine2. If the fourth lookup above found nothing,
        ' this layer and the others using sweepLine2 get whatever salterTip returned for that
        ' name.
        addLayer("KONUM", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine2)
        ' This is the first layer to take sweepLine, the line type resolved under "BORU".
        addLayer("NUMARA", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine)
        addLayer("REPER", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        ' This is the first layer given defaultLineType. That reference was captured before any
        ' line type was added, so this layer's line type does not depend on whether the four
        ' checks loaded anything.
        addLayer("TABLA", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("KAPLAMA", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        ' This layer shares its name with the line type resolved as sweepLine, yet it is passed
        ' sweepLine1. A shared string does not link a layer to a line type here; only the fourth
        ' argument does.
        addLayer("BORU", New ObjLib.AciColor(126S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("GERÄ°LMELÄ° BORU", New ObjLib.AciColor(126S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DAHÄ°LÄ° BORU", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("BOYUT", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        ' This is the first of six layers that take gridline. The last of them is also the final
        ' layer call in the routine.
        addLayer("ISIL BOYUT", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, gridline)
        addLayer("DOÄžU BORÃœ", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("AKIÅž YÃ–NÃœ", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("KOTA", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("AKIÅž DEBÄ°SÄ°", New ObjLib.AciColor(126S), ObjLib.LineWeight.lnw70, defaultLineType)
        ' Index 56 first appears here. Index colors and component colors are mixed freely through
        ' the list, so the form used by one layer says nothing about the form used by its
        ' neighbours.
        addLayer("POMPA BASINÃ‡ YÃœKSEKLÄ°ÄžÄ°", New ObjLib.AciColor(56S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("BOYUT BORU", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("BOYUT YAZI", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, sweepLine2)
        addLayer("REPER BORU", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, sweepLine)
        addLayer("REPER YAZI", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("REPER SEMBOL", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("POMPA GÃ–VDE", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("POMPA ÃœST YAZI", New ObjLib.AciColor(56S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("POMPA ALT YAZI", New ObjLib.AciColor(56S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DEFORMASYON POMPA", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("POMPA İMALAT", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DEFORMASYON MOTOR", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, gridline)
        addLayer("SERVO MOTOR", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DEFORMASYON VALF", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("VALF ÜST YAZI", New ObjLib.AciColor(30S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("VALF ALT YAZI", New ObjLib.AciColor(56S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DEFORMASYON İSİM", New ObjLib.AciColor(150S), ObjLib.LineWeight.lnw70, sweepLine1)
        ' This call starts a run of layers built from the triple 0, 1, 1. It differs from the 0,
        ' 1, 0 triple used earlier only in its third component.
        addLayer("DEFORMASYON YERLEÅžÄ°M", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("DEFORMASYON ÃœST YAZI", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine2)
        addLayer("DEFORMASYON ALT YAZI", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine)
        addLayer("DEFORMASYON BORU ÃœZERÄ°", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("DEFORMASYON DEBÄ°", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DEFORMASYON SENSOR", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DEFORMASYON SIC.ANAH", New ObjLib.AciColor(150S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("BORU YAHUT IZGARA ISIM", New ObjLib.AciColor(150S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("BORU YAHUT IZGARA SIC.ANAH", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("DEFORMASYON AKIÅž YÃ–NÃœ", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("BORU YAHUT IZGARA SIC.ANAH YAZI", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, gridline)
        addLayer("BORU İMALAT", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("BORU MONTAJ", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("KORUMA SACI", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("İMALAT IZGARA", New ObjLib.AciColor(150S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("IZGARA MONTAJ", New ObjLib.AciColor(193S), ObjLib.LineWeight.lnw70, sweepLine1)
        ' This is the first use of the triple 0, 0, 1. Many lnwDefault layers further down use the
        ' same triple.
        addLayer("DEFORMASYON KESIT", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("DEFORMASYON SAC.KALINLIK", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine2)
        addLayer("VALF", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine)
        addLayer("PISTON", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("SÜBAP", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("RÖLE", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("MODÜL", New ObjLib.AciColor(193S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("KAVRAMA", New ObjLib.AciColor(48S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("MODÜL ÜST YAZI", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("MODÜL ALT YAZI", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine2)
        addLayer("MÖTOR", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine)
        ' İMAL POMPA is passed again in the lnwDefault run with a different color and weight, and
        ' so are several neighbouring names. What the document keeps for a repeated name is
        ' decided inside addLayer, so change both calls together.
        addLayer("İMAL POMPA", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("EMNİYET MONTAJ POMPA", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("GRAFCET ZAMAN", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("GRAFCET SUPÄ°RVÄ°SÄ°ON", New ObjLib.AciColor(48S), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("EMNİYET MONTAJ MOTOR", New ObjLib.AciColor(48S), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("İMAL MOTOR", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("EMNİYET MONTAJ VALF", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("İMAL VALF", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, gridline)
        addLayer("EMNİYET MONTAJ BORU", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("İMAL BORU", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("KORUMA SACI HATTI", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("KORUMA SACI TABLA", New ObjLib.AciColor(48S), ObjLib.LineWeight.lnw70, defaultLineType)
        ' MONTAJ IZGARA and İMAL IZGARA appear again in the lnwDefault run. There they use index
        ' colors 16 and 10 instead of this 1, 0, 1 triple.
        addLayer("MONTAJ IZGARA", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("İMAL IZGARA", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("ENERJI BESLEME Ã‡IKTI MONTAJ", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine2)
        addLayer("İMAL ENERJI BESLEME Ã‡IKTI", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine)
        addLayer("BAKIM MONTAJ", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("İMAL BAKIM", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("EMNİYET MONTAJ DEVİRME POMPA", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        ' DEVİRME is spelled with a dotted İ here. The later İMAL DEVIRME POMPA uses a plain I, so
        ' the two strings differ and are separate names rather than a repeat.
        addLayer("İMAL DEVİRME POMPA", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, sweepLine1)
        addLayer("EMNİYET MONTAJ LAMBADER", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("İMAL LAMBADER", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("EMNİYET MONTAJ FIŞ PRİZ", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        ' There is a single space between FIŞ and PRİZ. The later İMAL FIŞ PRİZ call has two
        ' spaces, so it is a separate name, while the EMNİYET MONTAJ FIŞ PRİZ pair is an exact
        ' repeat.
        addLayer("İMAL FIŞ PRİZ", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, gridline)
        addLayer("EMNİYET MONTAJ LİMİT ANAHTARI", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("İMAL LİMİT ANAHTARI", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("EMNİYET MONTAJ BUTON VE KOMUTA CİHAZI", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("İMAL BUTON VE KOMUTA CİHAZI", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        ' This is the last call before the weight switch. It uses the 1, 1, 0 triple, which
        ' appears only once more, in one of the two lnw50 layers.
        addLayer("EMNİYET MONTAJ ELEKTRİK KABÖ", New ObjLib.AciColor(1.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        ' First call with lnwDefault in place of lnw70. The calls after it mostly keep lnwDefault.
        addLayer("İMAL ELEKTRİK KABÖ", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' LOGÖ keeps lnw70, although the calls around it use lnwDefault. A second LOGÖ call later
        ' passes lnwDefault and a different color, so the weight this layer ends with depends on
        ' how addLayer handles the repeat.
        addLayer("LOGÖ", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnw70, defaultLineType)
        addLayer("LOGİKİ", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("FRAME", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("FRAMELOGÖ", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("WORKFLOW", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' From here to İMAL LİMİT ANAHTARI, most names repeat ones from the lnw70 run, now with
        ' lnwDefault and defaultLineType. Names such as MONTAJ MOTOR and KORUMA SACI HAT are new.
        addLayer("EMNİYET MONTAJ POMPA", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL POMPA", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' Index 120 is used here and again for MONTAJ KORUMA SACI. Neither of these two names
        ' appears anywhere else in the list.
        addLayer("MONTAJ MOTOR", New ObjLib.AciColor(120S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL MOTOR", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("EMNİYET MONTAJ VALF", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL VALF", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("EMNİYET MONTAJ BORU", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL BORU", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("KORUMA SACI HAT", New ObjLib.AciColor(0.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("MONTAJ KORUMA SACI", New ObjLib.AciColor(120S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("MONTAJ IZGARA", New ObjLib.AciColor(16S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL IZGARA", New ObjLib.AciColor(10S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("MONTAJ ENERJI", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL ENERJI", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("BAKIM MONTAJ", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL BAKIM", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("EMNİYET MONTAJ DEVIRME", New ObjLib.AciColor(1.0!, 0.0!, 0.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' Index 16 is shared with MONTAJ IZGARA a few calls earlier. Because of the plain I, this
        ' name is not a repeat of the dotted-İ İMAL DEVİRME POMPA above.
        addLayer("İMAL DEVIRME POMPA", New ObjLib.AciColor(16S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("EMNİYET MONTAJ LAMBADER", New ObjLib.AciColor(190S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL LAMBADER", New ObjLib.AciColor(152S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("EMNİYET MONTAJ FIŞ PRİZ", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL FIŞ  PRİZ", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("EMNİYET MONTAJ LİMİT ANAHTARI", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL LİMİT ANAHTARI", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' This name differs in several words from EMNİYET MONTAJ BUTON VE KOMUTA CİHAZI in the
        ' lnw70 run, so it is not a repeat. The same holds for the İMAL BUTON pair and for the two
        ' ELEKTRİK calls that follow.
        addLayer("EMNİYET MONTAJ BUTON VEKUMANDA CİHAZDA", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL BUTON VE KUMANDA CİHAZİ", New ObjLib.AciColor(190S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("EMNİYET MONTAJ ELEKTRİK KABLOSU", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İMAL ELEKTRİK KABLOSU", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' This begins a second pass over LOGÖ, LOGİKİ, FRAME, FRAMELOGÖ and WORKFLOW, in the same
        ' order as a few calls earlier. These calls use the 1, 0, 1 triple instead of 0, 0, 1.
        addLayer("LOGÖ", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("LOGİKİ", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("FRAME", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("FRAMELOGÖ", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("WORKFLOW", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' A long run of calls starts here that all pass one identical name literal. As far as the
        ' name goes, each is a repeat of the first; only the color varies, plus the weight in two
        ' of the calls.
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' The color switches from 0, 0, 1 to 1, 0, 1 for eight calls and then switches back.
        ' Because the names are identical, the order of these calls is the only thing that tells
        ' them apart.
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' This is the last group of eight 0, 0, 1 calls before the two lnw50 layers.
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(0.0!, 0.0!, 1.0!), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' One of only two layers given lnw50.
        addLayer("", New ObjLib.AciColor(0.0!, 1.0!, 1.0!), ObjLib.LineWeight.lnw50, defaultLineType)
        addLayer("", New ObjLib.AciColor(1.0!, 1.0!, 0.0!), ObjLib.LineWeight.lnw50, defaultLineType)
        ' Index 7 starts here. Apart from the one component call below, it fills the rest of the
        ' layer list, including the two layers whose names match blocks.
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("Limit_Anahtarı_Siyah", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("İmal_FışPrız_siyah", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' Unlike the other three-component colors, these literals have no ! suffix, so they are
        ' Double values rather than Single. Overload resolution for AciColor therefore starts from
        ' Double arguments in this call.
        addLayer("", New ObjLib.AciColor(0.5, 0.0, 1.0), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, defaultLineType)
        ' This is the final layer call. It is the only call after the switch to lnwDefault that
        ' passes a resource line type, gridline, instead of defaultLineType.
        addLayer("", New ObjLib.AciColor(7S), ObjLib.LineWeight.lnwDefault, gridline)

        ' Blocks are created only after every layer call has run. Two block names match layers
        ' created just above (Limit_Anahtarı_Siyah and İmal_FışPrız_siyah), so renaming either
        ' side breaks that match. Every block receives defaultLineType, the line type at index 1,
        ' and none of the resource line types.
        BlockOlustur("Emniyet_pompa_siyah", defaultLineType)
        ' Each block is given only a name and a line type. Nothing here ties a block to a layer
        ' except a shared string, and most block names, this one included, match no layer name at
        ' all.
        BlockOlustur("İmal_pompa_siyah", defaultLineType)
        BlockOlustur("Emniyet_motor_siyah", defaultLineType)
        BlockOlustur("İmal_valf_siyah", defaultLineType)
        BlockOlustur("Emniyet_valf_siyah", defaultLineType)
        BlockOlustur("İmal_motor_siyah", defaultLineType)
        BlockOlustur("Koruma_sacı_tablası", defaultLineType)
        ' İZGARA is written here with a dotted capital İ, unlike the IZGARA layers. It therefore
        ' shares no name with any of them.
        BlockOlustur("İZGARA", defaultLineType)
        BlockOlustur("Enerji_besleme_çıkış_SİYAH", defaultLineType)
        BlockOlustur("Bakım_siyah", defaultLineType)
        BlockOlustur("DevirmMontaj", defaultLineType)
        BlockOlustur("DevirmImalat", defaultLineType)
        BlockOlustur("Lambader_siyah", defaultLineType)
        BlockOlustur("İmal_FışPrız_siyah", defaultLineType)
        BlockOlustur("Limit_Anahtarı_Siyah", defaultLineType)
        BlockOlustur("s_h", defaultLineType)
        BlockOlustur("ButonVeKumandaCihazidd", defaultLineType)
        BlockOlustur("ElektrikKabo", defaultLineType)
        BlockOlustur("Logo_siyah", defaultLineType)
        BlockOlustur("LogoV7", defaultLineType)
        ' This is the last call of the routine. The Sub returns nothing, so a caller of
        ' layer_sembol_yap sees only the changes left in DocumentHost.ActiveDoc1.
        BlockOlustur("Frame_siyah", defaultLineType)
    End Sub


End Class
End Namespace
