Imports System.Runtime.InteropServices
Imports TalnoDex

''' <summary>Drawing and editing in the view: the document's commands fed with clicked drawing points.</summary>
Public Class EditJoinTests

    ''' <summary>
    ''' Looks only at layer "0". Each entry of CollectionEntities is a GCHandle pointer, which
    ''' FromIntPtr turns back into its Entity, in stored order.
    ''' </summary>
    Private Shared Function Nesneler(ByVal doc As DrawingDocument) As List(Of Entity)
        Return doc.Layers("0").CollectionEntities.Select(Function(h) CType(GCHandle.FromIntPtr(h).Target, Entity)).ToList()
    End Function

    ''' <summary>
    ''' Takes a flat list of x, y pairs and clicks each point in turn, so it needs an even count; an
    ''' odd count reads past the end at i + 1.
    ''' </summary>
    Private Shared Sub Tikla(ByVal doc As DrawingDocument, ByVal ParamArray noktalar() As Double)
        For i = 0 To noktalar.Length - 1 Step 2
            doc.NoktaTiklandi(New Vector(noktalar(i), noktalar(i + 1)))
        Next
    End Sub

    <Fact>
    Public Sub DrawingCommands_PlaceLineCircleAndPolylineFromClickedPoints()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Cizgi)
        Tikla(doc, 0, 0, 10, 5)
        ' The right click at the last point comes before the next command starts.
        doc.NoktaTiklandi(New Vector(10, 5), sag:=True)
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        Tikla(doc, 30, 30, 33, 34)
        doc.KomutBaslat(DrawingDocument.Komut.CokluCizgi)
        Tikla(doc, 0, 50, 20, 60, 40, 50)
        doc.GirisBitir()

        Dim ents = Nesneler(doc)
        ' Exactly three entities, so the right click added nothing of its own.
        Assert.Equal(3, ents.Count)
        Dim ln = ents.OfType(Of Line).Single()
        Assert.Equal(New Vector(0, 0), ln.StartPt)
        Assert.Equal(New Vector(10, 5), ln.EndPt)
        Assert.Same(doc.CurrentLayer, ln._Layer)
        Dim c = ents.OfType(Of Circle).Single()
        Assert.Equal(New Vector(30, 30), c.Center)
        Assert.Equal(5.0, c._radius, 9)
        Dim pl = ents.OfType(Of PolyLineObj).Single()
        Assert.Equal({New Vector(0, 50), New Vector(20, 60), New Vector(40, 50)}, pl.Points.Select(Function(v) v.Location).ToArray())
        Assert.Equal(DrawingDocument.Komut.Yok, doc.AktifKomut)
        anaForm.Dispose()
    End Sub

    <Fact>
    Public Sub Selection_PickThenMoveRotateCopyAndDelete()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Cizgi)
        Tikla(doc, 0, 0, 10, 0)
        ' Cancelling ends the line command, so the next click picks instead of drawing.
        doc.KomutIptal()

        ' The point is 0.5 off the line (0,0)-(10,0) and still picks it.
        Tikla(doc, 5, 0.5)
        Dim ln = Nesneler(doc).OfType(Of Line).Single()
        Assert.True(ln.Selected)
        Assert.Equal(1, doc.SelectedObjects.Count)

        doc.KomutBaslat(DrawingDocument.Komut.Tasi)
        ' Base (0,0) to (3,4) moves by (3,4): (0,0)→(3,4) and (10,0)→(13,4).
        Tikla(doc, 0, 0, 3, 4)
        Assert.Equal(New Vector(3, 4), ln.StartPt)
        Assert.Equal(New Vector(13, 4), ln.EndPt)

        doc.KomutBaslat(DrawingDocument.Komut.Dondur)
        ' Turns about (3,4) toward (3,10), a quarter turn: the end, 10 to the right of the base,
        ' goes to 10 above it, (3,14).
        Tikla(doc, 3, 4, 3, 10)
        Assert.Equal(3.0, ln.EndPt.X, 9)
        Assert.Equal(14.0, ln.EndPt.Y, 9)

        doc.KomutBaslat(DrawingDocument.Komut.Kopyala)
        ' Copies by (20,0), so the copy starts at (3,4)+(20,0) = (23,4).
        Tikla(doc, 0, 0, 20, 0)
        Dim kopya = Nesneler(doc).OfType(Of Line).Single(Function(l) l IsNot ln)
        Assert.Equal(New Vector(23, 4), kopya.StartPt)
        ' After the copy only the copy is selected, and SelectedObjects holds its handle.
        Assert.Equal(kopya.Handle, doc.SelectedObjects.Single())

        ' Deletes just the copy, which is the whole selection.
        doc.DeleteSelected()
        Assert.Equal({ln}, Nesneler(doc).ToArray())
        Assert.Empty(doc.SelectedObjects)
        anaForm.Dispose()
    End Sub

    <Fact>
    Public Sub Undo_TakesBackEachStepAndRedoDoesItAgain()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        Tikla(doc, 0, 0, 2, 0)
        Dim c = Nesneler(doc).OfType(Of Circle).Single()
        doc.SelectedObjects.Add(c)
        ' Moves the circle's centre from (0,0) to (5,5).
        doc.SecimiTasi(New Vector(5, 5))
        doc.DeleteSelected()
        Assert.Empty(Nesneler(doc))

        ' Each undo reverses one step, newest first: the delete, then the move, then the creation.
        doc.Undo()
        Assert.Equal({c}, Nesneler(doc).ToArray())
        doc.Undo()
        Assert.Equal(New Vector(0, 0), c.Center)
        doc.Undo()
        Assert.Empty(Nesneler(doc))

        ' Two redos repeat the creation and then the move.
        doc.Redo()
        doc.Redo()
        Assert.Equal(New Vector(5, 5), Nesneler(doc).OfType(Of Circle).Single().Center)
        anaForm.Dispose()
    End Sub

    ''' <summary>A line's grip drag goes through its MoveGripEnd, which records the end's move in OV itself.</summary>
    <Fact>
    Public Sub Grip_MovesTheLineEndThroughMoveGripEndAndUndoes()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Cizgi)
        Tikla(doc, 0, 0, 10, 0)
        doc.KomutIptal()
        ' With no command active, a click on the line selects it.
        Tikla(doc, 5, 0)
        Dim ln = Nesneler(doc).OfType(Of Line).Single()

        ' A click on the selected line's end (10,0) starts the grip command instead of a new pick.
        Tikla(doc, 10, 0)
        Assert.Equal(DrawingDocument.Komut.Tutamak, doc.AktifKomut)
        ' The next click drags only that end to (10,8); the start stays at (0,0).
        Tikla(doc, 10, 8)
        Assert.Equal(New Vector(10, 8), ln.EndPt)
        Assert.Equal(New Vector(0, 0), ln.StartPt)

        doc.Undo()
        Assert.Equal(New Vector(10, 0), ln.EndPt)
        anaForm.Dispose()
    End Sub

    ''' <summary>A part sets SelectedNewItem and StartupAction (galneza's command buttons): the next clicks place that type.</summary>
    <Fact>
    Public Sub PartCommand_StartupActionTakesTheNextClicks()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        ' Bound late as Object, so SelectedNewItem, StartupAction and CiziliyorModunaGec are
        ' resolved at run time.
        Dim belge As Object = Class1.ActiveDoc1
        belge.SelectedNewItem = EntityType.Line
        belge.StartupAction = True
        ' With StartupAction set, these two clicks draw a line from (1,1) to (4,5).
        Tikla(doc, 1, 1, 4, 5)
        Dim ln = Nesneler(doc).OfType(Of Line).Single()
        Assert.Equal(New Vector(4, 5), ln.EndPt)

        ' The tangent-circle constructions hand each answer back as a centre and radius.
        belge.CiziliyorModunaGec(New Vector(7, 7), 2.5)
        Assert.Equal(2.5, Nesneler(doc).OfType(Of Circle).Single()._radius)
        anaForm.Dispose()
    End Sub

    ''' <summary>Left-to-right windows take what lies inside, right-to-left ones what they touch; SelectionMode filters by type.</summary>
    <Fact>
    Public Sub WindowSelection_InsideOrCrossingAndTypeFilter()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Cizgi)
        Tikla(doc, 0, 0, 10, 0)
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        Tikla(doc, 30, 0, 35, 0)

        ' A left-to-right window from x -1 to 20 holds the whole line (x 0..10) but not the circle
        ' (x 25..35).
        doc.PencereIleSec(New Vector(-1, -2), New Vector(20, 2))
        Assert.IsType(Of Line)(doc.SelectedObjects.Entities.Single())
        doc.ClearSelection()
        ' Right to left, so it crosses: x 5..32 touches the line (5..10) and the circle (25..32).
        doc.PencereIleSec(New Vector(32, 2), New Vector(5, -2))
        Assert.Equal(2, doc.SelectedObjects.Count)
        doc.ClearSelection()

        doc.SelectionMode = EntityType.Circle
        ' This crossing window touches both entities, but the Circle filter keeps only the circle.
        doc.PencereIleSec(New Vector(50, 10), New Vector(-5, -10))
        Assert.IsType(Of Circle)(doc.SelectedObjects.Entities.Single())
        ' With the filter set, picking a point on the line finds nothing.
        Assert.Null(doc.NesneBul(New Vector(5, 0)))
        anaForm.Dispose()
    End Sub

    ''' <summary>A new step after an undo drops the undone steps: Redo then has nothing to do.</summary>
    <Fact>
    Public Sub Undo_NewStepAfterUndoDropsTheUndoneSteps()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        Tikla(doc, 0, 0, 1, 0)
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        Tikla(doc, 10, 0, 11, 0)
        ' Removes the second circle and leaves it ready for redo.
        doc.Undo()
        doc.KomutBaslat(DrawingDocument.Komut.Cizgi)
        ' This new line drops the undone circle from redo, so Yinele has nothing left and two
        ' entities stay: the first circle and the line.
        Tikla(doc, 0, 5, 5, 5)
        Assert.False(doc.OV.Yinele())
        Assert.Equal(2, Nesneler(doc).Count)
        anaForm.Dispose()
    End Sub

    ''' <summary>An arc mirrored about x = 0 turns its angles too: centre (10,0), 0°-90° becomes centre (-10,0), 90°-180°.</summary>
    <Fact>
    Public Sub Mirror_TurnsTheArcsAngles()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Yay)
        ' All three points lie on the circle with centre (10,0) and radius 5, at 0°, 45° and 90°.
        Tikla(doc, 15, 0, 10 + 5 * Math.Sqrt(0.5), 5 * Math.Sqrt(0.5), 10, 5)
        Tikla(doc, 15, 0)
        doc.KomutBaslat(DrawingDocument.Komut.Aynala)
        ' The mirror line is x = 0. Reflection sends 0° to 180° and 90° to 90°, so start and end
        ' swap to keep the arc running 90°→180°.
        Tikla(doc, 0, 0, 0, 10)
        Dim a = Nesneler(doc).OfType(Of Arc).Single()
        Assert.Equal(-10.0, a.Center.X, 6)
        Assert.Equal(Math.PI / 2, a._StartAngle, 6)
        Assert.Equal(Math.PI, a._EndAngle, 6)
        anaForm.Dispose()
    End Sub

    ''' <summary>A copied circle has a colour of its own: recolouring the copy leaves the original as it was.</summary>
    <Fact>
    Public Sub Copy_RecolouringTheCopyKeepsTheOriginalsColour()
        Dim anaForm = Program.Baslat()
        Dim doc = anaForm.Document
        doc.KomutBaslat(DrawingDocument.Komut.Daire)
        Tikla(doc, 0, 0, 2, 0)
        ' (2,0) lies on the circle just drawn.
        Tikla(doc, 2, 0)
        doc.KomutBaslat(DrawingDocument.Komut.Kopyala)
        ' Copies by (10,0), so the list has the original first and the copy second.
        Tikla(doc, 0, 0, 10, 0)
        Dim c = Nesneler(doc).OfType(Of Circle).ToList()
        ' Only the first entry is a concrete value, 1; the other entries are "*VARIES*".
        c(1).SetProperties(New ArrayList From {1, "*VARIES*", "*VARIES*", "*VARIES*", "*VARIES*"})
        ' The original keeps the colour index it was created with.
        Assert.Equal(256S, c(0)._Color.Index)
        Assert.Equal(1S, c(1)._Color.Index)
        anaForm.Dispose()
    End Sub

End Class
