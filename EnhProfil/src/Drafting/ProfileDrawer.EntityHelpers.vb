' Sets up drawing entities and renders line-type patterns along a straight span with OpenGL
' immediate mode. ApplyCommand and InitializeEntity reach document and form objects late-bound
' through CallByName, with member names taken from TextResources. InitializeEntity settles an
' entity's line type and layer, derives its thickness through SetEntityThickness, then pins it
' with a GCHandle and registers the handle with its layer. DrawPatternedLine makes up to three
' passes over the pattern segments (dashes, dots, text) and uses ComputeAngle to rotate text.
' Option Compare Text makes every string comparison here, including Select Case, case-insensitive.
Option Compare Text

Imports ObjLib
Imports ProjectText
Imports Tao.OpenGl
Imports System.Runtime.InteropServices

Namespace Drafting
Partial Module ProfileDrawer
    ''' <summary>
    ''' Only the TextResources.Da branch acts; the other listed paths match and do nothing, and
    ''' unlisted paths fall through silently. All members are resolved at run time, so a missing
    ''' member raises an error only when that branch runs.
    ''' </summary>
    Sub ApplyCommand(ByVal sensor_path As String, ByVal Data As Object)
        Select Case sensor_path
            Case TextResources.PJ, TextResources.cz, TextResources.DA
            Case TextResources.Da
                CallByName(CallByName(AppSession.ActiveMainform1, TextResources.DR, CallType.Get), TextResources.dm, CallType.Let, New EnhProfil.TipProje_34_5_3AWG_Mesnet_1devre_demir())
                ' Five calls to the same method on Data's property, each with a different
                ' argument, run in this fixed order.
                CallByName(CallByName(Data, TextResources.Pj, CallType.Get), TextResources.Ea, CallType.Method, TextResources.PK)
                CallByName(CallByName(Data, TextResources.Pj, CallType.Get), TextResources.Ea, CallType.Method, TextResources.Pk)
                CallByName(CallByName(Data, TextResources.Pj, CallType.Get), TextResources.Ea, CallType.Method, TextResources.PL)
                CallByName(CallByName(Data, TextResources.Pj, CallType.Get), TextResources.Ea, CallType.Method, TextResources.Pl)
                CallByName(CallByName(Data, TextResources.Pj, CallType.Get), TextResources.Ea, CallType.Method, TextResources.PM)
            Case TextResources.DB, TextResources.Db, TextResources.Dc, TextResources.DC, TextResources.DD, TextResources.Dd, TextResources.DE, TextResources.De, TextResources.DF, TextResources.Df,
            TextResources.Pm, TextResources.PN, TextResources.Pn, TextResources.PO,
            TextResources.Po

        End Select
    End Sub

    ''' <summary>
    ''' Exits at once when the entity has no layer. Only entities with a positive ID get their line
    ''' type resolved and are added to the layer's collection; the rest still get a thickness and a
    ''' handle.
    ''' </summary>
    Public Sub InitializeEntity(entity As Entity)
        If entity._Layer Is Nothing Then Exit Sub
        If entity.ID > 0 Then
            ' With no line type, the entity takes item 1 of the document's line-type collection
            ' and its layer is replaced by one looked up by name, so the caller's layer choice is
            ' overwritten.
            If entity.MyLineType Is Nothing Then
                entity.MyLineType = CallByName(AppSession.ActiveDoc1, TextResources.FY, CallType.Get, 1)
                entity._Layer = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.FV, CallType.Get), TextResources.Fv, CallType.Get, TextResources.Ga)
            End If

            ' Two names mean "follow the layer" and copy the layer's line type. Any other name is
            ' swapped for the document's own instance of that name when the document reports it
            ' exists, and otherwise falls back to the one named TextResources.FZ.
            Select Case entity.MyLineType.name
                Case TextResources.FZ, TextResources.PP
                    entity.MyLineType = entity._Layer.LineType

                Case Else
                    If CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY, CallType.Get), TextResources.nH, CallType.Get, entity.MyLineType.name) Then
                        entity.MyLineType = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY, CallType.Get), TextResources.Fy, CallType.Get, entity.MyLineType.name)
                    Else
                        entity.MyLineType = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.FY, CallType.Get), TextResources.Fy, CallType.Get, TextResources.FZ)
                    End If
            End Select

        End If
        ' Runs after the layer may have been replaced, so thickness comes from the final layer.
        SetEntityThickness(entity, entity._Layer, entity._LineWeight)

        Dim gch As Runtime.InteropServices.GCHandle
        ' A normal GCHandle keeps the entity reachable until Free is called on it; entity.Handle
        ' holds the IntPtr form, which GCHandle.FromIntPtr turns back into the entity. Whoever
        ' holds that handle owns its release.
        gch = Runtime.InteropServices.GCHandle.Alloc(entity) 'allocation the entity handle
        entity.Handle = GCHandle.ToIntPtr(gch)
        If entity.ID > 0 Then
            entity._Layer.CollectionEntities.Add(entity.Handle)
        End If
        ' Entity is passed ByVal, so clearing it here leaves the caller's variable untouched.
        gch = Nothing
        entity = Nothing

    End Sub

    ''' <summary>
    ''' ByLayer takes the layer's thickness, first writing 1 into the layer itself when it is 0; for
    ''' example, a layer with Kalinlik 0 leaves both layer and entity at 1. Other weights are
    ''' resolved by AppSession.GetLayerLineKalinlik.
    ''' </summary>
    Public Sub SetEntityThickness(entity As Entity, layer As Layers, lineWeight As Integer)
        If lineWeight = ObjLib.LineWeight.ByLayer Then
            If layer.Kalinlik = 0 Then layer.Kalinlik = 1
            entity.kalinlik = layer.Kalinlik
        Else
            entity.kalinlik = AppSession.GetLayerLineKalinlik(layer, lineWeight)
        End If
    End Sub
    Public Sub DrawPatternedLine(entity As Entity, strtpoint As Vector, endpoint As Vector, ByVal lineType As CizgiTipi, ltscale As Double)
        ' A zero pattern length, or a zero-length span below, draws nothing.
        If lineType.Lenght = 0 Then Exit Sub
        Dim drawpoint As Vector = strtpoint

        Dim dir As Vector = (endpoint - drawpoint).norm
        Dim P As Vector = drawpoint

        Dim l As Integer = 1 'current segment index (segments is a Collection, 1-based)
        Dim seg As CizgiTipiSegType
        Dim d As Double = 0
        ' Every overrun test compares the norm2 of a point's offset from the start against this
        ' value.
        Dim vlnght As Double = (strtpoint - endpoint).norm2
        If vlnght = 0 Then Exit Sub

        ' The per-call scale is multiplied by the global scale and forced to 1 when not positive;
        ' for example, 2 and 0.5 give 1, and -3 and 1 give 1.
        ltscale *= AppSession.globalltscale


        If ltscale <= 0 Then ltscale = 1

        ' Repetition count. Conversion to Integer rounds rather than truncates: 10 / (3 * 1) + 1 =
        ' 4.33 gives 4. Above 500 repetitions nothing is drawn at all.
        Dim m As Integer = vlnght / (lineType.Lenght * ltscale) + 1
        Dim Waste As Double = 0
        If m > 500 Then Exit Sub

        Dim dash As Boolean = False
        Dim text As Boolean = False

        ' First pass. Negative lengths are gaps that only advance P by their absolute scaled
        ' length; positive lengths emit a vertex pair; zero lengths and text segments only set
        ' flags for the later passes.
        Gl.glBegin(Gl.GL_LINES)

            For j As Integer = 1 To m
                For i As Integer = 1 To lineType.segments.Count
                    seg = lineType.segments.Item(l)
                    Select Case seg.type
                        Case 1 'line
                            If seg.length = 0 Then
                                dash = True
                            ElseIf seg.length < 0 Then
                                Dim P1 As Vector = P + dir * (seg.length * -1 * ltscale + Waste)
                                If (P1 - strtpoint).norm2 > vlnght Then
                                    d = vlnght - (P - strtpoint).norm2
                                    GoTo endr
                                End If
                                P = P1
                            ElseIf seg.length > 0 Then
                                Dim P2 As Vector = P + dir * (seg.length * ltscale - Waste)   'endpoint of seg
                                ' A dash that overruns is shortened by the overrun d, so the last
                                ' dash ends at the span's end. The jump still reaches glEnd,
                                ' keeping Begin and End paired.
                                If (P2 - strtpoint).norm2 > vlnght Then             'if segment end is longer than vector length
                                    d = (P2 - strtpoint).norm2 - vlnght             'calculate how much longer is it
                                    P2 = P + dir * (seg.length * ltscale - Waste - d)       'denote the endpoint as the max vector lenght
                                    d = seg.length * ltscale - d                                    'calculate
                                    Gl.glVertex3f(P.X, P.Y, P.Z)
                                    Gl.glVertex3f(P2.X, P2.Y, P2.Z)
                                    P = P2
                                    GoTo endr
                                End If
                                Gl.glVertex3f(P.X, P.Y, P.Z)
                                Gl.glVertex3f(P2.X, P2.Y, P2.Z)
                                P = P2
                            End If
                        Case 2 'text
                            text = True
                    End Select
                    Waste = 0
                    ' The segment index wraps to 1. The inner loop runs once per segment, so each
                    ' repetition starts again at segment 1.
                    l += 1
                    If l > lineType.segments.Count Then l = 1
                Next
            Next

' Both the normal exit and the overrun jump land here, closing the GL_LINES block.
endr:   Gl.glEnd()

        ' Second pass, only when a zero-length segment exists. It restarts from the start point
        ' and segment 1, repeats the same gap and dash advances without drawing them, and emits a
        ' 2-pixel point at each zero-length segment.
        If dash = True Then
            l = 1
            P = strtpoint
            Waste = 0
            Gl.glPointSize(2)
            Gl.glBegin(Gl.GL_POINTS)
            For j As Integer = 1 To m
                For i As Integer = 1 To lineType.segments.Count
                    seg = lineType.segments.Item(l)
                    Select Case seg.type
                        Case 1 'line
                            If seg.length = 0 Then
                                Gl.glVertex3f(P.X, P.Y, P.Z)
                            ElseIf seg.length < 0 Then
                                Dim P1 As Vector = P + dir * (seg.length * ltscale + Waste) * -1
                                If (P1 - strtpoint).norm2 > vlnght Then
                                    d = vlnght - (P - strtpoint).norm2
                                    GoTo endr2
                                End If
                                P = P1
                            ElseIf seg.length > 0 Then
                                Dim P2 As Vector = P + dir * (seg.length * ltscale - Waste)   'endpoint of seg
                                If (P2 - strtpoint).norm2 > vlnght Then             'if segment end is longer than vector length
                                    d = (P2 - strtpoint).norm2 - vlnght             'calculate how much longer is it
                                    P2 = P + dir * (seg.length * ltscale - Waste - d)       'denote the endpoint as the max vector lenght
                                    d = seg.length * ltscale - d                                    'calculate
                                    P = P2
                                    GoTo endr2
                                End If
                                P = P2
                            End If
                        ' A text segment in this pass does not move P or emit a vertex. It only
                        ' ends the pass when the text's extent would pass the end.
                        Case 2
                            Dim tangent As Vector = dir.crossProduct(New Vector(0, 0, 1), dir)
                            Dim h As Double = ComputeAngle(New Vector(1, 0, 0), dir)
                            Dim ins As Vector = P - New Vector(tangent.X * seg.offset.X * ltscale, tangent.Y * seg.offset.Y * ltscale, 0) +
                             New Vector(tangent.X * seg.offset.Y * ltscale, tangent.Y * seg.offset.Y * ltscale, 0)
                            Dim P2 As Vector = ins + dir * (seg.TextStyle.FontSize * ltscale - Waste)   'endpoint of seg

                            If (P2 - strtpoint).norm2 > vlnght Then             'if segment end is longer than vector length
                                d = (P2 - strtpoint).norm2 - vlnght             'calculate how much longer is it
                                P2 = P + dir * (seg.TextStyle.FontSize * ltscale - Waste - d)       'denote the endpoint as the max vector lenght
                                d = seg.TextStyle.FontSize * ltscale - d - Waste                                    'calculate
                                GoTo endr2
                            End If
                            ins -= tangent * AppSession.TextObj.FontSize
                        Case 4 'shape
                    End Select
                    Waste = 0
                    l += 1
                    If l > lineType.segments.Count Then l = 1
                Next
            Next
' Closes the GL_POINTS block for both exit paths.
endr2:      Gl.glEnd()
        End If


        ' Third pass for text. It opens no GL block because each text is drawn by
        ' AppSession.TextObj.drawalt, while gaps and dashes again only advance P.
        If text = True Then
            l = 1
            P = strtpoint
            Waste = 0
            Gl.glPointSize(2)
            For j As Integer = 1 To m
                For i As Integer = 1 To lineType.segments.Count

                    seg = lineType.segments.Item(l)
                    Select Case seg.type
                        Case 1 'line
                            ' Zero-length segments neither move P nor draw here.
                            If seg.length <> 0 Then 'dont draw before first text
                                If seg.length < 0 Then
                                    Dim P1 As Vector = P + dir * (seg.length * ltscale + Waste) * -1
                                    If (P1 - strtpoint).norm2 > vlnght Then
                                        d = vlnght - (P - strtpoint).norm2
                                        GoTo endr3
                                    End If
                                    P = P1
                                ElseIf seg.length > 0 Then
                                    Dim P2 As Vector = P + dir * (seg.length * ltscale - Waste)
                                    'endpoint of seg
                                    If (P2 - strtpoint).norm2 > vlnght Then
                                        'if segment end is longer than vector length
                                        d = (P2 - strtpoint).norm2 - vlnght
                                        'calculate how much longer is it
                                        P2 = P + dir * (seg.length * ltscale - Waste - d)
                                        'denote the endpoint as the max vector lenght
                                        d = seg.length * ltscale - d 'calculate
                                        P = P2
                                        GoTo endr3
                                    End If
                                    P = P2
                                End If
                            End If
                        Case 2, 4
                            ' A zero scale is written back as 1 into the segment, so the change
                            ' persists in the line type. A zero font size becomes the scale.
                            Dim fs As Double = seg.TextStyle.FontSize
                            If seg.scale = 0 Then seg.scale = 1
                            If fs = 0 Then fs = 1 * seg.scale
                            ' h is the direction's angle from the X axis. The insertion point adds
                            ' offset.X along the direction, offset.Y along the tangent, and
                            ' (|length| - fs/2) * ltscale along the direction. Example: P at
                            ' origin, direction (1,0,0), zero offset, length -2, fs 1, ltscale 1
                            ' gives (1.5,0,0).
                            Dim tangent As Vector = dir.crossProduct(New Vector(0, 0, 1), dir)
                            Dim h As Double = ComputeAngle(New Vector(1, 0, 0), dir)
                            Dim ins As Vector = P + New Vector(dir.X * seg.offset.X * ltscale, dir.Y * seg.offset.X * ltscale, 0) +
                            New Vector(tangent.X * seg.offset.Y * ltscale, tangent.Y * seg.offset.Y * ltscale, 0) +
                             dir * ((Math.Abs(seg.length) - fs / 2) * ltscale - Waste)
                            ' Text placed past the end stops the pass; nothing after it is drawn.
                            If (ins - strtpoint).norm2 > vlnght Then                                 'if segment end is longer than vector length
                                d = (ins - strtpoint).norm2 - vlnght             'calculate how much longer is it
                                ins = P + dir * (fs * ltscale - Waste - d)       'denote the endpoint as the max vector lenght
                                d = fs * ltscale - d - Waste                                    'calculate
                                GoTo endr3
                            End If
                            ' AppSession.TextObj is shared state and is overwritten for each text,
                            ' so its font size, style, string, rotation and origin keep the last
                            ' drawn values afterwards.
                            AppSession.TextObj.FontSize = fs * ltscale
                            AppSession.TextObj.TextStyle = seg.TextStyle
                            AppSession.TextObj.textStr = seg.text
                            AppSession.TextObj.Rotation = seg.rotation + h
                            AppSession.TextObj.Origin = ins
                            AppSession.TextObj.drawalt()
                    End Select
                    Waste = 0
                    l += 1

                    If l > lineType.segments.Count Then l = 1
                Next
            Next
endr3:
        End If
    End Sub
    Function ComputeAngle(ByVal P1 As Vector, ByVal P2 As Vector) As Double
        ' Acos of the dot product of the normalized vectors gives an angle of 0 to 180 degrees.
        ComputeAngle = System.Math.Acos(P1.dot_product(P1.norm(), P2.norm())) * 180 / Math.PI
        ' Together the two tests flip every case with P2.Y below zero, so the result covers 0 to
        ' 360 measured counterclockwise from P1 when P1 is the X axis. For example, P2 = (0,-1,0)
        ' gives acos 0 = 90, then 270.
        If P2.Y < 0.0# And P2.X <= 0.0# Then ComputeAngle = 360 - ComputeAngle
        If P2.Y < 0.0# And P2.X > 0.0# Then ComputeAngle = 360 - ComputeAngle
    End Function

    ''' <summary>
    ''' Maps a name to a numeric code, returned as its string form because t is a String; 401
    ''' becomes "401". The first matching Case wins, several names share a code, and an unmatched
    ''' name returns TextResources.dK.
    ''' </summary>
    Function ResolveCodeValue(ByVal altyapı As String) As String
        Dim t As String = TextResources.dK
        Select Case altyapı
            Case TextResources.Pp
                t = 401
            Case TextResources.PQ
                t = 473
            Case TextResources.Pq
                t = 401
            Case TextResources.PR
                t = 473
            Case TextResources.Pr
                t = 510
            Case TextResources.PS
                t = 564
            Case TextResources.PS
                t = 582
            Case TextResources.Ps
                t = 510
            Case TextResources.PT
                t = 528
            Case TextResources.Pt
                t = 582
            Case TextResources.PU
                t = 600
            Case TextResources.PU
                t = 619
            Case TextResources.Pu
                t = 746
            Case TextResources.PV
                t = 783
            Case TextResources.Pv
                t = 892
        End Select
        ResolveCodeValue = t
    End Function
End Module
End Namespace
