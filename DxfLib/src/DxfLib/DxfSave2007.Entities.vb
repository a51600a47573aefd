' Writes entity data and viewport records into a DXF text stream, one line per call, mostly
' pairing a fixed line from StringTable with a value line. dxfsaveEntities opens the section and
' gives each multiline style a new handle. It then walks the visible, unfrozen layers and passes
' each eligible entity to a per-type writer. The LINE, ARC, CIRCLE and ELLIPSE writers all use the
' same point pipeline: add the active document's offset vector, then apply CoordinateTransform's
' projection. Both steps are skipped when SkipDocOffset is set. Every writer takes an already open
' StreamWriter and only appends to it, so records land in the order the calls are made.
Imports ObjLib
Imports App.Text
Imports AppHelpers

Namespace DxfLib
    Partial Public Class DxfSave2007

        ''' <summary>
        ''' Emits two fixed records built only from table strings, so its output never depends on
        ''' the document. The caller must place it at the right point in the stream because it
        ''' writes no section framing of its own.
        ''' </summary>
        Public Sub dxfsaveCreateViewports(ByVal file As System.IO.StreamWriter)

            ' First record. Each WriteLine emits one predefined table string, and a group-code
            ' line and its value line must stay adjacent, so reordering or removing a single call
            ' shifts every following pair out of step.
            file.WriteLine(StringTable.GetString20())
            file.WriteLine(StringTable.GetString720())
            file.WriteLine(StringTable.GetString572())
            file.WriteLine(StringTable.GetString721())
            file.WriteLine(StringTable.GetString553())
            file.WriteLine(StringTable.GetString701())
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString711())
            file.WriteLine(StringTable.GetString722())
            file.WriteLine(StringTable.GetString520())
            file.WriteLine(StringTable.GetString580())
            file.WriteLine(StringTable.GetString20())
            file.WriteLine(StringTable.GetString723())
            file.WriteLine(StringTable.GetString724())
            file.WriteLine(StringTable.GetString691())
            file.WriteLine(StringTable.GetString12())
            file.WriteLine(StringTable.GetString428())
            file.WriteLine(StringTable.GetString725())
            file.WriteLine(StringTable.GetString726())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString727())
            file.WriteLine(StringTable.GetString20())
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString728())
            file.WriteLine(StringTable.GetString729())
            file.WriteLine(StringTable.GetString730())
            file.WriteLine(StringTable.GetString710())
            file.WriteLine(StringTable.GetString731())
            file.WriteLine(StringTable.GetString732())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString681())
            file.WriteLine(StringTable.GetString733())
            file.WriteLine(StringTable.GetString682())
            file.WriteLine(StringTable.GetString734())
            file.WriteLine(StringTable.GetString735())
            file.WriteLine(StringTable.GetString520())
            file.WriteLine(StringTable.GetString736())
            file.WriteLine(StringTable.GetString520())
            file.WriteLine(StringTable.GetString556())
            file.WriteLine(StringTable.GetString730())
            file.WriteLine(StringTable.GetString700())
            file.WriteLine(StringTable.GetString731())
            file.WriteLine(StringTable.GetString737())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString738())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString739())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString740())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString741())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString742())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString743())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString744())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString745())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString746())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString675())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString747())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString683())
            file.WriteLine(StringTable.GetString461())
            file.WriteLine(StringTable.GetString684())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString685())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString686())
            file.WriteLine(StringTable.GetString734())
            file.WriteLine(StringTable.GetString748())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString749())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString750())
            file.WriteLine(StringTable.GetString751())
            file.WriteLine(StringTable.GetString525())
            file.WriteLine(StringTable.GetString752())
            file.WriteLine(StringTable.GetString619())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString620())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString621())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString622())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString623())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString624())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString625())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString626())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString627())
            file.WriteLine(StringTable.GetString226())
            ' Second record. It repeats the first record's sequence line for line, and the two
            ' differ only where other table entries are used, at the positions marked below.
            file.WriteLine(StringTable.GetString20())
            file.WriteLine(StringTable.GetString720())
            file.WriteLine(StringTable.GetString572())
            ' Differs from the first record here, where GetString753 replaces GetString721.
            file.WriteLine(StringTable.GetString753())
            file.WriteLine(StringTable.GetString553())
            file.WriteLine(StringTable.GetString701())
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString711())
            file.WriteLine(StringTable.GetString722())
            file.WriteLine(StringTable.GetString520())
            file.WriteLine(StringTable.GetString580())
            file.WriteLine(StringTable.GetString20())
            file.WriteLine(StringTable.GetString723())
            file.WriteLine(StringTable.GetString724())
            file.WriteLine(StringTable.GetString691())
            file.WriteLine(StringTable.GetString12())
            file.WriteLine(StringTable.GetString428())
            file.WriteLine(StringTable.GetString725())
            file.WriteLine(StringTable.GetString726())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString727())
            file.WriteLine(StringTable.GetString20())
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString728())
            file.WriteLine(StringTable.GetString729())
            file.WriteLine(StringTable.GetString730())
            file.WriteLine(StringTable.GetString710())
            file.WriteLine(StringTable.GetString731())
            file.WriteLine(StringTable.GetString732())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString681())
            ' From here through GetString757, several value lines differ from the first record
            ' (754, 755, 119 twice, 756, 757), while the surrounding lines stay identical.
            file.WriteLine(StringTable.GetString754())
            file.WriteLine(StringTable.GetString682())
            file.WriteLine(StringTable.GetString755())
            file.WriteLine(StringTable.GetString735())
            file.WriteLine(StringTable.GetString119())
            file.WriteLine(StringTable.GetString736())
            file.WriteLine(StringTable.GetString119())
            file.WriteLine(StringTable.GetString556())
            file.WriteLine(StringTable.GetString756())
            file.WriteLine(StringTable.GetString700())
            file.WriteLine(StringTable.GetString757())
            file.WriteLine(StringTable.GetString737())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString738())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString739())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString740())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString741())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString742())
            file.WriteLine(StringTable.GetString592())
            file.WriteLine(StringTable.GetString743())
            ' The remaining differences fall on the value lines between here and GetString764.
            ' Every other line matches the first record, so edits meant for both records must be
            ' made twice.
            file.WriteLine(StringTable.GetString758())
            file.WriteLine(StringTable.GetString744())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString745())
            file.WriteLine(StringTable.GetString759())
            file.WriteLine(StringTable.GetString746())
            file.WriteLine(StringTable.GetString760())
            file.WriteLine(StringTable.GetString675())
            file.WriteLine(StringTable.GetString761())
            file.WriteLine(StringTable.GetString747())
            file.WriteLine(StringTable.GetString762())
            file.WriteLine(StringTable.GetString683())
            file.WriteLine(StringTable.GetString461())
            file.WriteLine(StringTable.GetString684())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString685())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString686())
            file.WriteLine(StringTable.GetString763())
            file.WriteLine(StringTable.GetString748())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString749())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString750())
            file.WriteLine(StringTable.GetString751())
            file.WriteLine(StringTable.GetString525())
            file.WriteLine(StringTable.GetString764())
            file.WriteLine(StringTable.GetString619())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString620())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString621())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString622())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString623())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString624())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString625())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString626())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString627())
            file.WriteLine(StringTable.GetString226())
        End Sub


        ''' <summary>
        ''' Writes the whole entities section: an opening frame, a handle pass over multiline
        ''' styles, every eligible entity, then a closing frame. Entity types not matched by the
        ''' Select Case are dropped silently.
        ''' </summary>
        Public Sub dxfsaveEntities(ByVal file As System.IO.StreamWriter)
            Dim iele As Object
            Dim Lay As Layers
            Dim Ent1 As Entity

            ' These four lines open the section, and the two written after the loop close it, so
            ' output stays framed even when no entity qualifies.
            file.WriteLine(StringTable.GetString207())
            file.WriteLine(StringTable.GetString33())
            file.WriteLine(StringTable.GetString208())
            file.WriteLine(StringTable.GetString38())
            'scrive entità
            ExtraText = NextSequence()
            ' Rebuilds the document's multiline style collection with freshly numbered handles.
            ' Doing this before the entity loop means the handles are already in place when the
            ' per-type writers run.
            Dim multlinestyle As New Collection
            ' Loops by 1-based index up to a count read through two late-bound property gets. With
            ' zero styles the body never runs and an empty collection is stored back.
            For iele = 1 To CallByName(CallByName(_document, StringTable.GetString765(), CallType.Get), StringTable.GetString10(), CallType.Get)
                Dim qi As ObjLib.MultilineStructure
                qi = CallByName(_document, StringTable.GetString765(), CallType.Get, iele)
                ' NextSequence draws from the same counter that ExtraText drew from just above, so
                ' each style gets a value distinct from that one and from the others.
                qi.handle = NextSequence()
                ' Keys the new collection by style name. Microsoft.VisualBasic.Collection.Add
                ' raises an error on a duplicate key, so two styles with the same name stop the
                ' export here.
                multlinestyle.Add(qi, qi.Name)
            Next
            ' Replaces the document's collection with the re-keyed one through a late-bound Let,
            ' so the handles stay on the document after the save.
            CallByName(_document, StringTable.GetString765(), CallType.Let, multlinestyle)

            ' Walks the layers reached through three chained late-bound gets. Entities are written
            ' layer by layer, in the order the entities sit in each layer's collection.
            For Each Lay In CallByName(CallByName(CallByName(_document, StringTable.GetString17(), CallType.Get), StringTable.GetString18(), CallType.Get), StringTable.GetString648(), CallType.Get)
                ' Whole layers are skipped when hidden or frozen, so none of their entities reach
                ' the file, selected or not.
                If Lay.IsVisible And Lay.isFrozen = False Then
                    For Each p1 In Lay.CollectionEntities
                        ' CollectionEntities holds IntPtr values created from GCHandles.
                        ' FromIntPtr turns each one back into its handle, and Target gives the
                        ' Entity, which is only valid while that handle is still allocated.
                        Dim handleobj As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(p1)
                        Ent1 = handleobj.Target
                        Dim checkvalid As Boolean = True
                        ' When _isVisible is set, only selected entities pass. When it is clear,
                        ' every entity on a qualifying layer is written.
                        If Me._isVisible Then
                            If Not Ent1.Selected Then checkvalid = False
                        End If

                        If checkvalid Then

                            ' Sends the entity to its per-type writer. Each writer is expected to
                            ' emit its own common header, so this loop adds nothing between
                            ' entities.
                            Select Case Ent1.Type
                                Case EntType.LINE
                                    Me.dxfsaveEntities_LINE(file, Ent1)
                                Case EntType.LWPOLYLINE
                                    Me.dxfsaveEntities_LWPOLYLINE(file, Ent1)
                                Case EntType.ARC
                                    Me.dxfsaveEntities_ARC(file, Ent1)
                                Case EntType.CIRCLE
                                    Me.dxfsaveEntities_CIRCLE(file, Ent1)
                                Case EntType.ElLIPSE
                                    Me.dxfsaveEntities_ELLIPSE(file, Ent1)
                                Case EntType.POINT
                                    Me.dxfsaveEntities_POINT(file, Ent1)
                                Case EntType.SPLINE
                                    Me.dxfsaveEntities_SPLINE(file, Ent1)
                                Case EntType.MLINE
                                    Me.dxfsaveEntities_MLINE(file, Ent1)
                                Case EntType.TEXT
                                    Me.dxfsaveEntities_TEXT(file, Ent1)
                                Case EntType.MTEXT
                                    Me.dxfsaveEntities_MTEXT(file, Ent1)
                                Case EntType.RAY
                                    Me.dxfsaveEntities_RAY(file, Ent1)
                                Case EntType.XLINE
                                    Me.dxfsaveEntities_XLINE(file, Ent1)
                                Case EntType.INSERT
                                    Me.dxfsaveEntities_INSERT(file, Ent1)
                                Case EntType.HATCH
                                    Me.dxfsaveEntities_HATCH(file, Ent1)
                                Case EntType.DIMENSION
                                    Me.dxfsaveEntities_DIMENSION(file, Ent1)
                                ' Matches every enum value from DimentionAligned through
                                ' DimentionAngular inclusive, so a member added inside that range
                                ' is also routed to the dimension writer.
                                Case EntType.DimentionAligned To EntType.DimentionAngular
                                    Me.dxfsaveEntities_DIMENSION(file, Ent1)

                                Case EntType.Leader
                                    Dim wldr As ObjLib.Leader
                                    wldr = Ent1
                                    ' Leaders with TypeAlt 0, 3 or 4 use the leader writer, and
                                    ' any other TypeAlt value is written as a dimension. For
                                    ' example, TypeAlt 1 goes to dxfsaveEntities_DIMENSION.
                                    If wldr.TypeAlt = 0 Or wldr.TypeAlt = 3 Or wldr.TypeAlt = 4 Then
                                        Me.dxfsaveEntities_LEADER(file, Ent1)
                                    Else
                                        Me.dxfsaveEntities_DIMENSION(file, Ent1)
                                    End If
                            End Select
                        End If
                    Next

                End If
            Next
            ' Closing frame, which matches the opening lines written at the start of this method.
            file.WriteLine(StringTable.GetString207())
            file.WriteLine(StringTable.GetString32())

        End Sub

        ''' <summary>
        ''' Writes a LINE record: the common header, then start and end points after offset and
        ''' projection, each coordinate on its own line after a table string.
        ''' </summary>
        Public Sub dxfsaveEntities_LINE(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
            Dim Lin1 As ObjLib.Line
            Dim Vect4 As New ObjLib.Vector
            Dim StPC As ObjLib.Vector
            Dim EnPC As ObjLib.Vector

            ' The common header has to come before the geometry lines, because the geometry lines
            ' are appended directly after it.
            dxfSaveEntities_common(file, Ent1, StringTable.GetString140())
            'scrive linea
            Lin1 = Ent1

            ' Vect4 starts as a new Vector and is replaced by the document's offset only when
            ' SkipDocOffset is false, so with the flag set the stored points are used as they are.
            If Me.SkipDocOffset = False Then
                Vect4 = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
            End If

            ' The offset is added before any projection, so the projection receives
            ' document-offset coordinates. For example, start (1,2,0) with offset (100,200,0) is
            ' projected from (101,202,0).
            StPC = Lin1.StartPt + Vect4
            EnPC = Lin1.EndPt + Vect4

            ' The projection depends on the offset step: with SkipDocOffset set, the projection is
            ' skipped too, even when a custom projection is active.
            If Me.SkipDocOffset = False AndAlso CoordinateTransform.IsCustomProjection = True Then
                StPC = CoordinateTransform.TransformCoordinate(StPC)
                EnPC = CoordinateTransform.TransformCoordinate(EnPC)
            End If

            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString766())
            file.WriteLine(StringTable.GetString225())
            ' The number is formatted with the current culture's ToString, and then every
            ' occurrence of one table string in it is replaced by another before the line is
            ' written. The same formatting pattern is used for every numeric value in this file.
            file.WriteLine(Replace(StPC.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString227())
            file.WriteLine(Replace(StPC.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString228())
            file.WriteLine(Replace(StPC.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString584())
            file.WriteLine(Replace(EnPC.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString585())
            file.WriteLine(Replace(EnPC.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString767())
            file.WriteLine(Replace(EnPC.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
        End Sub
        ''' <summary>
        ''' Writes an ARC record, or hands the whole job to filledarc when the arc is filled. In
        ''' that case the common header and arc lines below are not written by this method.
        ''' </summary>
        Public Sub dxfsaveEntities_ARC(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
            Dim AR1 As ObjLib.Arc
            AR1 = Ent1
            ' The Exit Sub makes filled and outlined arcs mutually exclusive. filledarc receives
            ' the raw radian start and end angles.
            If AR1._Filled Then
                filledarc(file, Ent1, AR1, AR1._StartAngle, AR1._EndAngle)
                Exit Sub
            End If
            dxfSaveEntities_common(file, Ent1, StringTable.GetString145())
            'scrive arco
            Dim Ar As ObjLib.Arc
            ' Ar points to the same object as AR1. The second variable only gives the outline path
            ' its own name.
            Ar = Ent1

            Dim tempPt As ObjLib.Vector
            tempPt = Ar.Center
            Dim angle As Double
            ' The center is shifted by the document offset and then projected, both only when
            ' SkipDocOffset is false. The radius written below is the stored value unchanged.
            If Me.SkipDocOffset = False Then
                tempPt = tempPt + CType(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), ObjLib.Vector)
            End If
            If Me.SkipDocOffset = False Then
                If CoordinateTransform.IsCustomProjection = True Then
                    tempPt = CoordinateTransform.TransformCoordinate(tempPt)
                End If
            End If

            ' The center block and the angle block each use their own run of table strings, and
            ' this pair order must stay as it is.
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString768())
            file.WriteLine(StringTable.GetString769())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString729())
            file.WriteLine(Replace(tempPt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString710())
            file.WriteLine(Replace(tempPt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString732())
            file.WriteLine(Replace(tempPt.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString681())
            ' The radius is written as stored, with only the culture formatting and the string
            ' replacement applied.
            file.WriteLine(Replace(Ar._Radius.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString770())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString771())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString772())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString773())
            file.WriteLine(StringTable.GetString748())
            ' Converts radians to degrees. For example, a start angle of 2.5π gives 450, which
            ' becomes 90 after the check below.
            angle = Ar._StartAngle * 180 / Math.PI
            ' At most one turn is removed. Exactly 360 stays 360, 800 becomes 440, and negative
            ' angles are left unchanged.
            If angle > 360 Then
                angle -= 360
            End If
            file.WriteLine(Replace(angle.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString749())
            angle = Ar._EndAngle * 180 / Math.PI
            If angle > 360 Then
                angle -= 360
            End If
            file.WriteLine(Replace(angle.ToString, StringTable.GetString95(), StringTable.GetString94()))
        End Sub
        ''' <summary>
        ''' Writes a CIRCLE record, or delegates to filledcircle for filled circles and returns
        ''' without writing anything else.
        ''' </summary>
        Public Sub dxfsaveEntities_CIRCLE(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
            Dim C1 As ObjLib.Circle
            C1 = Ent1
            ' Filled circles get no common header here, so filledcircle must produce a complete
            ' entity by itself.
            If C1._Filled Then
                filledcircle(file, Ent1, C1)
                Exit Sub
            End If
            dxfSaveEntities_common(file, Ent1, StringTable.GetString146())
            'scrive cerchio
            Dim tempPt As ObjLib.Vector
            tempPt = C1.Center
            ' The center goes through the same offset-then-projection pipeline as the line and arc
            ' writers. The radius below is written without either step.
            If Me.SkipDocOffset = False Then
                tempPt = tempPt + CType(CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), ObjLib.Vector)
            End If
            If Me.SkipDocOffset = False Then
                If CoordinateTransform.IsCustomProjection = True Then
                    tempPt = CoordinateTransform.TransformCoordinate(tempPt)
                End If
            End If

            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString768())
            file.WriteLine(StringTable.GetString769())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString729())
            file.WriteLine(Replace(tempPt.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString710())
            file.WriteLine(Replace(tempPt.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString732())
            file.WriteLine(Replace(tempPt.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString681())
            ' After the radius come the same three table-line pairs that the arc writes after its
            ' radius.
            file.WriteLine(Replace(C1._radius.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString770())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString771())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString772())
            file.WriteLine(StringTable.GetString247())
        End Sub
        ''' <summary>
        ''' Writes an ELLIPSE record. Only the center goes through offset and projection; the axis
        ''' values, ratio and angles come straight from the entity.
        ''' </summary>
        Public Sub dxfsaveEntities_ELLIPSE(ByVal file As System.IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
            Dim El As ObjLib.Ellipse
            Dim Punto3D As ObjLib.Vector

            dxfSaveEntities_common(file, Ent1, StringTable.GetString147())
            'scrive ellisse
            El = Ent1
            Dim tempPt2 As New ObjLib.Vector

            ' tempPt2 stays a new Vector when SkipDocOffset is set, and otherwise holds the active
            ' document's offset.
            If Me.SkipDocOffset = False Then
                tempPt2 = CallByName(CallByName(CallByName(DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get)
            End If

            ' Offset is added first and projection applied second, in the same order as the other
            ' writers in this file.
            Punto3D = El.m_center + tempPt2

            If Me.SkipDocOffset = False Then
                If CoordinateTransform.IsCustomProjection = True Then
                    Punto3D = CoordinateTransform.TransformCoordinate(Punto3D)
                End If
            End If

            file.WriteLine(StringTable.GetString554())
            file.WriteLine(StringTable.GetString774())
            file.WriteLine(StringTable.GetString729())
            file.WriteLine(Replace(Punto3D.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString710())
            file.WriteLine(Replace(Punto3D.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString732())
            file.WriteLine(Replace(Punto3D.Z.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString775())
            ' Each major-axis component is scaled by one half before formatting. For example,
            ' m_MajorAxisPt.X = 10 gives 5. The axis values get no document offset or projection.
            file.WriteLine(Replace(El.m_MajorAxisPt.X * (0.5).ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString713())
            file.WriteLine(Replace(El.m_MajorAxisPt.Y * (0.5).ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString776())
            file.WriteLine(Replace(El.m_MajorAxisPt.Z * (0.5).ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString770())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString771())
            file.WriteLine(StringTable.GetString226())
            file.WriteLine(StringTable.GetString772())
            file.WriteLine(StringTable.GetString247())
            file.WriteLine(StringTable.GetString681())
            ' The ratio is doubled before writing. For example, a stored Ratio of 0.25 is written
            ' as 0.5.
            file.WriteLine(Replace(El.Ratio * (2).ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString682())
            ' The start and end angles are written as stored, with no degree conversion and no
            ' wrap, unlike the arc writer.
            file.WriteLine(Replace(El.m_startAngle.ToString, StringTable.GetString95(), StringTable.GetString94()))
            file.WriteLine(StringTable.GetString683())
            file.WriteLine(Replace(El.m_endAngle.ToString, StringTable.GetString95(), StringTable.GetString94()))
        End Sub
    End Class
End Namespace
