' Writes angular, radial, diametric and ordinate dimension entities as DXF text, one value per
' WriteLine, with every fixed token taken from StringTable. Each method except the three-point
' angular one casts the entity to its concrete type and swaps one dimension style name for
' another. When SkipDocOffset is False it also fetches a document offset vector through a
' late-bound property chain, adds it to the entity's points, and passes them through
' CoordinateTransform when a custom projection is active. It then writes a fixed header, the
' coordinates and the style name, and finishes with a method-specific tail. The methods share the
' SkipDocOffset state, and each writes only to the stream it is given.
Imports App.Text
Imports AppHelpers

Namespace DxfLib
Partial Public Class DxfSave2007

    ''' <summary>
    ''' Writes Angular dimension Line to file
    ''' </summary>
    ''' <param name="file"></param>
    ''' <param name="Ent1"></param>
    Public Sub dxfsaveEntities_DIMENSION_ANGULAR_3P(ByVal file As IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
        ' Every line here comes from a fixed StringTable entry in a fixed order, and nothing is
        ' read from Ent1, so every call writes the same text to the stream.
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString144())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString937())
        file.WriteLine(StringTable.GetString553())
        file.WriteLine(StringTable.GetString697())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString711())
        file.WriteLine(StringTable.GetString722())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString580())
        file.WriteLine(StringTable.GetString846())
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
        file.WriteLine(StringTable.GetString896())
        file.WriteLine(StringTable.GetString119())
        file.WriteLine(StringTable.GetString938())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(StringTable.GetString939())
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(StringTable.GetString940())
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString775())
        file.WriteLine(StringTable.GetString941())
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(StringTable.GetString942())
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())
        ' The marker written here, StringTable.GetString575, appears in the other methods too, and
        ' each follows it with its own distinct string (898, 950, 958, or 661/960 in the ordinate
        ' case).
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString747())
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString750())
        file.WriteLine(StringTable.GetString520())
        file.WriteLine(StringTable.GetString682())
        file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString770())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString771())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString772())
        file.WriteLine(StringTable.GetString247())
        file.WriteLine(StringTable.GetString523())
        file.WriteLine(StringTable.GetString188())
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString185())
        file.WriteLine(StringTable.GetString737())
        file.WriteLine(StringTable.GetString943())
        file.WriteLine(StringTable.GetString738())
        file.WriteLine(StringTable.GetString944())
        file.WriteLine(StringTable.GetString855())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString739())
        file.WriteLine(StringTable.GetString945())
        file.WriteLine(StringTable.GetString740())
        file.WriteLine(StringTable.GetString946())
        file.WriteLine(StringTable.GetString898())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString741())
        file.WriteLine(StringTable.GetString848())
        file.WriteLine(StringTable.GetString742())
        file.WriteLine(StringTable.GetString947())
        file.WriteLine(StringTable.GetString948())
        file.WriteLine(StringTable.GetString226())
        ' The closing pair of GetString681 and GetString226 is the same one the radial and
        ' diametric methods write after their second point block.
        file.WriteLine(StringTable.GetString681())
        file.WriteLine(StringTable.GetString226())
    End Sub
    ''' <summary>
    ''' Writes Angular2Line dimension Line to file
    ''' </summary>
    ''' <param name="file"></param>
    ''' <param name="Ent1"></param>
    Public Sub dxfsaveEntities_DIMENSION_ANGULAR_2LINE(ByVal file As IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
        ' DirectCast throws InvalidCastException unless Ent1 really is a DimentionAngular, so the
        ' caller must send only that type to this method.
        Dim d As ObjLib.DimentionAngular = DirectCast(Ent1, ObjLib.DimentionAngular)

        ' The assignment changes the name on the entity's own style object, so the new name stays
        ' after the save and does not only appear in this output.
        If d.MyDimStyle.name = StringTable.GetString4() Then d.MyDimStyle.name = StringTable.GetString49()

        ' If SkipDocOffset is True, this default-constructed vector is what gets added to every
        ' point below.
        Dim OffsetPS As New ObjLib.Vector

        ' Three property gets are chained by name through CallByName, using names held in
        ' StringTable, and the result is cast to Vector; a missing member fails at run time
        ' instead of at compile time.
        If SkipDocOffset = False Then OffsetPS = DirectCast(CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), ObjLib.Vector)

        ' All five points get the same offset before any projection, so the relative geometry
        ' between them stays the same.
        Dim q As ObjLib.Vector = d.FirstLineStrtPt + OffsetPS
        Dim m As ObjLib.Vector = d.midTextPoint + OffsetPS
        Dim e As ObjLib.Vector = d.SecondLineStrtPt + OffsetPS
        Dim EE As ObjLib.Vector = d.SecondLineEndPt + OffsetPS
        Dim qE As ObjLib.Vector = d.FirstLineEndPt + OffsetPS


        'correct...once. An adjustment for OCS
        If SkipDocOffset = False Then
            ' The projection runs only when the document offset was applied and
            ' CoordinateTransform reports a custom projection; with SkipDocOffset True the points
            ' are written as entity coordinates plus the default vector.
            If CoordinateTransform.IsCustomProjection = True Then
                m = CoordinateTransform.TransformCoordinate(m)
                q = CoordinateTransform.TransformCoordinate(q)
                e = CoordinateTransform.TransformCoordinate(e)
                EE = CoordinateTransform.TransformCoordinate(EE)
                qE = CoordinateTransform.TransformCoordinate(qE)
            End If
        End If

        ' DXF text puts a code line before each value line, so the order of these WriteLine calls
        ' is the file format: adding or dropping a single line shifts every pair after it.
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString896())
        file.WriteLine(StringTable.GetString729())
        ' Double.ToString formats with the current culture, and Replace then swaps every
        ' occurrence of one table string for another in that text before the coordinate is
        ' written.
        file.WriteLine(Replace(q.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(Replace(q.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString775())
        file.WriteLine(Replace(m.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(Replace(m.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())

        ' After the GetString575 marker this method writes GetString898; the other dimension
        ' writers use their own string in this slot.
        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString898())

        file.WriteLine(StringTable.GetString520())
        ' userText goes out exactly as stored; if it is Nothing, StreamWriter.WriteLine writes an
        ' empty line, so the line count stays the same.
        file.WriteLine(d.userText)
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString683())
        file.WriteLine(StringTable.GetString949())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString885())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString523())
        ' Because of the rename at the top of the method, this writes the substituted name, not
        ' the first one, whenever the two matched.
        file.WriteLine(d.MyDimStyle.name) '   dim style

        ' The second block starts with GetString554, like the other methods, followed by a string
        ' that differs per method (186 here, 183 radial, 184 diametric, 187 ordinate).
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString186())
        file.WriteLine(StringTable.GetString737())
        file.WriteLine(Replace(e.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString738())
        file.WriteLine(Replace(e.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString855())
        file.WriteLine(StringTable.GetString226())

        ' Each point block writes X, then Y, then a third code paired with GetString226; Z is
        ' never taken from the vector.
        file.WriteLine(StringTable.GetString739())
        file.WriteLine(Replace(EE.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString740())
        file.WriteLine(Replace(EE.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString898())
        file.WriteLine(StringTable.GetString226())

        ' The first line's end point qE is written here, after both points of the second line.
        file.WriteLine(StringTable.GetString741())
        file.WriteLine(Replace(qE.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString742())
        file.WriteLine(Replace(qE.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString948())
        file.WriteLine(StringTable.GetString226())

        ' The text point m is written a second time under different codes, so the midTextPoint
        ' value appears twice in the record.
        file.WriteLine(StringTable.GetString743())
        file.WriteLine(Replace(m.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString744())
        file.WriteLine(Replace(m.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString745())
        file.WriteLine(StringTable.GetString226())
    End Sub
    ''' <summary>
    ''' Writes radial dimension to file
    ''' </summary>
    ''' <param name="file"></param>
    ''' <param name="Ent1"></param>
    Public Sub dxfsaveEntities_DIMENSION_RADIAL(ByVal file As IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
        ' Throws InvalidCastException unless Ent1 is a DimentionRadius.
        Dim d As ObjLib.DimentionRadius = DirectCast(Ent1, ObjLib.DimentionRadius)

        If d.MyDimStyle.name = StringTable.GetString4() Then d.MyDimStyle.name = StringTable.GetString49()

        Dim OffsetPS As New ObjLib.Vector

        If SkipDocOffset = False Then OffsetPS = DirectCast(CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), ObjLib.Vector)

        ' Both q and m are built from firstreferencepoint, so the two point blocks below always
        ' carry identical coordinates, and writing m before q does not change the output.
        Dim q As ObjLib.Vector = d.firstreferencepoint + OffsetPS
        Dim m As ObjLib.Vector = d.firstreferencepoint + OffsetPS
        Dim e As ObjLib.Vector = d.secondreferencepoint + OffsetPS

        'correct...once. An adjustment for OCS
        If SkipDocOffset = False Then
            If CoordinateTransform.IsCustomProjection = True Then
                q = CoordinateTransform.TransformCoordinate(q)
                m = CoordinateTransform.TransformCoordinate(m)
                e = CoordinateTransform.TransformCoordinate(e)
            End If
        End If

        ' The opening block holds the same leading strings as the two-line angular method, but its
        ' first coordinate slot gets m instead of q.
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString896())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(Replace(m.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(Replace(m.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString775())
        file.WriteLine(Replace(q.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(Replace(q.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString575())
        file.WriteLine(StringTable.GetString950())

        file.WriteLine(StringTable.GetString520())
        file.WriteLine(d.userText)
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString683())
        file.WriteLine(StringTable.GetString951())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString885())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString523())
        file.WriteLine(d.MyDimStyle.name) '   dim style

        file.WriteLine(StringTable.GetString554())
        ' Only secondreferencepoint is written in this block; after its Y value there is no
        ' further point block, only fixed pairs.
        file.WriteLine(StringTable.GetString183())
        file.WriteLine(StringTable.GetString741())
        file.WriteLine(Replace(e.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString742())
        file.WriteLine(Replace(e.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString948())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString681())
        file.WriteLine(StringTable.GetString226())

        ' From here to the end, the pairs match the diametric method line for line, so changing
        ' one copy makes the two outputs differ.
        file.WriteLine(StringTable.GetString643())
        file.WriteLine(StringTable.GetString559())

        file.WriteLine(StringTable.GetString751())
        file.WriteLine(StringTable.GetString952())

        file.WriteLine(StringTable.GetString953())
        file.WriteLine(StringTable.GetString191())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString954())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString520())

        file.WriteLine(StringTable.GetString953())
        file.WriteLine(StringTable.GetString665())

        file.WriteLine(StringTable.GetString643())
        file.WriteLine(StringTable.GetString574())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString955())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString520())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString956())
        file.WriteLine(StringTable.GetString957())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString668())
        file.WriteLine(StringTable.GetString957())
        file.WriteLine(StringTable.GetString226())
End Sub
    ''' <summary>
    ''' Writes diametric dimension to file
    ''' </summary>
    ''' <param name="file"></param>
    ''' <param name="Ent1"></param>
    Public Sub dxfsaveEntities_DIMENSION_DIAMETRIC(ByVal file As IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
        ' The variable name is bracketed because Dim is a reserved word in Visual Basic.
        Dim [dim] As ObjLib.DimentionDiameter = DirectCast(Ent1, ObjLib.DimentionDiameter)

        If [dim].MyDimStyle.name = StringTable.GetString4() Then [dim].MyDimStyle.name = StringTable.GetString49()

        Dim OffsetPS As New ObjLib.Vector

        If SkipDocOffset = False Then OffsetPS = DirectCast(CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), ObjLib.Vector)

        'aligner
        Dim er As ObjLib.Vector = [dim].firstreferencepoint - [dim].secondreferencepoint
        ' distance is the length between the two reference points, so er * distance after normalising
        ' equals the original difference vector.
        Dim distance As Double = er.Lenght
        er = er.norm
        ' q mirrors the second point through the first. For example, first (3,4) and second (0,0)
        ' give length 5, unit (0.6,0.8), and q = (3,4) + (3,4) = (6,8), before the offset.
        Dim q As ObjLib.Vector = [dim].firstreferencepoint + (er * distance) + OffsetPS
        ' m and e get the paper-space offset added here, as q does above.
        Dim m As ObjLib.Vector = [dim].midTextPoint + OffsetPS
        ' Unlike q, e is not derived: it is the second reference point moved only by the document
        ' offset.
        Dim e As ObjLib.Vector = [dim].secondreferencepoint + OffsetPS

        'correct...once. An adjustment for OCS
        If SkipDocOffset = False Then
            ' The projection acts on q, m and e.
            If CoordinateTransform.IsCustomProjection = True Then
                ' q is projected after its reflection has been computed, so the reflection is done
                ' in unprojected coordinates.
                q = CoordinateTransform.TransformCoordinate(q)
                m = CoordinateTransform.TransformCoordinate(m)
                e = CoordinateTransform.TransformCoordinate(e)
            End If
        End If

        ' The reflected point q fills the first coordinate slot, the text point m the second, and
        ' the original second point e goes in the later block.
        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString896())
        file.WriteLine(StringTable.GetString729())
        file.WriteLine(Replace(q.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(Replace(q.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString775())
        file.WriteLine(Replace(m.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(Replace(m.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString575())
        ' GetString958 marks this record as the diametric variant; the radial method writes
        ' GetString950 in this slot.
        file.WriteLine(StringTable.GetString958())

        file.WriteLine(StringTable.GetString520())
        file.WriteLine([dim].userText)
        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString683())
        ' GetString959 in this slot differs per method (949 two-line angular, 951 radial, 961
        ' ordinate); the rest of the header lines are shared.
        file.WriteLine(StringTable.GetString959())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString885())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString523())
        file.WriteLine([dim].MyDimStyle.name) '   dim style

        file.WriteLine(StringTable.GetString554())
        ' GetString184 sets this second block apart from the radial one; the codes and the
        ' GetString948 pairing after it are the same as in that method.
        file.WriteLine(StringTable.GetString184())
        file.WriteLine(StringTable.GetString741())
        file.WriteLine(Replace(e.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString742())
        file.WriteLine(Replace(e.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString948())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString681())
        file.WriteLine(StringTable.GetString226())

        ' This tail matches the radial method's tail exactly, including the repeated GetString644
        ' and GetString520 pairs.
        file.WriteLine(StringTable.GetString643())
        file.WriteLine(StringTable.GetString559())

        file.WriteLine(StringTable.GetString751())
        file.WriteLine(StringTable.GetString952())

        file.WriteLine(StringTable.GetString953())
        file.WriteLine(StringTable.GetString191())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString954())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString520())

        file.WriteLine(StringTable.GetString953())
        file.WriteLine(StringTable.GetString665())

        file.WriteLine(StringTable.GetString643())
        file.WriteLine(StringTable.GetString574())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString955())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString520())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString956())
        file.WriteLine(StringTable.GetString957())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString644())
        file.WriteLine(StringTable.GetString668())
        file.WriteLine(StringTable.GetString957())
        file.WriteLine(StringTable.GetString226())
    End Sub
    ''' <summary>
    ''' Writes ORDINATE dimension to file
    ''' </summary>
    ''' <param name="file"></param>
    ''' <param name="Ent1"></param>
    Public Sub dxfsaveEntities_DIMENSION_ORDINATE(ByVal file As IO.StreamWriter, ByVal Ent1 As ObjLib.Entity)
        ' The ordinate record is built from a Leader, and points must hold at least two entries,
        ' or the indexing below throws.
        Dim d As ObjLib.Leader = DirectCast(Ent1, ObjLib.Leader)

        If d.MyDimStyle.name = StringTable.GetString4() Then d.MyDimStyle.name = StringTable.GetString49()

        Dim OffsetPS As New ObjLib.Vector

        If SkipDocOffset = False Then OffsetPS = DirectCast(CallByName(CallByName(CallByName(ObjLib.DocumentHost.ActiveDoc1, StringTable.GetString45(), CallType.Get), StringTable.GetString166(), CallType.Get), StringTable.GetString47(), CallType.Get), ObjLib.Vector)

        ' q comes from the leader text origin, and m and e come from the first two leader points.
        Dim q As ObjLib.Vector = d.TextObj.Origin + OffsetPS
        Dim m As ObjLib.Vector = d.points(0).Location + OffsetPS
        Dim e As ObjLib.Vector = d.points(1).Location + OffsetPS

        'correct...once. An adjustment for OCS
        If SkipDocOffset = False Then
            ' Only m and e pass through the projection, so q, written in the text slot, keeps its
            ' offset-only coordinates even when a custom projection is active.
            If CoordinateTransform.IsCustomProjection = True Then
                m = CoordinateTransform.TransformCoordinate(m)
                e = CoordinateTransform.TransformCoordinate(e)
            End If
        End If

        file.WriteLine(StringTable.GetString554())
        file.WriteLine(StringTable.GetString896())
        file.WriteLine(StringTable.GetString729())
        ' In this block the coordinate slots get the fixed GetString226 string, not values from
        ' the entity.
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString710())
        file.WriteLine(StringTable.GetString226())
        file.WriteLine(StringTable.GetString732())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString775())
        file.WriteLine(Replace(q.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString713())
        file.WriteLine(Replace(q.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString776())
        file.WriteLine(StringTable.GetString226())

        file.WriteLine(StringTable.GetString575())
        ' The cast to Entity gives access to TypeAlt; a value of exactly 1 picks GetString661, and
        ' any other value, including 0, picks GetString960.
        If DirectCast(d, ObjLib.Entity).TypeAlt = 1 Then
            file.WriteLine(StringTable.GetString661())
        Else
            file.WriteLine(StringTable.GetString960())
        End If

        file.WriteLine(StringTable.GetString673())
        file.WriteLine(StringTable.GetString572())
        file.WriteLine(StringTable.GetString683())
        ' This header runs like the other methods' headers, but it has no userText pair because
        ' the ordinate record writes no user text.
        file.WriteLine(StringTable.GetString961())
        file.WriteLine(StringTable.GetString832())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString885())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString835())
        file.WriteLine(StringTable.GetString20())
        file.WriteLine(StringTable.GetString523())
        ' The style slot gets the fixed GetString188 string, so the name possibly substituted at
        ' the top of this method does not appear in the output.
        file.WriteLine(StringTable.GetString188())

        file.WriteLine(StringTable.GetString554())
        ' The two leader points fill the two slots below, m first and then e, using the same codes
        ' the two-line angular method uses for its second line.
        file.WriteLine(StringTable.GetString187())
        file.WriteLine(StringTable.GetString737())
        file.WriteLine(Replace(m.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString738())
        file.WriteLine(Replace(m.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString855())
        file.WriteLine(StringTable.GetString226())

        ' The method ends after e's third code pair and writes no closing pair like the
        ' GetString681 one in the other methods.
        file.WriteLine(StringTable.GetString739())
        file.WriteLine(Replace(e.X.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString740())
        file.WriteLine(Replace(e.Y.ToString, StringTable.GetString95(), StringTable.GetString94()))
        file.WriteLine(StringTable.GetString898())
        file.WriteLine(StringTable.GetString226())
    End Sub

End Class
End Namespace
