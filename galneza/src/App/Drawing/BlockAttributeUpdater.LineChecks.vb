' Checks the conductor polylines on every visible, unfrozen layer of the active drawing and sorts
' suspect ones into lists. It does this in several separate passes over the same layers. One pass
' collects every conductor into allLines and fills the shared RISim collection. Two passes pair
' lines whose endpoints coincide, into b (only when four attributes also match) and into c (on
' geometry alone). Another pass finds lines with an endpoint that has no pole, into looseLines.
' With a form, every list becomes ListView rows; without one, the result only reports whether any
' list is non-empty.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports galneza
Imports ObjLib

Namespace App.Drawing
    Partial Module BlockAttributeUpdater
        ''' <summary>
        ''' Returns True after filling g's ListView. When g is Nothing, it returns True only if b,
        ''' Y, looseLines or c has entries, and RISim is not counted for that result. Every pass
        ''' reads ActiveDocumentHost.ActiveDoc1 directly, so the result reflects the drawing at the
        ''' moment of the call.
        ''' </summary>
        Public Function FillListView(g As FormHata) As Boolean
            ActiveDocumentHost.ActiveMainform1.eDonent1.Reset()
            ' RISim is shared state on the main form and is filled by the first pass below, so it
            ' is cleared first to keep lines from an earlier call out of this one.
            ActiveDocumentHost.ActiveMainform1.eDonent1.RISim.Clear()

            Dim i As Integer
            ' aad holds the return value and is set in exactly one of the three endings at the
            ' bottom of the function.
            Dim aad As Boolean

            ''çift hatlardan tekli hat vardir

            ''ve yada tek hatlardan düzenlenmesi gereken çift hat vardir

            ''ayrıca bucklarda olmayan hatlar vardir

            ''ve düzenlenen hatt için düğüm noktası olan ikinci hat vardir.

            Dim allLines As New List(Of PolyLineObj)

            ' i is declared without a value and is not assigned before this test, so it is 0 and
            ' this first pass runs on each call.
            If i = 0 Then
                For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Tables.Layers
                    If layer.IsVisible And layer.isFrozen = False Then
                        ' Each layer stores its entities as GCHandle pointers, so every pass turns
                        ' the pointer back into a handle and reads the managed Entity from Target.
                        For Each ptr As IntPtr In layer.CollectionEntities
                            Dim i1 As GCHandle = GCHandle.FromIntPtr(ptr)
                            Dim i3 As Entity = i1.Target
                            Select Case i3.Type
                                Case EntityType.PolyLine
                                    ' Only polylines whose TypeAlt is iletken count as conductors,
                                    ' and every pass below applies the same two-level filter.
                                    If i3.TypeAlt = EntityType.iletken Then
                                        Dim poly As PolyLineObj = i3
                                        ' The line is added to allLines before the label test, so
                                        ' lines labelled haricihat still take part in the pairing
                                        ' passes even though they never reach RISim.
                                        allLines.Add(poly)
                                        If poly.Etiket <> "haricihat" Then
                                            Dim e As String
                                            e = poly.Etiket
                                            If i3.Attributes.ContainsKey("gerilim") Then
                                                Dim s = CStr(i3.Attributes.Item("gerilim").DefaultValue)
                                            End If
                                            If i3.Attributes.ContainsKey("cap") Then
                                                Dim s = CStr(i3.Attributes.Item("cap").DefaultValue)
                                            End If
                                            Dim X As kablotipleri = Nothing
                                            Dim AX2 As kablotipleri = X
                                            i3.Attributes.ContainsKey("e")

                                            If AX2 IsNot Nothing AndAlso AX2.D = 0.0# And e <> "olmayanhat" Then
                                                ' The Contains test keeps an entity from being
                                                ' listed twice in RISim.
                                                If ActiveDocumentHost.ActiveMainform1.eDonent1.RISim.Contains(i3) = False Then
                                                    ActiveDocumentHost.ActiveMainform1.eDonent1.RISim.Add(i3)
                                                End If
                                            End If
                                        End If
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If
            ' b collects partners of a line that share both endpoints with it and carry equal cap,
            ' gerilim, topary and kablotipi values.
            Dim b As New List(Of PolyLineObj)

            For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Tables.Layers
                If layer.IsVisible And layer.isFrozen = False Then
                    For Each ptr As IntPtr In layer.CollectionEntities
                        Dim i1 As GCHandle = GCHandle.FromIntPtr(ptr)
                        Dim i3 As Entity = i1.Target
                        Select Case i3.Type
                            Case EntityType.PolyLine
                                If i3.TypeAlt = EntityType.iletken Then
                                    Dim poly As PolyLineObj = i3
                                    ' Item is read without a ContainsKey check, so every conductor
                                    ' reaching this pass is expected to carry all four of these
                                    ' attributes.
                                    Dim Cap As Object = poly.Attributes.Item("cap").DefaultValue
                                    Dim gerilim As Object = poly.Attributes.Item("gerilim").DefaultValue
                                    Dim tycap As Object = poly.Attributes.Item("topary").DefaultValue
                                    Dim kablotipi As Object = poly.Attributes.Item("kablotipi").DefaultValue
                                    ' Only the first piece of the split is kept, so text from the
                                    ' longstring marker onward does not take part in the kablotipi
                                    ' comparison.
                                    If kablotipi.Contains("longstring") Then
                                        kablotipi = kablotipi.Split("longstring")(0)
                                    End If
                                    ' A line already recorded as someone's partner is not scanned
                                    ' again. For example, if A and B match and A comes first,
                                    ' scanning A adds B. When B's turn comes it is skipped, so the
                                    ' pair yields one entry, B, instead of two.
                                    If Not (b.Contains(poly)) Then


                                        ' Candidates come from allLines, which the first pass
                                        ' built from the same visible, unfrozen layers.
                                        For Each otherPoly As PolyLineObj In allLines


                                            Dim cap2 As Object = otherPoly.Attributes.Item("cap").DefaultValue
                                            Dim gerilim2 As Object = otherPoly.Attributes.Item("gerilim").DefaultValue
                                            Dim tycap2 As Object = otherPoly.Attributes.Item("topary").DefaultValue
                                            Dim kablotipi2 As Object = otherPoly.Attributes.Item("kablotipi").DefaultValue
                                            If kablotipi2.Contains("longstring") Then
                                                kablotipi2 = kablotipi2.Split("longstring")(0)
                                            End If
                                            ' The Not over the Or chain is true only when all four
                                            ' values are equal. These Object comparisons are
                                            ' late-bound, so they follow the runtime types of the
                                            ' stored values.
                                            If Not CBool((Cap <> cap2) Or (gerilim <> gerilim2) Or (tycap <> tycap2) Or (kablotipi <> kablotipi2)) Then
                                                ' Comparing IDs keeps a line from being paired with
                                                ' itself.
                                                If poly.ID <> otherPoly.ID Then


                                                    If poly._Layer.Name = poly._Layer.Name Then

                                                        Dim lastIndex As Integer = poly.Points.Count - 1
                                                        Dim otherLastIndex As Integer = otherPoly.Points.Count - 1
                                                        ' Same-direction case: start matches start and end
                                                        ' matches end. Only X and Y are compared, with exact
                                                        ' equality and no tolerance, so a coordinate off by
                                                        ' 0.001 fails the test.
                                                        If poly.Points(0).Location.X = otherPoly.Points(0).Location.X And poly.Points(0).Location.Y = otherPoly.Points(0).Location.Y Then
                                                            If poly.Points(lastIndex).Location.X = otherPoly.Points(otherLastIndex).Location.X And poly.Points(lastIndex).Location.Y = otherPoly.Points(otherLastIndex).Location.Y Then
                                                                ' When both direction tests pass, for example with
                                                                ' closed lines, otherPoly is still added to b only once.
                                                                b.Add(otherPoly)
                                                            End If
                                                        End If
                                                        ' Reversed case: poly's start meets the other's end
                                                        ' and poly's end meets the other's start. For
                                                        ' example, A running from (0,0) to (5,0) and B
                                                        ' running from (5,0) to (0,0) match here.
                                                        If poly.Points(0).Location.X = otherPoly.Points(otherLastIndex).Location.X And poly.Points(0).Location.Y = otherPoly.Points(otherLastIndex).Location.Y Then
                                                            If poly.Points(lastIndex).Location.X = otherPoly.Points(0).Location.X And poly.Points(lastIndex).Location.Y = otherPoly.Points(0).Location.Y Then
                                                                If Not b.Contains(otherPoly) Then b.Add(otherPoly)
                                                            End If
                                                        End If
                                                    End If


                                                End If
                                            End If


                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
            ' c applies the same endpoint tests as b but compares no attributes. A line that
            ' matches in both geometry and attributes can therefore appear in both b and c and get
            ' two rows.
            Dim c As New List(Of PolyLineObj)
            For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Tables.Layers
                If layer.IsVisible And layer.isFrozen = False Then
                    For Each ptr As IntPtr In layer.CollectionEntities
                        Dim i1 As GCHandle = GCHandle.FromIntPtr(ptr)
                        Dim i3 As Entity = i1.Target
                        Select Case i3.Type
                            Case EntityType.PolyLine
                                If i3.TypeAlt = EntityType.iletken Then
                                    Dim poly As PolyLineObj = i3
                                    ' The skip rule mirrors the one for b, so each geometric pair
                                    ' is normally recorded once, under the line met second.
                                    If Not (c.Contains(poly)) Then


                                        For Each otherPoly As PolyLineObj In allLines

                                            If poly.ID <> otherPoly.ID Then


                                                If poly._Layer.Name = poly._Layer.Name Then
                                                    Dim lastIndex As Integer = poly.Points.Count - 1
                                                    Dim otherLastIndex As Integer = otherPoly.Points.Count - 1
                                                    If poly.Points(0).Location.X = otherPoly.Points(0).Location.X And poly.Points(0).Location.Y = otherPoly.Points(0).Location.Y Then
                                                        If poly.Points(lastIndex).Location.X = otherPoly.Points(otherLastIndex).Location.X And poly.Points(lastIndex).Location.Y = otherPoly.Points(otherLastIndex).Location.Y Then
                                                            c.Add(otherPoly)
                                                        End If
                                                    End If
                                                    If poly.Points(0).Location.X = otherPoly.Points(otherLastIndex).Location.X And poly.Points(0).Location.Y = otherPoly.Points(otherLastIndex).Location.Y Then
                                                        If poly.Points(lastIndex).Location.X = otherPoly.Points(0).Location.X And poly.Points(lastIndex).Location.Y = otherPoly.Points(0).Location.Y Then
                                                            If Not c.Contains(otherPoly) Then c.Add(otherPoly)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next

            ' looseLines holds conductors with at least one endpoint where FindPoleAt returns
            ' Nothing.
            Dim looseLines As New List(Of PolyLineObj)

            For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Tables.Layers
                If layer.IsVisible And layer.isFrozen = False Then
                    For Each ptr As IntPtr In layer.CollectionEntities
                        Dim i1 As GCHandle = GCHandle.FromIntPtr(ptr)
                        Dim i3 As Entity = i1.Target
                        Select Case i3.Type
                            Case EntityType.PolyLine
                                If i3.TypeAlt = EntityType.iletken Then
                                    Dim poly As PolyLineObj = i3
                                    ' The first and last points are the only ones tested;
                                    ' intermediate vertices never affect this check.
                                    Dim XB As Integer = poly.Points.Count - 1
                                    Dim XC As Vector = poly.Points(0).Location
                                    Dim XD As Vector = poly.Points(XB).Location

                                    ' The endpoints are passed to FindPoleAt with Z set to zero,
                                    ' whatever height the points carry.
                                    XC.Z = 0.0#
                                    XD.Z = 0.0#
                                    ' The end point is looked up only when the start point has a
                                    ' pole. A line missing poles at both ends therefore takes the
                                    ' first branch and is added once.
                                    If CableCalculator.FindPoleAt(XC) Is Nothing Then
                                        looseLines.Add(poly)
                                    Else
                                        If CableCalculator.FindPoleAt(XD) Is Nothing Then
                                            looseLines.Add(poly)

                                        End If


                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
            Dim Y As New List(Of PolyLineObj)
            For Each layer As Layers In ActiveDocumentHost.ActiveDoc1.Document.Tables.Layers
                If layer.IsVisible And layer.isFrozen = False Then
                    For Each ptr As IntPtr In layer.CollectionEntities
                        Dim i1 As GCHandle = GCHandle.FromIntPtr(ptr)
                        Dim i3 As Entity = i1.Target
                        Select Case i3.Type
                            Case EntityType.PolyLine
                                If i3.TypeAlt = EntityType.iletken Then
                                    Dim poly As PolyLineObj = i3
                                    Dim XB As Integer = poly.Points.Count - 1
                                    Dim XC As Vector = poly.Points(0).Location
                                    Dim XF As Vector = poly.Points(XB).Location
                                    ' Unlike the loose-line pass, these lookups use the endpoint
                                    ' locations with their Z values as stored.
                                    Dim XLine As BlockInsert = CableCalculator.FindPoleAt(XC)
                                    Dim XLine2 As BlockInsert = CableCalculator.FindPoleAt(XF)
                                    If XLine IsNot Nothing Then
                                        ' Other lines are examined only when the pole's box holds
                                        ' more than one line, so a pole carrying just this
                                        ' conductor is passed over.
                                        Dim s1 As List(Of PolyLineObj) = CableCalculator.GetLinesInBox(XLine)
                                        If s1 IsNot Nothing Then
                                            If s1.Count > 1 Then
                                                For Each s2 In s1
                                                    If s2.ID <> poly.ID Then
                                                        Dim F1 As Vector = s2.Points(0).Location
                                                        Dim F2 As Vector = s2.Points(s2.Points.Count - 1).Location
                                                        F1.Z = 0.0#
                                                        F2.Z = 0.0#

                                                        If (XC - F1).Lenght > 0.01 And (XC - F2).Lenght > 0.01 Then

                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If

                                    If XLine2 IsNot Nothing Then
                                        Dim s1 As List(Of PolyLineObj) = CableCalculator.GetLinesInBox(XLine2)
                                        If s1 IsNot Nothing Then
                                            If s1.Count > 1 Then
                                                For Each s2 In s1
                                                    If s2.ID <> poly.ID Then
                                                        Dim F1 As Vector = s2.Points(0).Location
                                                        Dim F2 As Vector = s2.Points(s2.Points.Count - 1).Location
                                                        F1.Z = 0.0#
                                                        F2.Z = 0.0#

                                                        If (XF - F1).Lenght > 0.01 And (XF - F2).Lenght > 0.01 Then

                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                        End Select
                    Next
                End If
            Next
            ' With a form, every list is shown as rows, in the order RISim, b, c, looseLines, Y.
            ' Each row holds the ID, a fixed status text, the gerilim value, the label and a
            ' message specific to the list.
            If Not g Is Nothing Then
                ' M12 is typed Object, so RISim is reached through late binding, and each item is
                ' converted to PolyLineObj by the For Each.
                Dim M12 As Object = ActiveDocumentHost.ActiveMainform1.eDonent1
                ' Clearing the items first means repeated calls replace the rows instead of adding
                ' to them.
                g.ListView1.Items.Clear()
                Dim aK1 As PolyLineObj
                Dim Q0, Q2, Q3, Q4 As ListViewItem
                ' Each row's Tag keeps the polyline itself, so the entity can be taken back from a
                ' selected row.
                For Each aK1 In M12.RISim
                    Q0 = New ListViewItem
                    Q0.Text = aK1.ID
                    Q0.SubItems.Add("Geçerli Hat")
                    Q0.SubItems.Add(aK1.Attributes.Item("gerilim").DefaultValue)
                    Q0.SubItems.Add(aK1.Etiket)
                    Q0.SubItems.Add("bucklarda dügüm noktalarında kesişmesi düzeltilmeli")
                    Q0.Tag = aK1
                    g.ListView1.Items.Add(Q0)
                Next

                ' Rows from b carry the message Çift Hat Olmalı.
                For Each aK1 In b
                    Q2 = New ListViewItem
                    Q2.Text = aK1.ID
                    Q2.SubItems.Add("Geçerli Hat")
                    Q2.SubItems.Add(aK1.Attributes.Item("gerilim").DefaultValue)
                    Q2.SubItems.Add(aK1.Etiket)
                    Q2.SubItems.Add("Çift Hat Olmalı ")
                    Q2.Tag = aK1
                    g.ListView1.Items.Add(Q2)
                Next
                ' Rows from c carry the message Tekli Hat Olmalı. A line that also sits in b is
                ' listed again here.
                For Each aK1 In c
                    Q2 = New ListViewItem
                    Q2.Text = aK1.ID
                    Q2.SubItems.Add("Geçerli Hat")
                    Q2.SubItems.Add(aK1.Attributes.Item("gerilim").DefaultValue)
                    Q2.SubItems.Add(aK1.Etiket)
                    Q2.SubItems.Add("Tekli Hat Olmalı ")
                    Q2.Tag = aK1
                    g.ListView1.Items.Add(Q2)
                Next
                ' Listing loose lines also changes the drawing data: only in this branch, a line
                ' that has the Enerjili Hat attribute gets its Enerjili flag set to False.
                For Each aK1 In looseLines
                    Q3 = New ListViewItem
                    Q3.Text = aK1.ID
                    Q3.SubItems.Add("Geçerli Hat")
                    Q3.SubItems.Add(aK1.Attributes.Item("gerilim").DefaultValue)
                    If aK1.Attributes.ContainsKey("Enerjili Hat") Then
                        ' The stored value is read out, its Enerjili field is changed, and the
                        ' result is assigned back to DefaultValue and stored again under the same
                        ' key, so the change reaches the attribute collection.
                        Dim ei As AttributeStructureShort = aK1.Attributes.Item("Enerjili Hat")
                        Dim er As EdsHatBagliBilgi = ei.DefaultValue
                        er.Enerjili = False
                        ei.DefaultValue = er
                        aK1.Attributes.Item("Enerjili Hat") = ei
                    End If
                    Q3.SubItems.Add(aK1.Etiket)
                    Q3.SubItems.Add("Hattın büklere yapışması lazım")
                    Q3.Tag = aK1
                    g.ListView1.Items.Add(Q3)
                Next
                For Each aK1 In Y
                    Q4 = New ListViewItem
                    Q4.Text = aK1.ID
                    Q4.SubItems.Add("Geçerli Hat")
                    Q4.SubItems.Add(aK1.Attributes.Item("gerilim").DefaultValue)

                    Q4.SubItems.Add(aK1.Etiket)
                    Q4.SubItems.Add("bucklarda henüz tanımlanmamış")
                    Q4.Tag = aK1
                    g.ListView1.Items.Add(Q4)
                Next
                ' Setting the lists to Nothing drops their references here; RISim is left filled,
                ' so its contents remain available after the call.
                allLines = Nothing
                b = Nothing
                Y = Nothing
                looseLines = Nothing
                c = Nothing
                aad = True
            Else
                ' Without a form, nothing is shown and no attribute is changed. The result is True
                ' when b, Y, looseLines or c has entries, and False when all four are empty.
                If b.Count > 0 Or Y.Count > 0 Or looseLines.Count > 0 Or c.Count > 0 Then
                    allLines = Nothing
                    b = Nothing
                    Y = Nothing
                    looseLines = Nothing
                    c = Nothing
                    aad = True
                Else
                    allLines = Nothing
                    b = Nothing
                    Y = Nothing
                    looseLines = Nothing
                    c = Nothing
                    aad = False
                End If
            End If
            ' The caller gets True after rows were shown, or True or False from the emptiness test
            ' when no form was given.
            Return aad
        End Function
    End Module
End Namespace
