' Serves as the shared hub of a drawing application. Its Shared fields hold the active document,
' main form and viewport, which DegerAta sets together, along with the tool dialogs and tab pages
' the UI reuses and the current drafting defaults such as fillet, chamfer, polygon and image
' settings. Around that state sit allocators for OpenGL display-list and texture names and for
' document-wide unique and group numbers, plain 2D and 3D geometry tests, a 256-entry colour index
' table, and readers that turn embedded line-type and hatch-pattern text into collections. Most
' methods reach the document and main form through late-bound Object fields, so DegerAta must run
' before them, and the GL helpers need a current context. The ribbon helpers form one chain:
' getPanelCollection gathers a tab's panels, panellerResize sizes and places them,
' panelLocationUpdate reorders them by position, and PanellerSave writes their layout to the
' per-user registry area used by SaveSetting.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Math
Imports System.Management
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Tao.OpenGl

''' <summary>
''' Every member except PanelBitmap, PanelGraphic and the empty constructor is Shared, so all
''' callers in the process read and write one copy of this state; an instance adds nothing beyond
''' those two fields.
''' </summary>
Public Class Class1
    Public Shared scaleFactor As Double
    ''' <summary>
    ''' Last display-list name handed out by GetGlID; every call overwrites it, including calls that
    ''' take the fallback path.
    ''' </summary>
    Public Shared LastID As Integer
    Public Shared DefaultPdfSetting As System.Drawing.Printing.PageSettings = Nothing
    Public Shared SurfacesMats As Microsoft.VisualBasic.Collection
    Public Shared SurfacesTextures As Microsoft.VisualBasic.Collection
    Public Shared ColorClass As New ColorClass
    Public Shared DimArrows As New Dictionary(Of String, Block)
    Public Shared Select_Similar_Setting As New Select_Similar_Setting
    Public Shared PurgeForm As New PurgeForm
    Public Shared iletkenrenklendirmeyap As Boolean
    Public Shared iletken_J_renk_goster As Boolean
    Public Shared DefaultGroupNo As Long
    Public Shared eds_renk_enum As eds_renk = eds_renk.EnerjiYolu
    Public Shared ecw_imageBlockSize As Integer = 512
    ''' <summary>
    ''' Created with the type and started by SaveFileStart. A WinForms timer raises Tick on the UI
    ''' thread, so SaveFileAutomaticly runs between user events and not in parallel with them.
    ''' </summary>
    Public Shared TimerSave As New System.Windows.Forms.Timer
    Public Shared EvaluationStructureCollection As New Microsoft.VisualBasic.Collection
    Public Shared globalltscale As Double
    ''' <summary>
    ''' Scratch list of the CustomPanel controls of the tab last passed to getPanelCollection. Both
    ''' panellerResize and panelLocationUpdate read it, so it must describe the tab they are working
    ''' on.
    ''' </summary>
    Public Shared geciciPanelCollection As New System.Collections.ArrayList
    Public Shared FontCollections As New Microsoft.VisualBasic.Collection
    Public Shared thresholdFac As Double
    Public Shared mapcoloralpha As Double
    Public Shared ActiveGlobalSettings As GlobalSettingsStructure
    Public Shared GlobalSettingsCollection As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Pixel factor for line weights in GetLayerLineKalinlik, which divides it by 2.645833333. The
    ''' quotient is 4, so a weight of 0.25 draws 1 pixel wide and a weight of 0.5 draws 2.
    ''' </summary>
    Public Shared EkranKalinlikAyari As Double = 10.583333332
    Public Shared SecilenLayerColor As AciColor
    ''' <summary>
    ''' The three Active fields are typed Object, so every member used on them is resolved at run
    ''' time. DegerAta sets them together, and most methods below assume ActiveDoc1 and
    ''' ActiveMainform1 are already set.
    ''' </summary>
    Public Shared ActiveDoc1 As Object
    Public Shared ActiveMainform1 As Object
    Public Shared ActiveviewPort As Object
    Public Shared ColorDrawing As Boolean
    Public Shared ColorDrawingYapiliyor As Boolean
    Public Shared colordrawingcolor As Vector = New Vector
    Public Shared colorActivedrawingcolor As New AciColor
    Public Shared colorActivedrawingcoloralpha As Double
    Public Shared colorActivedrawingWidth As Double
    Public Shared ColorFillDrawing As New AciColor
    Public Shared PolylineVertexPreview As Boolean = False
    Public Shared ActiveVertex As Integer = 1
    Public Shared PolylineVertexPreviewPoint As Vector = New Vector
    Public Shared SolidPivotVertexPreviewPoint As Vector
    Public Shared SolidPivotVertexPreview As Boolean = False
    Public Shared SolidPivotSelectedObj As Object
    Public Shared PolylinePointsCount As Integer
    Public Shared MyKomutClass As Object = New Object
    ''' <summary>
    ''' Hatch pattern definitions keyed by pattern name. OpenHatchTypes and OpenHatchTypesiso clear
    ''' and refill it, and HatcPreview looks names up here.
    ''' </summary>
    Public Shared HatchPatternsCollection As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Built when the class is first used. ShowLayer replaces it with a fresh form whenever this
    ''' one is not visible.
    ''' </summary>
    Public Shared formag As New LayerForm()
    Public Shared SnapGridSettingForm As SnapGridSetting
    Public Shared BlockDefinitionForm As BlockDefinition
    Public Shared BlockManagerForm As BlocksManager
    Public Shared UnitForm As UnitForm
    Public Shared PolygonForm As PolygonForm
    Public Shared ImageForm As ImageForm
    Public Shared FontEdit1 As New FontEdit
    Public Shared AboutBox1 As AboutBox1
    Public Shared PointStylesForm As PointStylesForm
    Public Shared QuickSearchForm As QuickSearchForm
    Public Shared AttributeForm As AttributeForm
    Public Shared InsertForm As New BlockInsertForm
    Public Shared SembollerForm As Semboller
    Public Shared PropertyForm As PropForm
    Public Shared FormDesignCenter As FormDesignCenter
    Public Shared RegisterForm As New RegisterForm
    Public Shared MTextForm As MTextEdit
    Public Shared BlockCathegories As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Pointer form of a GCHandle to the selected hatch. HatchSecimisle turns it back into the
    ''' object, so it must come from a handle that is still allocated when that method runs.
    ''' </summary>
    Public Shared HatchSecimID As IntPtr = Nothing
    Public Shared hatcform As New HatchTabForm
    Public Shared Arrayform As ArrayTabForm
    Public Shared PolygonSide As Integer = 5
    Public Shared PolygonCenterScreenON As Boolean = True
    Public Shared PolygonCenter As New Vector
    Public Shared PolygonRadiusScreenON As Boolean = True
    Public Shared PolygonRadius As Double = 1.0
    Public Shared PolygonAngleScreenON As Boolean = True
    Public Shared PolygonAngle As Double = 0
    ''' <summary>
    ''' These chamfer and fillet defaults seed the controls each time ChamferTabPageAdd or
    ''' FilletTabPageAdd builds a new tab form. Mode values 0, 1 and 2 select the trim, no-trim and
    ''' polyline options.
    ''' </summary>
    Public Shared ChamferLenght1 As Double = 10.0
    Public Shared ChamferLenght2 As Double = 10.0
    Public Shared ChamferMode As Integer = 0
    Public Shared ChamferMultiple As Boolean = False
    Public Shared FilletRadius As Double = 10.0
    Public Shared FilletMode As Integer = 0
    Public Shared FilletMultiple As Boolean = False
    Public Shared activeImage As String
    Public Shared ImageOrigin As New Vector(0, 0, 0)
    Public Shared ImageOriginFix As Boolean = False
    ''' <summary>
    ''' CDbl converts the text with the current culture; "1" reads as 1.0 under any culture, so the
    ''' field starts at a scale of one.
    ''' </summary>
    Public Shared ImageScale As Double = CDbl("1")
    Public Shared ImageScaleFix As Boolean = False
    Public Shared imageWidt_Height As Double = 1.0
    Public Shared ImageRatio As Boolean = True
    Public Shared displayMilimeter As Boolean = True
    Public Shared TextObj As New TextObj
    Public Shared segmentsayisi As Integer = 32
    Public Shared segmentsayisiPoly As Integer = 8
    Public Shared mTEXTdata()() As Object
    ''' <summary>
    ''' Counters behind GetUniqID and GetGroupID. Each starts at 0. GetUniqID rescans the document
    ''' while its counter is below 2, and GetGroupID rescans only when its counter equals exactly 1.
    ''' </summary>
    Public Shared LastUniqID As Long = 0
    Public Shared LastGroupID As Long = 0
    ''' <summary>
    ''' Last place the attribute form was shown. A value of (0, 0) counts as never set and makes
    ''' ShowAttributeForm centre the form on the primary screen.
    ''' </summary>
    Public Shared lastattributeLocation As Drawing.Point
    ''' <summary>
    ''' The tab control most recently passed to one of the TabPageAdd methods. The TabPageRemove
    ''' methods search this control, not the one they are given.
    ''' </summary>
    Private Shared mainTabControl As Object
    ''' <summary>
    ''' Twenty-seven line-weight labels, indices 0 to 26, refilled by LineWeightListGuncelle on each
    ''' DegerAta call that passes a document.
    ''' </summary>
    Public Shared _lweight(26) As String
    ''' <summary>
    ''' Set by GetLanguageSetting. Until then rm is Nothing, and GetStr returns an empty string
    ''' through its Catch.
    ''' </summary>
    Public Shared rm As System.Resources.ResourceManager
    Public Shared culture As System.Globalization.CultureInfo
    Public Shared ColorDictionaryCustom As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Line types of the active document, set by DegerAta; the .lin readers append to it.
    ''' </summary>
    Public Shared CizgiTipleri() As CizgiTipi = New CizgiTipi() {}
    ' Text constants whose value is not in the repository hold their own name.
    Private Const MainformFontName As String = "MainformFontName"
    Private Const ApplicationName As String = "ApplicationName"
    Private Const MainforminitialName As String = "MainforminitialName"
    Public Const DoubleCadGeneralString As String = "DoubleCadGeneralString"
    Public Const AngleDefaultText As String = "AngleDefaultText"
    Public Const sepToRef As String = "|"
    ''' <summary>
    ''' Font objects for panel text, created once during type initialisation from MainformFontName
    ''' at 8 points. panellerResize builds and disposes its own copy instead.
    ''' </summary>
    Private Shared PanelFontFamily As New FontFamily(MainformFontName)
    Private Shared PanelFont As Object = New Font(PanelFontFamily, 8, FontStyle.Regular)
    Private PanelBitmap As Bitmap = Nothing
    Public PanelGraphic As Graphics = Nothing
    ''' <summary>
    ''' A single bitmap reused by OpenEcwFile. It is reallocated only when the requested size
    ''' changes, so a bitmap returned earlier is overwritten by the next read of the same size.
    ''' </summary>
    Private Shared ImageList1 As Bitmap
    ''' <summary>
    ''' Off-screen GL control built with the class. BlockImageUpdate makes its context current and
    ''' renders block thumbnails into it.
    ''' </summary>
    Private Shared GlControl1 As New OpenTK.GLControl

    ''' <summary>
    ''' ToolStrip renderer that keeps the professional look but draws no border: the overridden
    ''' border hook does nothing and does not call the base method.
    ''' </summary>
    Public Class ToolStripOverride
        Inherits ToolStripProfessionalRenderer
        Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        End Sub
    End Class

    ''' <summary>
    ''' Constructing an instance only sets up PanelBitmap and PanelGraphic, both Nothing; callers
    ''' use the class through its Shared members.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Tick handler for TimerSave: it asks the main form, through a late-bound call, to save the
    ''' active document. Any exception, including one caused by ActiveMainform1 or ActiveDoc1 being
    ''' Nothing, ends in a message box and does not escape from the timer event.
    ''' </summary>
    Public Shared Sub SaveFileAutomaticly()
        Try
            ActiveMainform1.DocumentSaveasygguncelle(ActiveDoc1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Starts the auto-save timer from the profile's interval in minutes: 15 minutes gives 15 * 60
    ''' * 1000 = 900000 ms. Timer.Interval rejects values below 1, so File_Safety_EverMinutes must
    ''' be at least 1. The Tick handler is attached to the shared timer only once.
    ''' </summary>
    Public Shared Sub SaveFileStart(ByVal selectedProfile As GlobalSettingsStructure)
        ' -1 is the True value the profile flags use, so this marks automatic save as on.
        ' GetDefaultProfileData writes on-flags as -1 and off-flags as 0.
        selectedProfile.File_Safety_AutomaticSave = -1
        TimerSave.Enabled = True
        TimerSave.Interval = selectedProfile.File_Safety_EverMinutes * 60 * 1000
        RemoveHandler TimerSave.Tick, AddressOf SaveFileAutomaticly
        AddHandler TimerSave.Tick, AddressOf SaveFileAutomaticly
    End Sub
    ''' <summary>
    ''' Reserves one display-list name from the GL context current on this thread, keeps it in
    ''' LastID and returns it.
    ''' </summary>
    Public Shared Function GetGlID() As Integer
        LastID = Gl.glGenLists(1)
        ' Mesa hands out names above the highest one in use. Once a dimension arrow block is compiled
        ' under its file code (-34009001 ..., a very high name unsigned) that comes out negative, and an
        ' entity with an ID below 1 is not put on its layer; the lowest free positive name is taken then,
        ' and made a list so that it stays taken.
        If LastID < 0 Then
            ' The negative name is given back before the search, so it is not left reserved.
            Gl.glDeleteLists(LastID, 1)
            LastID = altGlID
            ' Linear probe upward from altGlID. For example, with altGlID = 1 and lists 1 and 2
            ' already compiled, LastID ends at 3 and altGlID becomes 4, so the next fallback
            ' starts past it.
            Do While Gl.glIsList(LastID) <> 0
                LastID += 1
            Loop
            Gl.glNewList(LastID, Gl.GL_COMPILE)
            Gl.glEndList()
            altGlID = LastID + 1
        End If
        Return LastID
    End Function
    ''' <summary>
    ''' Start of the fallback search in GetGlID. It begins at 1 because 0 is not a usable list name
    ''' in GL.
    ''' </summary>
    Private Shared altGlID As Integer = 1
    ''' <summary>
    ''' Returns the next document-wide unique number. While LastUniqID is below 2, it first scans
    ''' editable layers (visible, not frozen, not locked) for the largest UNIQUE ID on Bosatt
    ''' polylines and on Sempolbosatt or OSM block inserts, then returns that maximum plus one;
    ''' later calls only increment. With no tagged entities, the first call returns 1 and the second
    ''' rescans and returns 2. With a largest ID of 57, calls return 58, 59 and so on.
    ''' </summary>
    Public Shared Function GetUniqID() As Integer
        If LastUniqID < 2 Then
            ' Layer entries hold IntPtr values made from GCHandles. FromIntPtr below only reads
            ' the target and leaves each handle allocated.
            For Each Layer In ActiveDoc1.Database.Layers.Values
                If Layer.IsVisible And Layer.IsFrozen = False And Layer.IsLocked = False Then
                    For Each item As Object In Layer.entities

                        Dim handle As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(item)
                        Select Case DirectCast(handle.Target, Entity).Type
                            Case ObjectType.pline
                                Dim polyobje As PolyLineObj = handle.Target
                                If polyobje.TypeAlt = ObjectTypeAlt.Bosatt Then
                                    ' Val reads the attribute text with a period as decimal
                                    ' separator and gives 0 for text that does not start with a
                                    ' number, so such values never raise the maximum. A Bosatt
                                    ' polyline must carry the UNIQUE ID attribute, because it is
                                    ' read here without the ContainsKey check that the block
                                    ' branch uses.
                                    Dim tmpUniq As Long = Val(polyobje.Attributes("UNIQUE ID").DefaultValue)
                                    If tmpUniq > LastUniqID Then
                                        LastUniqID = tmpUniq
                                    End If
                                End If
                            Case ObjectType.BLOCK_
                                Dim binsert As BlockInsert = handle.Target

                                If binsert.TypeAlt = ObjectTypeAlt.Sempolbosatt Or binsert.TypeAlt = ObjectTypeAlt.OSM Then
                                    If binsert.Attributes.ContainsKey("UNIQUE ID") Then
                                        Dim tmpUniq As Long = Val(binsert.Attributes("UNIQUE ID").DefaultValue)
                                        If tmpUniq > LastUniqID Then
                                            LastUniqID = tmpUniq
                                        End If
                                    End If
                                End If

                        End Select
                    Next
                End If
            Next

            LastUniqID += 1
            Return LastUniqID
        Else
            LastUniqID += 1
            Return LastUniqID
        End If

    End Function

    ''' <summary>
    ''' Asks GL for one texture name in the current context. TexIDs stays 0 if no name is written,
    ''' and OpenTextures replaces a 0 with a negative number of its own.
    ''' </summary>
    Public Shared Function GetTextureID() As Integer
        Dim TexIDs As Integer
        Gl.glGenTextures(1, TexIDs)
        Return TexIDs
    End Function
    ''' <summary>
    ''' Returns the next group number. It scans editable layers for the highest GroupNo only when
    ''' LastGroupID equals 1. Starting from 0, the first call returns 1 without scanning. The second
    ''' call sees 1, scans, and with a highest existing group of 12 returns 13; after that, calls
    ''' just increment.
    ''' </summary>
    Public Shared Function GetGroupID() As Integer
        If LastGroupID = 1 Then
            For Each Layer In ActiveDoc1.Database.Layers.Values
                If Layer.IsVisible And Layer.IsFrozen = False And Layer.IsLocked = False Then
                    For Each item As Object In Layer.entities

                        ' Unlike GetUniqID, this scan counts every entity type on an editable
                        ' layer.
                        Dim handle As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(item)
                        With DirectCast(handle.Target, Entity)
                            If .GroupNo > LastGroupID Then
                                LastGroupID = .GroupNo
                            End If
                        End With

                    Next
                End If
            Next

            LastGroupID += 1
            Return LastGroupID
        Else
            LastGroupID += 1
            Return LastGroupID
        End If

    End Function
    ''' <summary>
    ''' Angle in degrees from p1 to p2. Acos of the dot product of the normalised vectors gives 0 to
    ''' 180, and a p2 below the X axis is mirrored to 360 minus that. Both sign tests give the same
    ''' result, so only p2.Y &lt; 0 matters, and the full-circle reading holds when p1 points along
    ''' +X: p1 = (1, 0) and p2 = (0, -1) give 90, then 270.
    ''' </summary>
    Public Shared Function GetAngle(ByVal p1 As Vector, ByVal p2 As Vector) As Double

        Dim cangle As Double = Acos(p1.dot_product(p1.norm, p2.norm)) * 180 / PI
        If p2.Y < 0 And p2.X <= 0 Then
            cangle = 360 - cangle
        End If
        If p2.Y < 0 And p2.X > 0 Then
            cangle = 360 - cangle
        End If
        Return cangle
    End Function
    ''' <summary>
    ''' Finds the centre and radius of the circle through three points by intersecting the
    ''' perpendicular bisectors of a-b and b-c. For a = (0,0), b = (2,0), c = (2,2), the bisectors
    ''' are x = 1 and y = 1, so Center = (1,1) and radius = sqrt 2. Collinear points give parallel
    ''' bisectors; the helper then reports no intersection unless two of its endpoints coincide, and
    ''' the method returns False with Center and radius unchanged.
    ''' </summary>
    Public Shared Function FindCircle_3Point(ByVal a As Vector, ByVal b As Vector, ByVal c As Vector, ByRef Center As Vector, ByRef radius As Single) As Boolean
        Dim ma As Double, mb As Double, mc As Double, md As Double, xa As Double, xb As Double, ya As Double, yb As Double
        xa = (b.X + a.X) / 2
        ya = (b.Y + a.Y) / 2
        ma = b.X - a.X
        ' (ma, mb) is the chord direction with its Y negated, so adding (mb, ma) to the midpoint
        ' moves along (-dy, dx), at right angles to a-b. The same holds for (mc, md) on b-c.
        mb = -(b.Y - a.Y)
        xb = (c.X + b.X) / 2
        yb = (c.Y + b.Y) / 2
        mc = c.X - b.X
        md = -(c.Y - b.Y)
        Dim outvec As New Vector
        Dim arePerp As Boolean
        If intersection_line_line_no_bbox(New Vector(xa, ya, 0), New Vector(xa + mb, ya + ma, 0), New Vector(xb, yb, 0), New Vector(xb + md, yb + mc, 0), outvec, arePerp) Then
            Center = outvec
            Dim Width As Double = Center.X - a.X
            Dim Height As Double = Center.Y - a.Y
            ' The radius is measured from a and stored in a Single, so it keeps about seven
            ' significant digits.
            radius = Sqrt(Width * Width + Height * Height)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Intersects the infinite line through p1 and p2 with a circle by solving A t^2 + B t + C = 0
    ''' for points p1 + t (p2 - p1). t is not clamped, so hits beyond either end are returned.
    ''' Circle1 is late-bound and needs Center and radius. Example: p1 = (-2,0), p2 = (2,0), unit
    ''' circle at the origin gives A = 16, B = -16, C = 3, det = 64, t = 0.75 and 0.25, hence x = 1
    ''' and x = -1. Only X and Y of the outputs are written.
    ''' </summary>
    Public Shared Function intersection_line_circle(ByVal p1 As Vector, ByVal p2 As Vector, ByVal Circle1 As Object, ByRef Out1 As Vector, ByRef Out2 As Vector) As Boolean
        Dim dx As Double, dy As Double, A As Double, B As Double, C As Double, det As Double, t As Double
        dx = p2.X - p1.X
        dy = p2.Y - p1.Y
        A = dx * dx + dy * dy
        B = 2 * (dx * (p1.X - Circle1.Center.X) + dy * (p1.Y - Circle1.Center.Y))
        C = (p1.X - Circle1.Center.X) * (p1.X - Circle1.Center.X) + (p1.Y - Circle1.Center.Y) * (p1.Y - Circle1.Center.Y) - Circle1.radius * Circle1.radius

        det = B * B - 4 * A * C
        ' A near zero means p1 and p2 almost coincide and give no direction. A discriminant
        ' slightly below zero, down to -1e-7, is kept and made positive by Abs, so rounding on a
        ' tangent line does not lose the touch point.
        If (A <= 0.0000001) Or (det < -0.0000001) Then
            Return False
        Else
            det = Abs(det)
        End If

        ' Tangent case: both outputs receive the same point. The 0.001 limit is absolute and is
        ' not scaled by the circle size or line length.
        If (det <= 0.001) Then
            ' One solution.
            t = -B / (2 * A)
            Out1.X = p1.X + t * dx
            Out1.Y = p1.Y + t * dy
            Out2.X = p1.X + t * dx
            Out2.Y = p1.Y + t * dy
            Return True

        Else
            ' Two solutions.
            t = (-B + Sqrt(det)) / (2 * A)
            Out1.X = p1.X + t * dx
            Out1.Y = p1.Y + t * dy
            t = (-B - Sqrt(det)) / (2 * A)
            Out2.X = p1.X + t * dx
            Out2.Y = p1.Y + t * dy
            Return True
        End If

    End Function
    ''' <summary>
    ''' Returns the intersection points of two late-bound circles, each with Center and radius. a is
    ''' the distance from the first centre to the common chord along the line of centres, and hd is
    ''' half the chord length. Example: centres (0,0) and (8,0) with radii 5 and 5 give d = 8, a =
    ''' 4, foot point (4,0) and hd = 3, so Out1 = (4,-3) and Out2 = (4,3).
    ''' </summary>
    Public Shared Function intersection_circle_circle(ByVal Circle1 As Object, ByVal Circle2 As Object, ByRef Out1 As Vector, ByRef Out2 As Vector) As Boolean
        Dim P0 As Vector = Circle1.Center
        Dim P1 As Vector = Circle2.Center
        Dim d As Double, a As Double
        d = Sqrt(((P0.x - P1.x) ^ 2) + ((P0.y - P1.y) ^ 2))

        ' Separate circles are rejected. The 1e-6 allowance keeps externally touching circles
        ' whose computed distance comes out a hair too large.
        If (d - 0.000001) > (Circle1.radius + Circle2.radius) Then
            Return False
        End If
        ' A circle strictly inside the other gives no points. Internal tangency, where d equals
        ' the radius difference, passes on.
        If d < Abs(Circle1.radius - Circle2.radius) Then
            Return False
        End If
        ' Concentric circles of equal radius are rejected here. Concentric circles of different
        ' radius were already caught above, so the division by d below never meets d = 0.
        If (d = 0) AndAlso (Circle1.radius = Circle2.radius) Then
            Return False
        End If
        a = (((Circle1.radius * Circle1.radius) - (Circle2.radius * Circle2.radius)) + (d * d)) / (2 * d)
        Dim p2x As Double = P0.x + (a * (P1.x - P0.x)) / d
        Dim p2y As Double = P0.y + (a * (P1.y - P0.y)) / d
        ' When a^2 reaches r1^2 within 1e-7, the circles touch and both outputs get the foot
        ' point.
        If ((Circle1.radius * Circle1.radius) - (a * a)) < 0.0000001 Then
            Out1 = New Vector(p2x, p2y, 0)
            Out2 = New Vector(p2x, p2y, 0)
            Return True
        Else
            Dim hd As Double = Sqrt((Circle1.radius * Circle1.radius) - (a * a))
            Out1 = New Vector(p2x + (hd * (P1.y - P0.y)) / d, p2y - (hd * (P1.x - P0.x)) / d, 0)
            Out2 = New Vector(p2x - (hd * (P1.y - P0.y)) / d, p2y + (hd * (P1.x - P0.x)) / d, 0)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Fills r, g and b (0 to 255) for a colour index from 0 to 255; any other index leaves the
    ''' three values untouched. Indices 1 to 9 are basic colours and two greys. Indices 10 to 249
    ''' come in runs of ten per hue, alternating a full shade and a paler one at brightness steps
    ''' 255, 189, 129, 104 and 79. Indices 250 to 255 form a grey ramp, and 7 and 255 both give
    ''' white.
    ''' </summary>
    Public Shared Sub getColor(ByVal ColorIndex As Integer, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)

        Select Case ColorIndex
            Case 0
                r = 0
                g = 0
                b = 0
            Case 1
                r = 255
                g = 0
                b = 0
            Case 2
                r = 255
                g = 255
                b = 0
            Case 3
                r = 0
                g = 255
                b = 0
            Case 4
                r = 0
                g = 255
                b = 255
            Case 5
                r = 0
                g = 0
                b = 255
            Case 6
                r = 255
                g = 0
                b = 255
            Case 7
                r = 255
                g = 255
                b = 255
            Case 8
                r = 65
                g = 65
                b = 65
            Case 9
                r = 128
                g = 128
                b = 128
            Case 10
                r = 255
                g = 0
                b = 0
            Case 11
                r = 255
                g = 170
                b = 170
            Case 12
                r = 189
                g = 0
                b = 0
            Case 13
                r = 189
                g = 126
                b = 126
            Case 14
                r = 129
                g = 0
                b = 0
            Case 15
                r = 129
                g = 86
                b = 86
            Case 16
                r = 104
                g = 0
                b = 0
            Case 17
                r = 104
                g = 69
                b = 69
            Case 18
                r = 79
                g = 0
                b = 0
            Case 19
                r = 79
                g = 53
                b = 53
            Case 20
                r = 255
                g = 63
                b = 0
            Case 21
                r = 255
                g = 191
                b = 170
            Case 22
                r = 189
                g = 46
                b = 0
            Case 23
                r = 189
                g = 141
                b = 126
            Case 24
                r = 129
                g = 31
                b = 0
            Case 25
                r = 129
                g = 96
                b = 86
            Case 26
                r = 104
                g = 25
                b = 0
            Case 27
                r = 104
                g = 78
                b = 69
            Case 28
                r = 79
                g = 19
                b = 0
            Case 29
                r = 79
                g = 59
                b = 53
            Case 30
                r = 255
                g = 127
                b = 0
            Case 31
                r = 255
                g = 212
                b = 170
            Case 32
                r = 189
                g = 94
                b = 0
            Case 33
                r = 189
                g = 157
                b = 126
            Case 34
                r = 129
                g = 64
                b = 0
            Case 35
                r = 129
                g = 107
                b = 86
            Case 36
                r = 104
                g = 52
                b = 0
            Case 37
                r = 104
                g = 86
                b = 69
            Case 38
                r = 79
                g = 39
                b = 0
            Case 39
                r = 79
                g = 66
                b = 53
            Case 40
                r = 255
                g = 191
                b = 0
            Case 41
                r = 255
                g = 234
                b = 170
            Case 42
                r = 189
                g = 141
                b = 0
            Case 43
                r = 189
                g = 173
                b = 126
            Case 44
                r = 129
                g = 96
                b = 0
            Case 45
                r = 129
                g = 118
                b = 86
            Case 46
                r = 104
                g = 78
                b = 0
            Case 47
                r = 104
                g = 95
                b = 69
            Case 48
                r = 79
                g = 59
                b = 0
            Case 49
                r = 79
                g = 73
                b = 53
            Case 50
                r = 255
                g = 255
                b = 0
            Case 51
                r = 255
                g = 255
                b = 170
            Case 52
                r = 189
                g = 189
                b = 0
            Case 53
                r = 189
                g = 189
                b = 126
            Case 54
                r = 129
                g = 129
                b = 0
            Case 55
                r = 129
                g = 129
                b = 86
            Case 56
                r = 104
                g = 104
                b = 0
            Case 57
                r = 104
                g = 104
                b = 69
            Case 58
                r = 79
                g = 79
                b = 0
            Case 59
                r = 79
                g = 79
                b = 53
            Case 60
                r = 191
                g = 255
                b = 0
            Case 61
                r = 234
                g = 255
                b = 170
            Case 62
                r = 141
                g = 189
                b = 0
            Case 63
                r = 173
                g = 189
                b = 126
            Case 64
                r = 96
                g = 129
                b = 0
            Case 65
                r = 118
                g = 129
                b = 86
            Case 66
                r = 78
                g = 104
                b = 0
            Case 67
                r = 95
                g = 104
                b = 69
            Case 68
                r = 59
                g = 79
                b = 0
            Case 69
                r = 73
                g = 79
                b = 53
            Case 70
                r = 127
                g = 255
                b = 0
            Case 71
                r = 212
                g = 255
                b = 170
            Case 72
                r = 94
                g = 189
                b = 0
            Case 73
                r = 157
                g = 189
                b = 126
            Case 74
                r = 64
                g = 129
                b = 0
            Case 75
                r = 107
                g = 129
                b = 86
            Case 76
                r = 52
                g = 104
                b = 0
            Case 77
                r = 86
                g = 104
                b = 69
            Case 78
                r = 39
                g = 79
                b = 0
            Case 79
                r = 66
                g = 79
                b = 53
            Case 80
                r = 63
                g = 255
                b = 0
            Case 81
                r = 191
                g = 255
                b = 170
            Case 82
                r = 46
                g = 189
                b = 0
            Case 83
                r = 141
                g = 189
                b = 126
            Case 84
                r = 31
                g = 129
                b = 0
            Case 85
                r = 96
                g = 129
                b = 86
            Case 86
                r = 25
                g = 104
                b = 0
            Case 87
                r = 78
                g = 104
                b = 69
            Case 88
                r = 19
                g = 79
                b = 0
            Case 89
                r = 59
                g = 79
                b = 53
            Case 90
                r = 0
                g = 255
                b = 0
            Case 91
                r = 170
                g = 255
                b = 170
            Case 92
                r = 0
                g = 189
                b = 0
            Case 93
                r = 126
                g = 189
                b = 126
            Case 94
                r = 0
                g = 129
                b = 0
            Case 95
                r = 86
                g = 129
                b = 86
            Case 96
                r = 0
                g = 104
                b = 0
            Case 97
                r = 69
                g = 104
                b = 69
            Case 98
                r = 0
                g = 79
                b = 0
            Case 99
                r = 53
                g = 79
                b = 53
            Case 100
                r = 0
                g = 255
                b = 63
            Case 101
                r = 170
                g = 255
                b = 191
            Case 102
                r = 0
                g = 189
                b = 46
            Case 103
                r = 126
                g = 189
                b = 141
            Case 104
                r = 0
                g = 129
                b = 31
            Case 105
                r = 86
                g = 129
                b = 96
            Case 106
                r = 0
                g = 104
                b = 25
            Case 107
                r = 69
                g = 104
                b = 78
            Case 108
                r = 0
                g = 79
                b = 19
            Case 109
                r = 53
                g = 79
                b = 59
            Case 110
                r = 0
                g = 255
                b = 127
            Case 111
                r = 170
                g = 255
                b = 212
            Case 112
                r = 0
                g = 189
                b = 94
            Case 113
                r = 126
                g = 189
                b = 157
            Case 114
                r = 0
                g = 129
                b = 64
            Case 115
                r = 86
                g = 129
                b = 107
            Case 116
                r = 0
                g = 104
                b = 52
            Case 117
                r = 69
                g = 104
                b = 86
            Case 118
                r = 0
                g = 79
                b = 39
            Case 119
                r = 53
                g = 79
                b = 66
            Case 120
                r = 0
                g = 255
                b = 191
            Case 121
                r = 170
                g = 255
                b = 234
            Case 122
                r = 0
                g = 189
                b = 141
            Case 123
                r = 126
                g = 189
                b = 173
            Case 124
                r = 0
                g = 129
                b = 96
            Case 125
                r = 86
                g = 129
                b = 118
            Case 126
                r = 0
                g = 104
                b = 78
            Case 127
                r = 69
                g = 104
                b = 95
            Case 128
                r = 0
                g = 79
                b = 59
            Case 129
                r = 53
                g = 79
                b = 73
            Case 130
                r = 0
                g = 255
                b = 255
            Case 131
                r = 170
                g = 255
                b = 255
            Case 132
                r = 0
                g = 189
                b = 189
            Case 133
                r = 126
                g = 189
                b = 189
            Case 134
                r = 0
                g = 129
                b = 129
            Case 135
                r = 86
                g = 129
                b = 129
            Case 136
                r = 0
                g = 104
                b = 104
            Case 137
                r = 69
                g = 104
                b = 104
            Case 138
                r = 0
                g = 79
                b = 79
            Case 139
                r = 53
                g = 79
                b = 79
            Case 140
                r = 0
                g = 191
                b = 255
            Case 141
                r = 170
                g = 234
                b = 255
            Case 142
                r = 0
                g = 141
                b = 189
            Case 143
                r = 126
                g = 173
                b = 189
            Case 144
                r = 0
                g = 96
                b = 129
            Case 145
                r = 86
                g = 118
                b = 129
            Case 146
                r = 0
                g = 78
                b = 104
            Case 147
                r = 69
                g = 95
                b = 104
            Case 148
                r = 0
                g = 59
                b = 79
            Case 149
                r = 53
                g = 73
                b = 79
            Case 150
                r = 0
                g = 127
                b = 255
            Case 151
                r = 170
                g = 212
                b = 255
            Case 152
                r = 0
                g = 94
                b = 189
            Case 153
                r = 126
                g = 157
                b = 189
            Case 154
                r = 0
                g = 64
                b = 129
            Case 155
                r = 86
                g = 107
                b = 129
            Case 156
                r = 0
                g = 52
                b = 104
            Case 157
                r = 69
                g = 86
                b = 104
            Case 158
                r = 0
                g = 39
                b = 79
            Case 159
                r = 53
                g = 66
                b = 79
            Case 160
                r = 0
                g = 63
                b = 255
            Case 161
                r = 170
                g = 191
                b = 255
            Case 162
                r = 0
                g = 46
                b = 189
            Case 163
                r = 126
                g = 141
                b = 189
            Case 164
                r = 0
                g = 31
                b = 129
            Case 165
                r = 86
                g = 96
                b = 129
            Case 166
                r = 0
                g = 25
                b = 104
            Case 167
                r = 69
                g = 78
                b = 104
            Case 168
                r = 0
                g = 19
                b = 79
            Case 169
                r = 53
                g = 59
                b = 79
            Case 170
                r = 0
                g = 0
                b = 255
            Case 171
                r = 170
                g = 170
                b = 255
            Case 172
                r = 0
                g = 0
                b = 189
            Case 173
                r = 126
                g = 126
                b = 189
            Case 174
                r = 0
                g = 0
                b = 129
            Case 175
                r = 86
                g = 86
                b = 129
            Case 176
                r = 0
                g = 0
                b = 104
            Case 177
                r = 69
                g = 69
                b = 104
            Case 178
                r = 0
                g = 0
                b = 79
            Case 179
                r = 53
                g = 53
                b = 79
            Case 180
                r = 63
                g = 0
                b = 255
            Case 181
                r = 191
                g = 170
                b = 255
            Case 182
                r = 46
                g = 0
                b = 189
            Case 183
                r = 141
                g = 126
                b = 189
            Case 184
                r = 31
                g = 0
                b = 129
            Case 185
                r = 96
                g = 86
                b = 129
            Case 186
                r = 25
                g = 0
                b = 104
            Case 187
                r = 78
                g = 69
                b = 104
            Case 188
                r = 19
                g = 0
                b = 79
            Case 189
                r = 59
                g = 53
                b = 79
            Case 190
                r = 127
                g = 0
                b = 255
            Case 191
                r = 212
                g = 170
                b = 255
            Case 192
                r = 94
                g = 0
                b = 189
            Case 193
                r = 157
                g = 126
                b = 189
            Case 194
                r = 64
                g = 0
                b = 129
            Case 195
                r = 107
                g = 86
                b = 129
            Case 196
                r = 52
                g = 0
                b = 104
            Case 197
                r = 86
                g = 69
                b = 104
            Case 198
                r = 39
                g = 0
                b = 79
            Case 199
                r = 66
                g = 53
                b = 79
            Case 200
                r = 191
                g = 0
                b = 255
            Case 201
                r = 234
                g = 170
                b = 255
            Case 202
                r = 141
                g = 0
                b = 189
            Case 203
                r = 173
                g = 126
                b = 189
            Case 204
                r = 96
                g = 0
                b = 129
            Case 205
                r = 118
                g = 86
                b = 129
            Case 206
                r = 78
                g = 0
                b = 104
            Case 207
                r = 95
                g = 69
                b = 104
            Case 208
                r = 59
                g = 0
                b = 79
            Case 209
                r = 73
                g = 53
                b = 79
            Case 210
                r = 255
                g = 0
                b = 255
            Case 211
                r = 255
                g = 170
                b = 255
            Case 212
                r = 189
                g = 0
                b = 189
            Case 213
                r = 189
                g = 126
                b = 189
            Case 214
                r = 129
                g = 0
                b = 129
            Case 215
                r = 129
                g = 86
                b = 129
            Case 216
                r = 104
                g = 0
                b = 104
            Case 217
                r = 104
                g = 69
                b = 104
            Case 218
                r = 79
                g = 0
                b = 79
            Case 219
                r = 79
                g = 53
                b = 79
            Case 220
                r = 255
                g = 0
                b = 191
            Case 221
                r = 255
                g = 170
                b = 234
            Case 222
                r = 189
                g = 0
                b = 141
            Case 223
                r = 189
                g = 126
                b = 173
            Case 224
                r = 129
                g = 0
                b = 96
            Case 225
                r = 129
                g = 86
                b = 118
            Case 226
                r = 104
                g = 0
                b = 78
            Case 227
                r = 104
                g = 69
                b = 95
            Case 228
                r = 79
                g = 0
                b = 59
            Case 229
                r = 79
                g = 53
                b = 73
            Case 230
                r = 255
                g = 0
                b = 127
            Case 231
                r = 255
                g = 170
                b = 212
            Case 232
                r = 189
                g = 0
                b = 94
            Case 233
                r = 189
                g = 126
                b = 157
            Case 234
                r = 129
                g = 0
                b = 64
            Case 235
                r = 129
                g = 86
                b = 107
            Case 236
                r = 104
                g = 0
                b = 52
            Case 237
                r = 104
                g = 69
                b = 86
            Case 238
                r = 79
                g = 0
                b = 39
            Case 239
                r = 79
                g = 53
                b = 66
            Case 240
                r = 255
                g = 0
                b = 63
            Case 241
                r = 255
                g = 170
                b = 191
            Case 242
                r = 189
                g = 0
                b = 46
            Case 243
                r = 189
                g = 126
                b = 141
            Case 244
                r = 129
                g = 0
                b = 31
            Case 245
                r = 129
                g = 86
                b = 96
            Case 246
                r = 104
                g = 0
                b = 25
            Case 247
                r = 104
                g = 69
                b = 78
            Case 248
                r = 79
                g = 0
                b = 19
            Case 249
                r = 79
                g = 53
                b = 59
            Case 250
                r = 51
                g = 51
                b = 51
            Case 251
                r = 80
                g = 80
                b = 80
            Case 252
                r = 105
                g = 105
                b = 105
            Case 253
                r = 130
                g = 130
                b = 130
            Case 254
                r = 190
                g = 190
                b = 190
            Case 255
                r = 255
                g = 255
                b = 255

        End Select

    End Sub
    ''' <summary>
    ''' Splits a colour packed as R + 256*G + 65536*B, with red in the low byte. Example: 16744512
    ''' gives b = 255, g = 128 and R = 64. Values outside 0 to 16777215 do not give channels in 0 to
    ''' 255.
    ''' </summary>
    Public Shared Sub ConvertLongToRGB(ByVal Color As Long, ByRef R As Integer, ByRef g As Integer, ByRef b As Integer)

        b = Color \ 65536
        g = (Color - b * 65536) \ 256
        R = Color - b * 65536 - g * 256
    End Sub
    ''' <summary>
    ''' Builds the built-in default profile. Colours are written as 0-to-255 triples divided by 255,
    ''' so each channel ends between 0 and 1; for example, (33, 40, 49) becomes about (0.129, 0.157,
    ''' 0.192). On/off options use -1 for on and 0 for off, the same values SaveFileStart writes.
    ''' </summary>
    Public Shared Function GetDefaultProfileData() As GlobalSettingsStructure
        Dim obj As New GlobalSettingsStructure
        obj.Name = "Default Profile"
        obj.Window_ColorScheme = 0

        'Window-2D Model Space
        obj.Window_2D_Model_Space = New GlobalSettingColors
        With obj.Window_2D_Model_Space
            .background = New Vector(33, 40, 49) / 255
            .crosshair = New Vector(255, 255, 255) / 255
            .GridMajorLine = New Vector(72, 78, 104) / 255
            .GridMinorLine = New Vector(50, 54, 71) / 255
            .GridAxisLine = New Vector(70, 76, 93) / 255
            .AutoTrackVector = New Vector(0, 152, 0) / 255
            .SnapMarker = New Vector(0, 152, 0) / 255
            .DynamicDimLines = New Vector(149, 155, 154) / 255
            .DraftingTooltip = New Vector(0, 0, 0) / 255
            .DraftingTooltipBackground = New Vector(152, 152, 152) / 255
        End With
        'Window-2D Model Space

        'Window-Paper Space
        obj.Window_Layout = New GlobalSettingColors
        With obj.Window_Layout
            .background = New Vector(255, 255, 255) / 255
            .Paperbackground = New Vector(137, 137, 137) / 255
            .crosshair = New Vector(0, 0, 0) / 255
            .GridMajorLine = New Vector(156, 174, 233) / 255
            .GridMinorLine = New Vector(156, 174, 233) / 255
            .GridAxisLine = New Vector(156, 174, 233) / 255
            .AutoTrackVector = New Vector(0, 203, 0) / 255
            .SnapMarker = New Vector(0, 203, 0) / 255
            .DynamicDimLines = New Vector(203, 203, 203) / 255
            .DraftingTooltip = New Vector(126, 126, 126) / 255
            .DraftingTooltipBackground = New Vector(188, 93, 0) / 255
        End With
        'Window-Paper Space

        'Window-Block Editor
        obj.Window_BlockEditor = New GlobalSettingColors
        With obj.Window_BlockEditor
            .background = New Vector(157, 157, 157) / 255
            .crosshair = New Vector(0, 0, 0) / 255
            .GridMajorLine = New Vector(126, 143, 199) / 255
            .GridMinorLine = New Vector(126, 143, 199) / 255
            .GridAxisLine = New Vector(139, 140, 139) / 255
            .AutoTrackVector = New Vector(0, 203, 0) / 255
            .SnapMarker = New Vector(0, 203, 0) / 255
            .DynamicDimLines = New Vector(183, 183, 183) / 255
            .DraftingTooltip = New Vector(126, 126, 126) / 255
            .DraftingTooltipBackground = New Vector(255, 255, 255) / 255
        End With
        'Window-Block Editor

        'Window-Command Line
        obj.Window_CommandLine = New GlobalSettingColorsCommand
        With obj.Window_CommandLine
            .Historybackground = New Vector(199, 198, 199) / 255
            .HistoryText = New Vector(0, 0, 0) / 255
            .ActiveTextBackground = New Vector(255, 255, 255) / 255
            .ActiveText = New Vector(0, 0, 0) / 255
            .TemporaryInfoBackground = New Vector(100, 100, 100) / 255
            .TemporaryInfoText = New Vector(255, 255, 255) / 255
            .CommandOptionKeyword = New Vector(0, 0, 255) / 255
            .CommandOptionBackground = New Vector(209, 209, 208) / 255
            .CommandOptionHighlight = New Vector(178, 178, 179) / 255
        End With
        'Window-Command Line

        obj.Window_PrinterPreview = New Vector(255, 255, 255) / 255
        obj.Window_LayoutDisplayPageTab = -1
        obj.Window_LayoutDisplayPrintableArea = -1
        obj.Window_LayoutDisplayPaperBackground = -1
        obj.Window_Cursor_CrosshairSize = 5
        obj.Window_DisplayResArcSegment = 32
        obj.Window_DisplayResPolyCurveSegment = 32
        obj.Window_DisplayResAppearanceThreshold = 0
        obj.Window_DisplayPerformPanZoomRaster = 0
        obj.Window_DisplayPerformHighlightRasterFrame = -1
        obj.Window_DisplayPerformApplySolidFill = -1
        obj.Window_DisplayShowTextBoundary = 0
        obj.Selection_PickboxSize = 8
        obj.Selection_Modes_SelectAfterCommand = -1
        obj.Selection_Modes_UseShiftToAdd = 0
        obj.Selection_Modes_ObjectGroup = -1
        obj.Selection_Modes_SelectOnlyCurrentLayer = 0
        obj.Selection_Modes_UnselectEntityAfterEdit = -1
        obj.Selection_Modes_ObjectLimitPropPalette = 20000
        obj.Selection_Modes_SelectionColor = New Vector(0, 126, 255) / 255
        obj.Selection_GripSize = 10
        obj.Selection_Grips_showGrip = -1
        obj.Selection_Grips_showTips = -1
        obj.Selection_Grips_showSingleGripOnGroup = -1
        obj.Selection_Grips_showBoundaryboxOnGroup = -1
        obj.Selection_Grips_ObjectSelectionLimitofGrip = 100
        obj.Selection_GripUnselectedColor = New Vector(0, 126, 255) / 255
        obj.Selection_GripSelectedColor = New Vector(188, 0, 0) / 255
        obj.Selection_GripHoverColor = New Vector(255, 169, 169) / 255
        obj.Selection_GripBorderColor = New Vector(81, 81, 81) / 255
        obj.Selection_Window_SelectionColor = New Vector(0, 126, 255) / 255
        obj.Selection_Window_CrossingSelectionColor = New Vector(0, 255, 61) / 255
        obj.Selection_Window_SelectionAreaOpacity = 75
        obj.File_SetcadSaveAs = 0
        obj.File_ExportSaveAs = 4
        obj.File_ExportExplodeBlock = 0
        obj.File_ExplodeDimention = 0
        obj.File_NumberOfRecentlyOpenFile = 5
        obj.File_Safety_AutomaticSave = 0
        obj.File_Safety_EverMinutes = 15
        obj.File_Safety_CreateBackupEverySave = -1
        obj.File_Safety_BackupExtention = "bak"
        obj.File_Safety_BackupPath = ""
        obj.File_ConverterPath = ""
        obj.Drafting_SnapBoxSize = 16
        obj.Drafting_SnapSetting_Marker = -1
        obj.Drafting_SnapSetting_Magnet = -1
        obj.Drafting_SnapSetting_DisplaySnapAperture = 0
        obj.Drafting_SnapApertureSize = 8
        obj.Drafting_Autotrack_DispPolarTracVec = -1
        obj.Drafting_Autotrack_DispFullScreenVec = -1
        obj.Drafting_Autotrack_DispAutoTrackInfo = -1

        Return obj
    End Function
    ''' <summary>
    ''' Print width for a line weight: each Wnn member returns nn / 100, so W35 gives 0.35. Default1
    ''' gives 0.25, and W0 gives 0.01 rather than 0, so even the thinnest weight has a positive
    ''' width. ByLayer, ByBlock and any unlisted value fall back to the width of PenLayer.
    ''' </summary>
    Public Shared Function GetPenWidthPrint(ByVal lw1 As LineWeight, ByVal PenLayer As Pen) As Double
        If lw1 = LineWeight.ByLayer Or lw1 = LineWeight.ByBlock Then
            Return PenLayer.Width
        Else
            Select Case lw1
                Case LineWeight.Default1
                    Return 0.25
                Case LineWeight.W0
                    Return 0.01
                Case LineWeight.W5
                    Return 0.05
                Case LineWeight.W9
                    Return 0.09
                Case LineWeight.W13
                    Return 0.13
                Case LineWeight.W15
                    Return 0.15
                Case LineWeight.W18
                    Return 0.18
                Case LineWeight.W20
                    Return 0.2
                Case LineWeight.W25
                    Return 0.25
                Case LineWeight.W30
                    Return 0.3
                Case LineWeight.W35
                    Return 0.35
                Case LineWeight.W40
                    Return 0.4
                Case LineWeight.W50
                    Return 0.5
                Case LineWeight.W53
                    Return 0.53
                Case LineWeight.W60
                    Return 0.6
                Case LineWeight.W70
                    Return 0.7
                Case LineWeight.W80
                    Return 0.8
                Case LineWeight.W90
                    Return 0.9
                Case LineWeight.W100
                    Return 1.0
                Case LineWeight.W106
                    Return 1.06
                Case LineWeight.W120
                    Return 1.2
                Case LineWeight.W140
                    Return 1.4
                Case LineWeight.W158
                    Return 1.58
                Case LineWeight.W200
                    Return 2.0
                Case LineWeight.W211
                    Return 2.11
                Case Else
                    Return PenLayer.Width
            End Select
        End If
    End Function
    ''' <summary>
    ''' Builds a public type at run time with 100 String properties, ImageListIDLeft1 to
    ''' ImageListIDLeft100, each backed by a private field, and returns a new instance of it.
    ''' Because the type has no compile-time name, callers reach the properties by late binding or
    ''' reflection. Each call defines a new run-only dynamic assembly in the current domain, and
    ''' such assemblies stay loaded until the domain ends.
    ''' </summary>
    Public Shared Function CreateOurNewObject() As Object
        Dim MyAsmName As New AssemblyName()
        MyAsmName.Name = "MyDynamicAsm"
        Dim myAsm As AssemblyBuilder = Thread.GetDomain().DefineDynamicAssembly(MyAsmName, AssemblyBuilderAccess.Run)
        Dim myModule As ModuleBuilder = myAsm.DefineDynamicModule("MyDynamicModule")
        Dim myType As TypeBuilder = myModule.DefineType("MyDynamicType", TypeAttributes.Public)

        For x = 1 To 100
            Dim PropertyName As String = "ImageListIDLeft" & x

            ' Each field name is the property name with a leading underscore, for example
            ' _ImageListIDLeft7.
            Dim myField As FieldBuilder = myType.DefineField("_" & PropertyName, GetType(String), FieldAttributes.Private)
            Dim myProp As PropertyBuilder = myType.DefineProperty(PropertyName, PropertyAttributes.None, GetType(String), Type.EmptyTypes)
            Dim getSetAttr As MethodAttributes = MethodAttributes.Public Or MethodAttributes.HideBySig

            ' Define the "get" accessor method.
            Dim myMthdGet As MethodBuilder = myType.DefineMethod("get_" & PropertyName, getSetAttr, GetType(String), Type.EmptyTypes)
            Dim myGetIL As ILGenerator = myMthdGet.GetILGenerator()

            ' Getter body: load this, read the backing field, return it.
            myGetIL.Emit(OpCodes.Ldarg_0)
            myGetIL.Emit(OpCodes.Ldfld, myField)
            myGetIL.Emit(OpCodes.Ret)

            ' Define the "set" accessor method.
            Dim mySetBdr As MethodBuilder = myType.DefineMethod("set_" & PropertyName, getSetAttr, Nothing, New Type() {GetType(String)})
            Dim mySetIL As ILGenerator = mySetBdr.GetILGenerator()

            ' Setter body: load this, load the incoming value, store it into the backing field.
            mySetIL.Emit(OpCodes.Ldarg_0)
            mySetIL.Emit(OpCodes.Ldarg_1)
            mySetIL.Emit(OpCodes.Stfld, myField)
            mySetIL.Emit(OpCodes.Ret)

            ' Binding the accessors to the property makes reflection and late binding see them as
            ' the property's get and set.
            myProp.SetGetMethod(myMthdGet)
            myProp.SetSetMethod(mySetBdr)
        Next

        ' CreateType finalises the type; no members can be added to it after this point.
        Dim MyObjType As Type = myType.CreateType
        Dim EmptyObj = Activator.CreateInstance(MyObjType)
        MyObjType.GetProperties()

        Return EmptyObj
    End Function
    ''' <summary>
    ''' Sets the active document context. With a document, it also stores the main form, viewport
    ''' and line-type array and rebuilds the line-weight labels. With Nothing, it clears only
    ''' ActiveDoc1, so the main form, viewport and CizgiTipleri keep their previous values.
    ''' </summary>
    Public Shared Sub DegerAta(ByVal doc1 As Object, ByVal Anamainform As Object, ByVal ViewPortAct As Object, ByVal CizgiTips() As CizgiTipi)
        If doc1 Is Nothing Then
            ActiveDoc1 = Nothing
        Else
            ActiveDoc1 = doc1
            ActiveMainform1 = Anamainform
            ActiveviewPort = ViewPortAct
            ' The caller's array itself is stored, not a copy. A ReDim Preserve in
            ' OpenLineTypesFromResource later replaces CizgiTipleri with a new array, and from
            ' then on the caller no longer sees the changes.
            CizgiTipleri = CizgiTips
            LineWeightListGuncelle()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the 27 labels of _lweight by asking LineWeightForm.CizgiKalinlikCiz for the text of
    ''' each index from 0 to 26. LWeightStr is shared across iterations, so each entry holds
    ''' whatever that call left in it.
    ''' </summary>
    Public Shared Sub LineWeightListGuncelle()
        Dim LWeightStr As String = ""
        Dim LWeight1 As Single = 1

        For x = 0 To 26
            Call LineWeightForm.CizgiKalinlikCiz(x, LWeightStr, LWeight1)
            _lweight(x) = LWeightStr
        Next
    End Sub
    ''' <summary>
    ''' Shows the block definition dialog modally for a new block, with the name box enabled.
    ''' </summary>
    Public Shared Sub ShowBlockForm()
        If BlockDefinitionForm Is Nothing Then
            BlockDefinitionForm = New BlockDefinition()

        End If
        ' ShowDialog below blocks until the dialog closes, so the form is never visible when this
        ' method is entered again and a fresh form is built on each call. On the first call, this
        ' line builds one more after the form created just above.
        If Not BlockDefinitionForm.Visible Then
            BlockDefinitionForm = New BlockDefinition()
        End If
        BlockDefinitionForm.ComboBlockName.Enabled = True
        BlockDefinitionForm.Text = "Blockdefinition"

        BlockDefinitionForm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Opens the same dialog modally in edit mode. The name box is filled with BlkName and
    ''' disabled, so the edit stays on that block.
    ''' </summary>
    Public Shared Sub ShowBlockFormEdit(ByVal BlkName As String)
        If BlockDefinitionForm Is Nothing Then
            BlockDefinitionForm = New BlockDefinition()

        End If
        If Not BlockDefinitionForm.Visible Then
            BlockDefinitionForm = New BlockDefinition()
        End If
        BlockDefinitionForm.Text = "Blockedit"
        BlockDefinitionForm.ComboBlockName.Text = BlkName
        BlockDefinitionForm.ComboBlockName.Enabled = False

        BlockDefinitionForm.ShowDialog()

    End Sub
    ''' <summary>
    ''' Opens the block manager modally, on a fresh form whenever the previous one is not visible.
    ''' </summary>
    Public Shared Sub ShowBlockManagerForm()
        If BlockManagerForm Is Nothing Then
            BlockManagerForm = New BlocksManager()

        End If
        If Not BlockManagerForm.Visible Then
            BlockManagerForm = New BlocksManager()
        End If

        ' The block list gets focus only after the modal dialog has closed.
        BlockManagerForm.ShowDialog()
        BlockManagerForm.ListView1.Focus()

    End Sub
    ''' <summary>
    ''' Shows the block insert form modeless, owned by the main form. When the current form is
    ''' hidden or closed, it is replaced by a new one that carries over the screen-pick flags for
    ''' scale and rotation, the X, Y and Z scale and the angle, so the next insert starts from the
    ''' last values.
    ''' </summary>
    Public Shared Sub ShowInsertForm()
        If InsertForm Is Nothing Then
            Dim ScaleScr As Boolean = InsertForm.ScaleScreen
            Dim RotationScr As Boolean = InsertForm.RotationScreen
            Dim lastscale As Vector = New Vector(InsertForm.BlkScaleX, InsertForm.BlkScaleY, InsertForm.BlkScaleZ)
            Dim lastangle As Double = InsertForm.BlkAngle
            InsertForm = New BlockInsertForm()
            InsertForm.ScaleScreen = ScaleScr
            InsertForm.RotationScreen = RotationScr
            InsertForm.BlkScaleX = lastscale.X
            InsertForm.BlkScaleY = lastscale.Y
            InsertForm.BlkScaleZ = lastscale.Z
            InsertForm.BlkAngle = lastangle

        Else
            If Not InsertForm.Visible Then
                Dim ScaleScr As Boolean = InsertForm.ScaleScreen
                Dim RotationScr As Boolean = InsertForm.RotationScreen
                Dim lastscale As Vector = New Vector(InsertForm.BlkScaleX, InsertForm.BlkScaleY, InsertForm.BlkScaleZ)
                Dim lastangle As Double = InsertForm.BlkAngle
                InsertForm = New BlockInsertForm()
                InsertForm.ScaleScreen = ScaleScr
                InsertForm.RotationScreen = RotationScr
                InsertForm.BlkScaleX = lastscale.X
                InsertForm.BlkScaleY = lastscale.Y
                InsertForm.BlkScaleZ = lastscale.Z
                InsertForm.BlkAngle = lastangle
            End If
        End If
        InsertForm.LanguageSettings()
        InsertForm.Show(ActiveMainform1)

    End Sub
    ''' <summary>
    ''' Shows the point style form modeless at screen position Pos. A form that is not visible is
    ''' replaced; a visible one is only moved.
    ''' </summary>
    Public Shared Sub ShowPointStylesForm(ByVal Pos As Drawing.Point)
        If PointStylesForm Is Nothing Then
            PointStylesForm = New PointStylesForm()

        End If
        If Not PointStylesForm.Visible Then
            PointStylesForm = New PointStylesForm()
        End If
        PointStylesForm.Location = Pos
        PointStylesForm.Show(ActiveMainform1)

    End Sub
    ''' <summary>
    ''' Same pattern as ShowPointStylesForm, for the quick search form.
    ''' </summary>
    Public Shared Sub ShowQuickSearchForm(ByVal Pos As Drawing.Point)
        If QuickSearchForm Is Nothing Then
            QuickSearchForm = New QuickSearchForm()

        End If
        If Not QuickSearchForm.Visible Then
            QuickSearchForm = New QuickSearchForm()
        End If
        QuickSearchForm.Location = Pos
        QuickSearchForm.Show(ActiveMainform1)

    End Sub
    ''' <summary>
    ''' Options dialog: a new instance each time, centred on the screen and shown modally.
    ''' </summary>
    Public Shared Sub ShowGeneralSettingForm()
        Dim formgeneralopt As New FormOptions
        formgeneralopt.StartPosition = FormStartPosition.CenterScreen
        formgeneralopt.ShowDialog()
    End Sub
    ''' <summary>
    ''' Shows the attribute form modeless, reusing it while it is visible and building a new one
    ''' otherwise.
    ''' </summary>
    Public Shared Sub ShowAttributeForm()

        If AttributeForm Is Nothing Then
            AttributeForm = New AttributeForm()

        End If
        If Not AttributeForm.Visible Then
            AttributeForm = New AttributeForm()
        End If
        ' An unset position centres the form on the primary screen: a 400 by 300 form on a 1920 by
        ' 1080 screen lands at (760, 390).
        If lastattributeLocation.X = 0 And lastattributeLocation.Y = 0 Then
            AttributeForm.Location = New Drawing.Point(Screen.PrimaryScreen.Bounds.Width / 2 - AttributeForm.Width / 2, Screen.PrimaryScreen.Bounds.Height / 2 - AttributeForm.Height / 2)
        Else
            AttributeForm.Location = lastattributeLocation
        End If
        AttributeForm.LanguageSettings()
        AttributeForm.Show(ActiveMainform1)

    End Sub
    ''' <summary>
    ''' Shows the polygon form modeless, owned by the main form, replacing it when it is not
    ''' visible.
    ''' </summary>
    Public Shared Sub showPolygonForm()
        If PolygonForm Is Nothing Then
            PolygonForm = New PolygonForm()

        End If
        If Not PolygonForm.Visible Then
            PolygonForm = New PolygonForm()
        End If
        PolygonForm.Visible = False
        PolygonForm.Show(ActiveMainform1)

    End Sub
    ''' <summary>
    ''' Shows the image form modeless, owned by the main form, replacing it when it is not visible.
    ''' </summary>
    Public Shared Sub showImageForm()
        If ImageForm Is Nothing Then
            ImageForm = New ImageForm()

        End If
        If Not ImageForm.Visible Then
            ImageForm = New ImageForm()
        End If

        ImageForm.Show(ActiveMainform1)

    End Sub
    ''' <summary>
    ''' Opens the layer form. When it is already visible, it only refreshes its content through
    ''' layerupdate and leaves it where it is. A new form is built and shown whenever the current
    ''' one is hidden or closed.
    ''' </summary>
    Public Shared Sub ShowLayer()
        If formag Is Nothing Then
            formag = New LayerForm()

        End If
        If Not formag.Visible Then
            formag = New LayerForm()
        Else
            formag.layerupdate()
            Exit Sub
        End If
        formag.Show(ActiveMainform1)
    End Sub
    ''' <summary>
    ''' Shows the registration form only when a new instance had to be built. A form that is already
    ''' visible is neither refreshed nor activated.
    ''' </summary>
    Public Shared Sub ShowRegisterForm()
        If RegisterForm Is Nothing Then
            RegisterForm = New RegisterForm()

        End If
        If Not RegisterForm.Visible Then
            RegisterForm = New RegisterForm()

            RegisterForm.Show(ActiveMainform1)
        End If
    End Sub
    ''' <summary>
    ''' Always builds a new snap and grid form opened at page ActiveTab. The previous instance is
    ''' only dereferenced, not closed, so one still on screen stays open beside the new one.
    ''' </summary>
    Public Shared Sub ShowGridSnap(ByVal ActiveTab As Integer)
        SnapGridSettingForm = Nothing
        SnapGridSettingForm = New SnapGridSetting
        SnapGridSettingForm.ActiveTab = ActiveTab

        SnapGridSettingForm.Show(ActiveMainform1)
    End Sub
    ''' <summary>
    ''' Re-resolves the line type of every entity whose line type name is cizgitipiname. "Bylayer"
    ''' entities take their layer's line type, "Byblock" ones keep theirs, and all others fetch the
    ''' type of that name from ActiveDoc1.LineTypes. Names match exactly and case-sensitively. Each
    ''' matched entity is regenerated before its bounding box is recomputed, so the box reflects the
    ''' new dash layout.
    ''' </summary>
    Public Shared Sub NesneCizgiTipiGuncelle(ByVal cizgitipiname As String)
        ' Every layer is walked here, whatever its visibility, frozen or locked state.
        For Each LayerNeme As Object In ActiveDoc1.Layers
            For Each item As Object In LayerNeme.entities

                Dim handle As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(item)
                Dim str1 = DirectCast(handle.Target, Entity)
                If str1.MyLineType.name = cizgitipiname Then
                    Select Case str1.MyLineType.name
                        Case "Byblock"
                        Case "Bylayer"
                            str1.MyLineType = str1._Layer.LineType
                        Case Else
                            str1.MyLineType = ActiveDoc1.LineTypes(str1.MyLineType.name)
                    End Select

                    str1.regen()
                    str1.BBoxupdate()
                End If

            Next
        Next

    End Sub
    ''' <summary>
    ''' Moves the TabHatch page of the shared hatch form into MainTab; adding it there takes it off
    ''' its previous parent. The page is captioned from the language resources, and MainTab is
    ''' stored in mainTabControl for HatchTabPageRemove. The form's list is refreshed only after the
    ''' page is in place.
    ''' </summary>
    Public Shared Sub HatchTabPageAdd(ByVal MainTab As Object)
        With hatcform
            Dim TabPages As TabPage = .TabHatch
            TabPages.Text = GetStr("Hatch")

            MainTab.TabPages.Add(TabPages)
            mainTabControl = MainTab
            hatcform.imageListGuncelle()
        End With
    End Sub
    ''' <summary>
    ''' Copies the selected hatch's pattern name, angle and scale into the document's current hatch
    ''' settings and into the hatch tab's toolbar boxes. It also sets the document's raster flag
    ''' from the hatch's HatchImage flag. HatchSecimID must refer to a live handle of a Hatch.
    ''' </summary>
    Public Shared Sub HatchSecimisle()
        If hatcform IsNot Nothing Then
            'Nesnenin patern type'ı listbox'a seçtir
            Dim handle As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.FromIntPtr(Class1.HatchSecimID)
            Dim Hatch1 As Hatch = handle.Target
            If Hatch1 IsNot Nothing Then
                If Hatch1.HatchImage = False Then
                    ActiveDoc1.RasterImage = False
                Else
                    ActiveDoc1.RasterImage = True
                End If

                ActiveDoc1.CurrentHatchPaternType = Hatch1._PatternName
                ActiveDoc1.CurrentHatchAngle = Hatch1.HatchAngle
                ActiveDoc1.CurrentHatchScale = Hatch1.HatchScale
                hatcform.ToolHatchHatchPattern.Text = Hatch1._PatternName
                hatcform.ToolHatchHatchAngle.Text = Hatch1.HatchAngle
                hatcform.ToolHatchHatchScale.Text = Hatch1.HatchScale
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes from mainTabControl the first page whose Name equals MainTab.Name, then selects page
    ''' index 1, which needs at least two pages left. The loop stops right after Remove, so the
    ''' enumerator is not advanced over the changed collection.
    ''' </summary>
    Public Shared Sub HatchTabPageRemove(ByVal MainTab As Object)
        MainTab.SuspendLayout()
        For Each pg As TabPage In mainTabControl.TabPages
            If pg.Name = MainTab.Name Then
                mainTabControl.TabPages.Remove(pg)
                pg = Nothing
                Exit For
            End If
        Next
        mainTabControl.SelectedTab = mainTabControl.TabPages(1)
        MainTab.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Builds a new fillet tab form each time and seeds it from FilletMultiple, FilletMode and
    ''' FilletRadius. It captions the page from the resources, adds it to MainTab and records
    ''' MainTab for FilletTabPageRemove.
    ''' </summary>
    Public Shared Sub FilletTabPageAdd(ByVal MainTab As Object)
        Dim FlTabForm As New FilletTabForm
        If Class1.FilletMultiple Then
            FlTabForm.FilletCheckMultiple.Checked = True
        Else
            FlTabForm.FilletCheckMultiple.Checked = False
        End If

        ' Modes map 0 to ButtonTrim, 1 to ButtonNoTrim and 2 to ButtonPolyline. Any other value
        ' leaves the buttons as designed.
        Select Case Class1.FilletMode
            Case 0
                FlTabForm.ButtonTrim.Checked = True
            Case 1
                FlTabForm.ButtonNoTrim.Checked = True
            Case 2
                FlTabForm.ButtonPolyline.Checked = True
        End Select
        ' The Double is turned into text with the current culture, so 2.5 appears as "2,5" under a
        ' culture that uses a decimal comma.
        FlTabForm.FilletTextRadius.Text = FilletRadius
        Dim TabPg As TabPage

        FlTabForm.LanguageSettings()
        TabPg = FlTabForm.TabFillet
        TabPg.Text = GetStr("FilletText")

        ' ColorClass serves as the ToolStrip renderer, so this strip is painted by it and not by
        ' the default renderer.
        FlTabForm.ToolStripFillet.Renderer = ColorClass
        Dim gStart As New Bitmap(Screen.PrimaryScreen.Bounds.Width, TabPg.ClientSize.Height, Imaging.PixelFormat.Format32bppArgb)

        Dim lgBrush As New Drawing2D.LinearGradientBrush( _
        gStart.GetBounds(GraphicsUnit.Pixel), _
        Color.FromArgb(80, 80, 80), _
        Color.FromArgb(70, 70, 70), _
        Drawing2D.LinearGradientMode.Vertical)

        Dim gGStart As Graphics = Graphics.FromImage(gStart)

        gGStart.FillRectangle(lgBrush, gStart.GetBounds(GraphicsUnit.Pixel))
        gGStart.Dispose()
        lgBrush.Dispose()
        gStart.Dispose()

        MainTab.TabPages.Add(TabPg)
        mainTabControl = MainTab

    End Sub
    ''' <summary>
    ''' Same removal as HatchTabPageRemove but without suspending layout. Selecting index 1 again
    ''' needs two remaining pages.
    ''' </summary>
    Public Shared Sub FilletTabPageRemove(ByVal MainTab As Object)
        For Each pg As TabPage In mainTabControl.TabPages
            If pg.Name = MainTab.Name Then
                mainTabControl.TabPages.Remove(pg)
                pg = Nothing
                Exit For
            End If
        Next
        mainTabControl.SelectedTab = mainTabControl.TabPages(1)

    End Sub
    ''' <summary>
    ''' Adds the block edit page to MainTab like the fillet and chamfer pages, and also makes it the
    ''' selected tab.
    ''' </summary>
    Public Shared Sub BlockEditTabPageEkle(ByVal MainTab As Object)
        Dim BlkEditTabForm As New BlockEditTabForm
        Dim TabPg As TabPage
        TabPg = BlkEditTabForm.TabBlockEdit
        TabPg.Text = GetStr("Block")

        BlkEditTabForm.ToolStripBlockEdit.Renderer = ColorClass
        Dim gStart As New Bitmap(Screen.PrimaryScreen.Bounds.Width, TabPg.ClientSize.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim lgBrush As New Drawing2D.LinearGradientBrush( _
        gStart.GetBounds(GraphicsUnit.Pixel), _
        Color.FromArgb(80, 80, 80), _
        Color.FromArgb(70, 70, 70), _
        Drawing2D.LinearGradientMode.Vertical)
        Dim gGStart As Graphics = Graphics.FromImage(gStart)

        gGStart.FillRectangle(lgBrush, gStart.GetBounds(GraphicsUnit.Pixel))
        gGStart.Dispose()
        lgBrush.Dispose()
        gStart.Dispose()

        MainTab.TabPages.Add(TabPg)
        mainTabControl = MainTab
        MainTab.SelectedTab = TabPg
    End Sub
    ''' <summary>
    ''' Builds a new chamfer tab form seeded from ChamferMode, the two chamfer lengths and
    ''' ChamferMultiple. It then adds the form's page to MainTab and records MainTab for
    ''' ChamferTabPageRemove.
    ''' </summary>
    Public Shared Sub ChamferTabPageAdd(ByVal MainTab As Object)
        Dim chTabForm As New ChamferTabForm

        ' Uses the same mode mapping as the fillet tab: 0 to ChamferRadioTrim, 1 to
        ' ChamferRadioTrimNo and 2 to ChamferRadioPoly.
        Select Case Class1.ChamferMode
            Case 0
                chTabForm.ChamferRadioTrim.Checked = True
            Case 1
                chTabForm.ChamferRadioTrimNo.Checked = True
            Case 2
                chTabForm.ChamferRadioPoly.Checked = True

        End Select
        ' The first and second lengths go to the two distance boxes in that order, again as
        ' current-culture text.
        chTabForm.ChamferTextRadius.Text = ChamferLenght1
        chTabForm.ChamferTextRadius2.Text = ChamferLenght2
        If Class1.ChamferMultiple Then
            chTabForm.ChamferCheckMultiple.Checked = True
        Else
            chTabForm.ChamferCheckMultiple.Checked = False
        End If

        Dim TabPg As TabPage

        chTabForm.LanguageSettings()
        TabPg = chTabForm.TabChamfer
        TabPg.Text = GetStr("ChamferText")

        chTabForm.ToolStripChamfer.Renderer = ColorClass
        Dim gStart As New Bitmap(Screen.PrimaryScreen.Bounds.Width, TabPg.ClientSize.Height, Imaging.PixelFormat.Format32bppArgb)

        Dim lgBrush As New Drawing2D.LinearGradientBrush( _
        gStart.GetBounds(GraphicsUnit.Pixel), _
        Color.FromArgb(80, 80, 80), _
        Color.FromArgb(70, 70, 70), _
        Drawing2D.LinearGradientMode.Vertical)

        Dim gGStart As Graphics = Graphics.FromImage(gStart)
        gGStart.FillRectangle(lgBrush, gStart.GetBounds(GraphicsUnit.Pixel))
        gGStart.Dispose()
        lgBrush.Dispose()
        gStart.Dispose()
        MainTab.TabPages.Add(TabPg)
        mainTabControl = MainTab
    End Sub
    ''' <summary>
    ''' Same removal as FilletTabPageRemove, for the chamfer page.
    ''' </summary>
    Public Shared Sub ChamferTabPageRemove(ByVal MainTab As Object)
        For Each pg As TabPage In mainTabControl.TabPages
            If pg.Name = MainTab.Name Then
                mainTabControl.TabPages.Remove(pg)
                pg = Nothing
                Exit For
            End If
        Next
        mainTabControl.SelectedTab = mainTabControl.TabPages(1)

    End Sub
    ''' <summary>
    ''' Returns Deger times 1.34; for example, 10 gives 13.4.
    ''' </summary>
    Public Shared Function DenemeHesapla(ByVal Deger As Integer) As Double

        Return Deger * 1.34
    End Function
    ''' <summary>
    ''' This helper and the two below create their form on first call, and again once the last one
    ''' was closed (and so disposed), and do not show it.
    ''' </summary>
    Public Shared Sub ShowPropertyForm()
        If PropertyForm Is Nothing OrElse PropertyForm.IsDisposed Then
            PropertyForm = New PropForm

        End If
    End Sub
    Public Shared Sub ShowDesignCenter()
        If FormDesignCenter Is Nothing OrElse FormDesignCenter.IsDisposed Then
            FormDesignCenter = New FormDesignCenter
        End If
    End Sub
    Public Shared Sub ShowSembolForm()
        If SembollerForm Is Nothing OrElse SembollerForm.IsDisposed Then
            SembollerForm = New Semboller
        End If
    End Sub

    ''' <summary>
    ''' Builds a machine identifier from WMI: the processor UniqueId without its first two
    ''' characters, a slash, and the UUID of the first computer-system product. For example,
    ''' "AB12CD" with UUID U gives "12CD/U". If anything in that path throws, including a processor
    ''' that reports no UniqueId, the method returns the current Windows account name with each
    ''' backslash replaced by an underscore. If that fails too, it shows a message and returns an
    ''' empty string.
    ''' </summary>
    Public Shared Function GetModherBoard() As String
        Try
            Dim modhno As String
            Dim moReturn As ManagementObjectCollection
            Dim UUID As String

            modhno = ""
            Dim mc As New ManagementClass("win32_processor")
            moReturn = mc.GetInstances()
            If moReturn.Count > 0 Then
                modhno = moReturn(0)("uniqueid")
                If modhno.Length > 0 Then
                    ' Substring(2) drops the first two characters, so an id of a single character
                    ' throws and falls to the Catch path.
                    modhno = modhno.Substring(2)
                End If
            End If

            '--- Computer UUID
            UUID = String.Empty
            Dim __mc As New ManagementClass("Win32_ComputerSystemProduct")
            Dim moReturnProduct As ManagementObjectCollection = __mc.GetInstances()
            For Each oBaseObject As ManagementObject In moReturnProduct
                UUID = oBaseObject.Properties("UUID").Value.ToString()
                ' Only the first product instance is read.
                Exit For
            Next

            modhno = modhno & "/" & UUID
            Return modhno
        Catch ex As Exception
            Dim modhno As String = ""
            Try
                modhno = System.Security.Principal.WindowsIdentity.GetCurrent.Name.Replace("\", "_")
            Catch ex2 As Exception
                MsgBox(ex2.Message)
            End Try

            Return modhno
        End Try
    End Function
    ''' <summary>
    ''' Returns one WMI property as text; for example, item "SerialNumber" and wmiclass
    ''' "Win32_BaseBoard" query "SELECT SerialNumber FROM Win32_BaseBoard". Both names must be
    ''' single words of letters, digits or underscores, so the query text holds only those two
    ''' words; otherwise, and on any error, the result is an empty string. With several instances
    ''' the last one's value wins, and a Nothing value leaves the earlier result.
    ''' </summary>
    Public Shared Function GetHardwareItemInfo(ByVal item As String, ByVal wmiclass As String) As String

        Try
            Dim result As String = ""
            If Not Regex.IsMatch(If(item, ""), "^\w+$") OrElse Not Regex.IsMatch(If(wmiclass, ""), "^\w+$") Then Return ""
            Dim query As String = String.Format("SELECT {0} FROM {1}", item, wmiclass)

            Using WMI As New Management.ManagementObjectSearcher(query)
                For Each hardware As Management.ManagementObject In WMI.Get()
                    For Each x As Management.PropertyData In hardware.Properties
                        If String.Compare(x.Name, item, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            If x.Value IsNot Nothing Then result = x.Value.ToString
                            ' Exit For leaves only the property loop; the outer loop still visits
                            ' every instance.
                            Exit For
                        End If
                    Next
                Next
            End Using
            Return result
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Sets the culture and resource set that GetStr reads. A neutral name maps to a specific
    ''' culture, so "en" becomes "en-US". An unknown name makes CreateSpecificCulture throw, and
    ''' this method does not catch it.
    ''' </summary>
    Public Shared Sub GetLanguageSetting(ByVal LanguageType As String)
        culture = System.Globalization.CultureInfo.CreateSpecificCulture(LanguageType)
        rm = New System.Resources.ResourceManager("ObjLib.LanguageSettings", GetType(Class1).Assembly)
    End Sub
    ''' <summary>
    ''' Looks Str1 up in the LanguageSettings resources for the chosen culture, falling back through
    ''' parent cultures to the neutral resources. A key found nowhere yields Nothing, not an empty
    ''' string. An empty string comes back only when the lookup throws, for example before
    ''' GetLanguageSetting has run.
    ''' </summary>
    Public Shared Function GetStr(ByVal Str1 As String) As String
        Try
            Return rm.GetString(Str1, culture)
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the embedded line-type text, metric when MeasurementType is 0 and English otherwise,
    ''' and returns the types keyed by name. A line starting with * opens a type (name, comma,
    ''' description). The very next line must start with A and hold the segments; a type whose next
    ''' line does not is dropped. Names must be unique, because Collection.Add rejects a repeated
    ''' key and that error is not caught here.
    ''' </summary>
    Public Shared Function OpenLineTypesFromResource() As Microsoft.VisualBasic.Collection
        Dim LTypes As New Microsoft.VisualBasic.Collection
        ' A header block without a MeasurementType is replaced by a fresh MyHeaderVariables before
        ' it is read.
        If ActiveDoc1.MyHeaderVariables.MeasurementType Is Nothing Then
            ActiveDoc1.MyHeaderVariables = New MyHeaderVariables
        End If
        Dim gpath As MemoryStream
        If ActiveDoc1.MyHeaderVariables.MeasurementType = 0 Then
            gpath = New MemoryStream(My.Resources.metricCiziftips)
        Else
            gpath = New MemoryStream(My.Resources.EnglishCiziftips)
        End If

        Dim MyFile As System.IO.StreamReader
        ' Open the file.
        MyFile = New System.IO.StreamReader(gpath, System.Text.Encoding.GetEncoding(1254))
        Dim Zeile As String

        Dim MultiLeaderType As CizgiTipi = Nothing
        While MyFile.Peek() >= 0
            Zeile = MyFile.ReadLine()

            Select Case Strings.Left(Zeile, 1)

                Case "*"
                    ' Each header grows the shared CizgiTipleri by one empty slot (Count elements
                    ' become Count + 1) and so replaces the array. The parsed type itself goes
                    ' only into LTypes.
                    Dim DimStyleArtis As Integer = CizgiTipleri.Count
                    ReDim Preserve CizgiTipleri(DimStyleArtis)
                    Dim Olay As String() = Split(Zeile, ",")

                    MultiLeaderType = New CizgiTipi
                    ' Strips the leading * from the first field, so "*DASHED,Dashed __ __" gives
                    ' name DASHED and description "Dashed __ __". A header needs at least one
                    ' comma, or Olay(1) is out of range.
                    MultiLeaderType.name = Strings.Right(Olay(0), Len(Olay(0)) - 1)
                    MultiLeaderType.description = Olay(1)
                    ' Every type read from the resource gets id 10000.
                    MultiLeaderType.id = 10000
                    ' The segment line is read directly, outside the Peek loop. At end of stream
                    ' ReadLine gives Nothing and Left returns an empty string, so the type is
                    ' dropped instead of failing.
                    Zeile = MyFile.ReadLine()
                    If Strings.Left(Zeile, 1) = "A" Then
                        ' Drops the "A," prefix, so "A,12.7,-6.35" leaves "12.7,-6.35" for
                        ' CizgiTipiStringSegmentEkle to parse into segments.
                        Dim fix As String = Strings.Right(Zeile, Len(Zeile) - 2)
                        MultiLeaderType.segments = New Microsoft.VisualBasic.Collection

                        LineTypeForm.CizgiTipiStringSegmentEkle(fix, 1, MultiLeaderType.segments)
                        For Each crsegmnt As CizgiTipiSegType In MultiLeaderType.segments
                            ' Lenght is the pattern period, the sum of absolute segment lengths;
                            ' 12.7 and -6.35 give 19.05.
                            MultiLeaderType.Lenght += Math.Abs(crsegmnt.length)
                        Next
                        LTypes.Add(MultiLeaderType, MultiLeaderType.name)
                    End If
                    MultiLeaderType = Nothing
            End Select

        End While
        MyFile.Close()
        gpath.Close()
        Return LTypes

    End Function
    ''' <summary>
    ''' Refills geciciPanelCollection with the controls of ActiveTab1 whose exact type is
    ''' CustomPanel, in Controls order; a subclass of CustomPanel fails the GetType test. Any
    ''' exception is swallowed and leaves the list as far as it got.
    ''' </summary>
    Public Shared Sub getPanelCollection(ByVal ActiveTab1 As TabPage)
        Try
            geciciPanelCollection.Clear()
            For Each item As Global.System.Windows.Forms.Control In ActiveTab1.Controls
                If item.GetType Is GetType(CustomPanel) Then
                    geciciPanelCollection.Add(item)
                End If

            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Sizes and places the CustomPanels of Tab1 in one row. Each panel's settings string has at
    ''' least four ;-separated fields, taken from ReferansForm when present and from Tag otherwise.
    ''' A panel shows only when fields 0 and 2 are both 1, and field 1 is the label measured for
    ''' collapsed panels. The first pass reads the current command string, the later passes the
    ''' default one. Panels too wide for the screen are collapsed from the last one backwards, then
    ''' visible panels are placed left to right.
    ''' </summary>
    Public Shared Sub panellerResize(ByVal Tab1 As TabPage)
        If ActiveMainform1 IsNot Nothing Then
            ' The scratch list is rebuilt from this tab first, because every later pass walks it.
            getPanelCollection(Tab1)
            Dim FtFamily As New FontFamily(MainformFontName)
            Dim Ft As New Font(FtFamily, 8, FontStyle.Regular)

            Tab1.SuspendLayout()
            Try
                Dim pnWidth As Integer = 0
                For Each pn As Global.System.Windows.Forms.Control In Tab1.Controls
                    If pn.GetType Is GetType(CustomPanel) Then
                        Dim pn1 As CustomPanel = pn

                        ' A panel with no Tag gets "0;0;0;0", which keeps it hidden. A string with
                        ' fewer than four fields, or with a non-number in field 0, 2 or 3, throws;
                        ' the Catch below skips the rest of the layout, and ResumeLayout and the
                        ' font disposal still run.
                        If pn1.Tag Is Nothing Then pn1.Tag = "0;0;0;0"
                        Dim Keyword As String = ""
                        If pn1.ReferansForm Is Nothing Then
                            If pn1.Tag IsNot Nothing Then Keyword = pn1.Tag.ToString
                        Else
                            Keyword = pn1.ReferansForm.PanelCommand.ToString
                        End If

                        Dim KeyParts() As String = Keyword.Split(CChar(";"))
                        Dim Aktifmi As Integer = CInt(KeyParts(0))
                        Dim isdefault As String = KeyParts(1)
                        Dim SoluMu As Integer = CInt(KeyParts(2))
                        Dim Kisiltilsinmi As Integer = CInt(KeyParts(3))

                        pn1.Visible = False
                        If Aktifmi = 1 And SoluMu = 1 Then
                            pn1.Visible = True
                        End If

                    End If

                Next
                ' With no CustomPanels, Exit Try skips the sizing and placing, and layout resumes
                ' after the Catch.
                If geciciPanelCollection.Count = 0 Then Exit Try

                For Each pn As CustomPanel In geciciPanelCollection

                    ' Widths are reset to the default before summing, so collapses from an earlier
                    ' call do not carry over.
                    pn.Width = pn.PanelDefaultWidth
                    Dim tagstr As String = ""
                    If pn.ReferansForm Is Nothing Then
                        tagstr = pn.Tag
                    Else
                        tagstr = pn.ReferansForm.PanelCommandDefault
                    End If
                    Dim KeyParts() As String = tagstr.Split(CChar(";"))
                    Dim Aktifmi As Integer = CInt(KeyParts(0))
                    Dim isdefault As String = KeyParts(1)
                    Dim SoluMu As Integer = CInt(KeyParts(2))
                    Dim Kisiltilsinmi As Integer = CInt(KeyParts(3))
                    pn.Visible = False
                    If Aktifmi = 1 And SoluMu = 1 Then
                        pn.Visible = True
                        pnWidth += pn.Width
                        For Each cont As Global.System.Windows.Forms.Control In pn.Controls
                            ' The first ToolStrip inside a visible panel is shown again; the
                            ' collapse pass below hides it.
                            If cont.GetType Is GetType(Global.System.Windows.Forms.ToolStrip) Then
                                cont.Visible = True
                                Exit For
                            End If
                        Next

                    End If
                Next
                ' Collapse pass. Example: visible panels of 400, 300 and 300 pixels on a 900-pixel
                ' screen, with a widest label of 80. The last panel is tried first: 1000 - 300 +
                ' 80 + 5 = 785 is under 900, so that panel shrinks to 80, the total becomes 780
                ' and the loop ends.
                If pnWidth > ActiveMainform1.DisplayScreenWidth Then
                    ' RowCount is the last index of the panel list, so the loops below run from
                    ' the last panel to the first.
                    Dim RowCount = geciciPanelCollection.Count - 1
                    Dim EnfazlaTextlength As Integer = 0

                    For i = RowCount To 0 Step -1
                        ' The collapsed width is the widest field-1 label of all panels plus one
                        ' pixel, measured with the 8-point panel font. It always reads Tag, even
                        ' for a panel that has a ReferansForm.
                        Dim MaxTextSize As Size = TextRenderer.MeasureText(CType(DirectCast(geciciPanelCollection(i), CustomPanel).Tag.Split(";"), String())(1), Ft)
                        Dim MaxTextLenght As Integer = MaxTextSize.Width + 1
                        If MaxTextLenght > EnfazlaTextlength Then EnfazlaTextlength = MaxTextLenght
                    Next
                    Dim ActivePNWidth = pnWidth
                    Dim pncount As Integer = 0

                    Do Until ActivePNWidth < ActiveMainform1.DisplayScreenWidth
                        pncount += 1
                        ' Caps the passes at the panel count plus two, so the loop ends even when
                        ' collapsing every panel still leaves the row too wide.
                        If pncount > RowCount + 3 Then Exit Do
                        For i = RowCount To 0 Step -1

                            Dim pnl = DirectCast(geciciPanelCollection(i), CustomPanel)

                            ' If collapsing this panel brings the row under the width with 5
                            ' pixels to spare, the panel is collapsed and the pass ends through
                            ' ileriat. Otherwise it is collapsed anyway and the previous panel is
                            ' tried. Both branches collapse; they differ only in whether the pass
                            ' stops.
                            If ActivePNWidth - pnl.Width + EnfazlaTextlength + 5 < ActiveMainform1.DisplayScreenWidth Then
                                ActivePNWidth = ActivePNWidth - pnl.Width + EnfazlaTextlength
                                pnl.Width = EnfazlaTextlength
                                For Each cont As Global.System.Windows.Forms.Control In pnl.Controls
                                    If cont.GetType Is GetType(Global.System.Windows.Forms.ToolStrip) Then
                                        cont.Visible = False
                                        Exit For
                                    End If
                                Next

                                GoTo ileriat
                            End If
                            ActivePNWidth = ActivePNWidth - pnl.Width + EnfazlaTextlength
                            pnl.Width = EnfazlaTextlength
                            For Each cont As Global.System.Windows.Forms.Control In pnl.Controls
                                If cont.GetType Is GetType(Global.System.Windows.Forms.ToolStrip) Then
                                    cont.Visible = False
                                    Exit For
                                End If
                            Next

                        Next
ileriat:
                    Loop

                End If

                ' Placement pass. Hidden panels keep their old Left and do not advance pos, so
                ' visible panels sit side by side from 0 with 2-pixel gaps. For example, widths
                ' 400, 300 and 80 start at 0, 402 and 704.
                Dim pos As Integer = 0
                For Each pn As CustomPanel In geciciPanelCollection
                    pn.Top = 0
                    pn.Left = pos
                    Dim tagstr As String = ""
                    If pn.ReferansForm Is Nothing Then
                        tagstr = pn.Tag
                    Else
                        tagstr = pn.ReferansForm.PanelCommandDefault
                    End If
                    Dim KeyParts() As String = tagstr.Split(CChar(";"))
                    Dim Aktifmi As Integer = CInt(KeyParts(0))
                    Dim isdefault As String = KeyParts(1)
                    Dim SoluMu As Integer = CInt(KeyParts(2))
                    Dim Kisiltilsinmi As Integer = CInt(KeyParts(3))
                    If Aktifmi = 1 And SoluMu = 1 Then
                        pos += pn.Width + 2
                    End If
                Next
            Catch ex As Exception
            End Try
            Tab1.ResumeLayout()
            Ft.Dispose()
            FtFamily.Dispose()
            Ft = Nothing

        End If
    End Sub
    ''' <summary>
    ''' Reorders the panels of the selected tab by their current Left, for example after they were
    ''' dragged. Each pass picks the not-yet-taken panel with the smallest Left, keyed by Tag field
    ''' 1. The tab's controls are then cleared and re-added in that order, and panellerResize lays
    ''' them out again. Lefts A = 300, B = 10 and C = 150 give the order B, C, A. The method relies
    ''' on geciciPanelCollection holding this tab's panels.
    ''' </summary>
    Public Shared Sub panelLocationUpdate()
        If ActiveMainform1.activetabpage.SelectedTab IsNot Nothing Then
            Dim KeyCollection As New Microsoft.VisualBasic.Collection
            Dim paneldbCount = geciciPanelCollection.Count
            For i = 1 To paneldbCount
                Dim minvalue As Integer = 1000000
                Dim minvaluepn As CustomPanel = Nothing
                For Each pnl As CustomPanel In geciciPanelCollection
                    Dim str1 As String = pnl.Tag.ToString.Split(CChar(";"))(1)
                    ' A panel whose field-1 key was already taken is never picked. Of two panels
                    ' with the same key, one is therefore left out of KeyCollection, and
                    ' Controls.Clear below drops it from the tab. A Left of 1000000 or more is
                    ' also never picked.
                    If pnl.Left < minvalue AndAlso Not KeyCollection.Contains(str1) Then
                        minvalue = pnl.Left
                        minvaluepn = pnl
                    End If
                Next
                If minvaluepn IsNot Nothing Then
                    Dim str1 As String = minvaluepn.Tag.ToString.Split(CChar(";"))(1)
                    KeyCollection.Add(minvaluepn, str1)
                End If

            Next
            ActiveMainform1.activetabpage.SelectedTab.SuspendLayout()
            ' Clear removes the panels from the tab without disposing them, so the same instances
            ' can be added back.
            ActiveMainform1.activetabpage.SelectedTab.Controls.Clear()
            For Each pnl As CustomPanel In KeyCollection
                ActiveMainform1.activetabpage.SelectedTab.Controls.Add(pnl)
            Next
            KeyCollection = Nothing

            panellerResize(ActiveMainform1.activetabpage.SelectedTab)
            ActiveMainform1.activetabpage.SelectedTab.ResumeLayout()
        End If

    End Sub

    ''' <summary>
    ''' Writes each tab's panel layout to the per-user registry area used by SaveSetting, under
    ''' ApplicationName and MainforminitialName, with one value per tab name and the tab control's
    ''' Tabindex under CurrentTabIndex. Each panel adds "field0;Name;field2;field3;Index;Order|";
    ''' Tag "1;Draw;1;0" on panel pnlDraw with Index 2 and Order 5 gives "1;pnlDraw;1;0;2;5|". Any
    ''' exception ends the save silently, possibly after some tabs were already written.
    ''' </summary>
    Public Shared Sub PanellerSave()
        ' Index and Order live outside the loops, so a panel without ReferansForm is saved with
        ' the values left by the last panel that had one, or with 0 before any.
        Dim Index As Integer
        Dim Order As Integer
        Try
            For Each tabpg As TabPage In ActiveMainform1.activetabpage.TabPages
                Dim SaveString As String = ""
                For Each panel As Global.System.Windows.Forms.Control In tabpg.Controls

                    If panel.GetType Is GetType(CustomPanel) Then
                        Dim panel1 As CustomPanel = panel

                        Dim panelitemcount As Integer = 0
                        Dim ArrayStr As String = ""

                        If Not (panel1.ReferansForm Is Nothing) Then
                            Index = panel1.ReferansForm.BildirimIndex
                            Order = panel1.ReferansForm.BildirimOrder
                            panelitemcount = panel1.ReferansForm.PanelCommandDefault.ToString.Split(CChar(";")).Count
                            ArrayStr = panel1.ReferansForm.PanelCommandDefault.ToString

                        Else
                            Try
                                ' In VB, Nothing compares equal to an empty string, so a Nothing
                                ' Tag becomes "" here and the ToString below does not meet
                                ' Nothing.
                                If panel1.Tag = "" Then panel1.Tag = ""

                                panelitemcount = panel1.Tag.ToString.Split(CChar(";")).Count

                                ArrayStr = panel1.Tag.ToString
                            Catch ex As Exception

                            End Try
                        End If

                        ' A single-field string, such as an empty Tag, is saved in the short form
                        ' ";Name<Index;Order|".
                        If panelitemcount > 1 Then

                            Dim KeyParts() As String = ArrayStr.Split(CChar(";"))
                            Dim Aktifmi As Integer = CInt(KeyParts(0))
                            Dim isdefault As String = KeyParts(1)
                            Dim SoluMu As Integer = CInt(KeyParts(2))
                            Dim Kisiltilsinmi As Integer = CInt(KeyParts(3))

                            SaveString &= Aktifmi & ";" & panel1.Name & ";" & SoluMu & ";" & Kisiltilsinmi & ";" & Index & ";" & Order & "|"
                        Else
                            SaveString &= ";" & panel1.Name & "<" & Index & ";" & Order & "|"
                        End If

                    End If

                Next
                SaveSetting(ApplicationName, MainforminitialName, tabpg.Name, SaveString)
            Next

            SaveSetting(ApplicationName, MainforminitialName, "CurrentTabIndex", ActiveMainform1.activetabpage.Tabindex)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Checks that ControlPt lies within the bounding boxes of both segments, each widened by 1e-5,
    ''' so a point found on both unbounded lines can be tested for lying on both segments. Example:
    ''' for segments (0,0)-(2,0) and (1,-1)-(1,1), point (1,0) gives True, and point (3,0) gives
    ''' False at the first box.
    ''' </summary>
    Public Shared Function IntersectionBoundControl(ByVal p1 As Vector, ByVal p2 As Vector, ByVal OtherP1 As Vector, ByVal OtherP2 As Vector, ByVal ControlPt As Vector) As Boolean
        Dim minX As Double = Min(p1.X, p2.X)
        Dim maxX As Double = Max(p1.X, p2.X)
        Dim maxY As Double = Max(p1.Y, p2.Y)
        Dim minY As Double = Min(p1.Y, p2.Y)
        Dim tolerance As Double = 0.00001
        Dim inFirst As Boolean = False
        If ControlPt.X >= minX - tolerance AndAlso ControlPt.X <= maxX + tolerance AndAlso ControlPt.Y <= maxY + tolerance AndAlso ControlPt.Y >= minY - tolerance Then
            inFirst = True
        End If
        If Not inFirst Then
            Return False
        Else
            Dim otherMinX As Double = Min(OtherP1.X, OtherP2.X)
            Dim otherMaxX As Double = Max(OtherP1.X, OtherP2.X)
            Dim otherMaxY As Double = Max(OtherP1.Y, OtherP2.Y)
            Dim otherMinY As Double = Min(OtherP1.Y, OtherP2.Y)
            If ControlPt.X >= otherMinX - tolerance AndAlso ControlPt.X <= otherMaxX + tolerance AndAlso ControlPt.Y <= otherMaxY + tolerance AndAlso ControlPt.Y >= otherMinY - tolerance Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' Intersects the unbounded lines P1-P2 and Q1-Q2 in the XY plane, and Out gets Z = 0. t runs
    ''' along P and u along Q; PointOnLine is True when both lie in 0 to 1, meaning the point is on
    ''' both segments. Example: P (0,0)-(2,0) and Q (1,-1)-(1,1) give denom = -4, t = 0.5, u = 0.5,
    ''' Out = (1,0) and PointOnLine = True.
    ''' </summary>
    Public Shared Function intersection_line_line_no_bbox(ByVal P1 As Vector, ByVal P2 As Vector, ByVal Q1 As Vector, ByVal Q2 As Vector, ByRef Out As Vector, ByRef PointOnLine As Boolean) As Boolean
        Dim dxP As Double = P2.X - P1.X
        Dim dyP As Double = P2.Y - P1.Y
        Dim dxQP As Double = Q1.X - P1.X
        Dim dyQP As Double = Q1.Y - P1.Y
        Dim dxQ As Double = Q2.X - Q1.X
        Dim dyQ As Double = Q2.Y - Q1.Y
        Dim denom As Double = dxQ * dyP - dxP * dyQ
        ' Only an exactly zero denominator counts as parallel. Parallel lines give a result only
        ' when an endpoint of P exactly equals an endpoint of Q, and then PointOnLine keeps the
        ' value the caller passed in.
        If denom = 0 Then
            If P1.X = Q1.X And P1.Y = Q1.Y Then
                Out = P1
                Return True
            ElseIf P1.X = Q2.X And P1.Y = Q2.Y Then
                Out = P1
                Return True
            ElseIf P2.X = Q1.X And P2.Y = Q1.Y Then
                Out = P2
                Return True
            ElseIf P2.X = Q2.X And P2.Y = Q2.Y Then
                Out = P2
                Return True
            Else
                Return False
            End If
        Else
            Dim t As Double = (dxQ * dyQP - dxQP * dyQ) / denom
            Dim u As Double = (dxP * dyQP - dxQP * dyP) / denom
            PointOnLine = t >= 0 AndAlso t <= 1 AndAlso u >= 0 AndAlso u <= 1
            Out = New Vector(P1.X + (P2.X - P1.X) * t, P1.Y + (P2.Y - P1.Y) * t, 0)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Even-odd test: counts polygon edges that cross the vertical line through pnt above it,
    ''' toggling inside for each. The outline closes from the last vertex to the first, so the first
    ''' point need not be repeated. Fewer than 3 or more than 500 vertices, or a point within 1e-12
    ''' of a vertex, give False. Example: for the square (0,0), (2,0), (2,2), (0,2) and pnt (1,1),
    ''' only the top edge lies above, so the result is True.
    ''' </summary>
    Public Shared Function TestPtinPolygon(ByVal poly() As Vector, ByVal pnt As Vector) As Boolean
        Dim p1 As Vector, p2 As Vector
        Dim inside As Boolean = False
        If poly.Length < 3 Then
            Return inside
        ElseIf poly.Length > 500 Then
            Return inside
        End If
        Dim oldPt As Vector = poly(poly.Length - 1)
        For i = 0 To poly.Length - 1
            Dim newPt As Vector = poly(i)
            If (pnt - newPt).Lenght() < 0.000000000001 Then
                Return False
            End If
            ' p1 is the edge end with the smaller X, so p2.X - p1.X is not negative and the
            ' product test below reads as pnt lying below the edge.
            If newPt.X > oldPt.X Then
                p1 = oldPt
                p2 = newPt
            Else
                p1 = newPt
                p2 = oldPt
            End If
            ' The equality holds exactly when pnt.X lies in the half-open X range of the edge. A
            ' vertex shared by two edges is therefore counted once, and vertical edges are
            ' skipped.
            If (newPt.X < pnt.X) = (pnt.X <= oldPt.X) AndAlso (pnt.Y - p1.Y) * (p2.X - p1.X) < (p2.Y - p1.Y) * (pnt.X - p1.X) Then
                inside = Not inside
            End If
            oldPt = newPt
        Next
        Return inside
    End Function
    ''' <summary>
    ''' Same crossing test without the vertex and size checks. The loop starts at index 1 with the
    ''' last vertex as previous point, so edges run last to 1, 1 to 2 and so on, and poly(0) takes
    ''' no part. For a vertex list whose last point repeats the first, this traces the same outline
    ''' as TestPtinPolygon.
    ''' </summary>
    Public Shared Function TestPtinVertexPolygon(ByVal poly() As Vector, ByVal pnt As Vector) As Boolean
        Dim p1 As Vector, p2 As Vector
        Dim inside As Boolean = False
        If poly.Length < 3 Then
            Return inside
        End If
        Dim oldPt As Vector = poly(poly.Length - 1)
        For i = 1 To poly.Length - 1
            Dim newPt As Vector = poly(i)
            If newPt.X > oldPt.X Then
                p1 = oldPt
                p2 = newPt
            Else
                p1 = newPt
                p2 = oldPt
            End If
            If (newPt.X < pnt.X) = (pnt.X <= oldPt.X) AndAlso (pnt.Y - p1.Y) * (p2.X - p1.X) < (p2.Y - p1.Y) * (pnt.X - p1.X) Then
                inside = Not inside
            End If
            oldPt = newPt
        Next
        Return inside
    End Function
    ''' <summary>
    ''' Ray-triangle test using barycentric coordinates u and v. A det below 1e-9 rejects rays
    ''' parallel to the triangle and triangles whose V0, V1, V2 winding faces away from the ray, so
    ''' the test is one-sided. The distance along the ray is never computed, so a triangle behind
    ''' rayOrig also passes. Example: triangle (0,0,0), (1,0,0), (0,1,0), origin (0.25,0.25,1) and
    ''' direction (0,0,-1) give det = 1, u = 0.25 and v = 0.25, so it is inside.
    ''' </summary>
    Public Shared Function TestinTriangle(ByVal rayOrig As Vector, ByVal rayDir As Vector, ByVal V0 As Vector, ByVal V1 As Vector, ByVal V2 As Vector) As Boolean
        Dim edge1 As Vector = V1 - V0
        Dim edge2 As Vector = V2 - V0
        Dim pvec As Vector = rayDir.crossProduct(rayDir, edge2)
        Dim det As Double = edge1.dot_product(edge1, pvec)
        If det < 0.000000001 Then
            Return False
        End If
        Dim u As Double, v As Double
        Dim invDet As Double = 1 / det
        Dim tvec As Vector = rayOrig - V0
        u = tvec.dot_product(tvec, pvec) * invDet
        If u < 0 Or u > 1 Then
            Return False
        End If
        Dim qvec As Vector = tvec.crossProduct(tvec, edge1)
        v = rayDir.dot_product(rayDir, qvec) * invDet
        If v < 0 Or u + v > 1 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Signed area by the trapezoid form of the shoelace formula. The closing edge wraps to index
    ''' 0, so the first point need not be repeated, and a repeated one adds a zero term.
    ''' Counterclockwise order with Y up gives a positive area: (0,0), (1,0), (1,1), (0,1) gives 2 /
    ''' 2 = 1. An empty array returns 0.
    ''' </summary>
    Public Shared Function GetAreaCalcAreaNowell(ByVal ptler() As Vector) As Double
        Dim area As Double = 0
        Dim nextIndex As Integer = 0
        For i = 0 To ptler.Count - 1
            nextIndex = i + 1
            If i = ptler.Count - 1 Then nextIndex = 0
            area += (ptler(nextIndex).X + ptler(i).X) * (ptler(nextIndex).Y - ptler(i).Y)
        Next
        Return area / 2
    End Function
    ''' <summary>
    ''' PointF overload of the same sum; Single coordinates are widened to Double before
    ''' multiplying.
    ''' </summary>
    Public Shared Function GetAreaCalcAreaNowell(ByVal ptler() As PointF) As Double
        Dim area As Double = 0
        Dim nextIndex As Integer = 0
        For i = 0 To ptler.Count - 1
            nextIndex = i + 1
            If i = ptler.Count - 1 Then nextIndex = 0
            area += (ptler(nextIndex).X + ptler(i).X) * (ptler(nextIndex).Y - ptler(i).Y)
        Next
        Return area / 2
    End Function
    ''' <summary>
    ''' Loads hatch patterns from the embedded HatchPatternsIso text into HatchPatternsCollection,
    ''' replacing what was there. A line starting with * opens a pattern named by its first field
    ''' without the *. Each later line longer than 3 characters and not starting with ; becomes one
    ''' line family: angle, origin x and y, offsets dx and dy, then any dash lengths. A pattern is
    ''' stored when the next header or the end of text arrives. Lines before the first header are
    ''' ignored, and a repeated pattern name makes Collection.Add throw.
    ''' </summary>
    Public Shared Sub OpenHatchTypesiso()
        HatchPatternsCollection.Clear()
        Dim gpath As New MemoryStream(My.Resources.HatchPatternsIso)
        Dim MyFile As New StreamReader(gpath, System.Text.Encoding.GetEncoding(1254))
        Dim Zeile As String
        Dim HatchItem As New HatcDefinitionDetailStructure
        Dim HatchDef As New HatcDefinitionStructure
        Dim PatternStarted As Boolean = False
        While MyFile.Peek() >= 0
            Zeile = Trim(MyFile.ReadLine())
            If Left(Zeile, 1) = "*" Then
                If PatternStarted Then
                    HatchPatternsCollection.Add(HatchDef, HatchDef.PatternName)
                    HatchDef = New HatcDefinitionStructure
                End If
                PatternStarted = True
                HatchDef = New HatcDefinitionStructure
                HatchDef.PatternItems = New Microsoft.VisualBasic.Collection
                Dim NameParts As String() = Split(Zeile, ",")
                HatchDef.PatternName = Right(NameParts(0), Len(NameParts(0)) - 1)
            ElseIf PatternStarted And Left(Zeile, 1) <> ";" And Len(Zeile) > 3 Then
                Dim Values As String() = Split(Zeile, ",")
                HatchItem = New HatcDefinitionDetailStructure
                ' Val always reads a period as the decimal point, whatever the current culture,
                ' and yields 0 for text it cannot read.
                HatchItem.angle = Val(Values(0))
                HatchItem.x = Val(Values(1))
                HatchItem.y = Val(Values(2))
                HatchItem.dx = Val(Values(3))
                HatchItem.dy = Val(Values(4))
                ' The dash array has one slot per value after the fifth, so "0, 0,0, 0,6.35,
                ' 3.175,-3.175" gives two dashes. A line with exactly five values gets an empty
                ' array (upper bound -1), which means a continuous line.
                HatchItem.dashes = New Double(Values.Count - 6) {}
                For k = 5 To Values.Count - 1
                    HatchItem.dashes(k - 5) = Val(Values(k))
                Next
                HatchDef.PatternItems.Add(HatchItem)
                HatchItem = New HatcDefinitionDetailStructure
            End If
        End While
        If PatternStarted Then
            HatchPatternsCollection.Add(HatchDef, HatchDef.PatternName)
        End If
        MyFile.Close()
        gpath.Close()
    End Sub
    ''' <summary>
    ''' Same parser as OpenHatchTypesiso, over the HatchPatterns resource. Both clear the shared
    ''' collection, so whichever ran last decides which patterns HatcPreview finds.
    ''' </summary>
    Public Shared Sub OpenHatchTypes()
        HatchPatternsCollection.Clear()
        Dim gpath As New MemoryStream(My.Resources.HatchPatterns)
        Dim MyFile As New StreamReader(gpath, System.Text.Encoding.GetEncoding(1254))
        Dim Zeile As String
        Dim HatchItem As New HatcDefinitionDetailStructure
        Dim HatchDef As New HatcDefinitionStructure
        Dim PatternStarted As Boolean = False
        While MyFile.Peek() >= 0
            Zeile = Trim(MyFile.ReadLine())
            If Left(Zeile, 1) = "*" Then
                If PatternStarted Then
                    HatchPatternsCollection.Add(HatchDef, HatchDef.PatternName)
                    HatchDef = New HatcDefinitionStructure
                End If
                PatternStarted = True
                HatchDef = New HatcDefinitionStructure
                HatchDef.PatternItems = New Microsoft.VisualBasic.Collection
                Dim NameParts As String() = Split(Zeile, ",")
                HatchDef.PatternName = Right(NameParts(0), Len(NameParts(0)) - 1)
            ElseIf PatternStarted And Left(Zeile, 1) <> ";" And Len(Zeile) > 3 Then
                Dim Values As String() = Split(Zeile, ",")
                HatchItem = New HatcDefinitionDetailStructure
                HatchItem.angle = Val(Values(0))
                HatchItem.x = Val(Values(1))
                HatchItem.y = Val(Values(2))
                HatchItem.dx = Val(Values(3))
                HatchItem.dy = Val(Values(4))
                HatchItem.dashes = New Double(Values.Count - 6) {}
                For k = 5 To Values.Count - 1
                    HatchItem.dashes(k - 5) = Val(Values(k))
                Next
                HatchDef.PatternItems.Add(HatchItem)
                HatchItem = New HatcDefinitionDetailStructure
            End If
        End While
        If PatternStarted Then
            HatchPatternsCollection.Add(HatchDef, HatchDef.PatternName)
        End If
        MyFile.Close()
        gpath.Close()
    End Sub
    ''' <summary>
    ''' Loads every image in the Textures folder beside the executable into the active document
    ''' once, keyed by file name, and uploads each as a GL texture. The extension test is a
    ''' substring check on the lowercased path, so any path containing .png or a similar extension
    ''' passes. A file that fails to load is skipped silently. A Textures folder that does not exist
    ''' makes GetFiles throw outside the Try.
    ''' </summary>
    Public Shared Sub OpenTextures()
        If ActiveDoc1 IsNot Nothing Then
            For Each TextureFile As String In Directory.GetFiles(Application.StartupPath & "\Textures")
                If TextureFile.ToLower.Contains(".jpg") Or TextureFile.ToLower.Contains(".jpeg") Or TextureFile.ToLower.Contains(".png") Or TextureFile.ToLower.Contains(".bmp") Then
                    Try
                        Dim TextureName As String = Path.GetFileName(TextureFile)
                        Dim ImageStr As New InstalledImageStructure
                        ImageStr.imageName = TextureName
                        If ActiveDoc1.InstalledImages.Contains(ImageStr.imageName) = False Then
                            Dim TextureBitmap As New Bitmap(TextureFile)
                            ' Rotate180FlipX mirrors the rows top to bottom, matching GL's
                            ' bottom-up texture rows; OpenImages flips the thumbnails back.
                            TextureBitmap.RotateFlip(RotateFlipType.Rotate180FlipX)
                            ImageStr.image = TextureBitmap
                            Dim TexID As Integer = GetTextureID()
                            If TexID = 0 Then
                                ' A 0 from GetTextureID is replaced by a negative number from
                                ' -1000 to -10999, because Int(10000 * Rnd()) gives 0 to 9999.
                                TexID = (1000 + Abs(Int(10000 * Rnd()))) * -1
                            End If
                            ImageStr.ID = TexID
                            ActiveDoc1.InstalledImages.Add(ImageStr, ImageStr.imageName)
                            LoadTexture(TextureBitmap, TexID)
                            TextureBitmap = Nothing
                            ImageStr = New InstalledImageStructure
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Uploads a bitmap as an RGBA texture under name id in the current GL context. LockBits in
    ''' 32bppArgb yields bytes in B, G, R, A order, hence GL_BGRA. Linear filters without mipmaps
    ''' make the single level complete for sampling. Texturing is enabled only for the upload and
    ''' disabled at the end.
    ''' </summary>
    Public Shared Sub LoadTexture(ByVal Image As Bitmap, ByVal id As Integer)
        Dim bmData As Imaging.BitmapData
        Dim rect As New Rectangle(0, 0, Image.Width, Image.Height)
        bmData = Image.LockBits(rect, Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Gl.glEnable(Gl.GL_TEXTURE_2D)
        Gl.glBindTexture(Gl.GL_TEXTURE_2D, id)
        Gl.glTexImage2D(Gl.GL_TEXTURE_2D, 0, Gl.GL_RGBA, Image.Width, Image.Height, 0, Gl.GL_BGRA, Gl.GL_UNSIGNED_BYTE, bmData.Scan0)
        Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_REPLACE)
        ' Each glTexEnv call replaces the previous mode, so the environment ends as GL_DECAL.
        Gl.glTexEnvf(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_MODULATE)
        Gl.glTexEnvi(Gl.GL_TEXTURE_ENV, Gl.GL_TEXTURE_ENV_MODE, Gl.GL_DECAL)
        Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MAG_FILTER, Gl.GL_LINEAR)
        Gl.glTexParameteri(Gl.GL_TEXTURE_2D, Gl.GL_TEXTURE_MIN_FILTER, Gl.GL_LINEAR)
        Image.UnlockBits(bmData)
        ' Setting the parameter to Nothing affects only this local reference; the caller's bitmap
        ' stays alive and undisposed.
        Image = Nothing
        bmData = Nothing
        rect = Nothing
        Gl.glDisable(Gl.GL_TEXTURE_2D)
    End Sub
    ''' <summary>
    ''' Rebuilds the main form's image list. Every installed image is scaled to an 80 by 80
    ''' thumbnail, flipped back upright after the flip OpenTextures applied, and stored under its
    ''' image name.
    ''' </summary>
    Public Shared Sub OpenImages()
        ActiveMainform1.ImageListImages.Images.Clear()
        For Each ImageStr As InstalledImageStructure In ActiveDoc1.InstalledImages
            Dim thumb As New Bitmap(80, 80)
            Dim g As Graphics = Graphics.FromImage(thumb)
            g.DrawImage(ImageStr.image, New Rectangle(0, 0, 80, 80))
            thumb.RotateFlip(RotateFlipType.Rotate180FlipX)
            ActiveMainform1.ImageListImages.Images.Add(ImageStr.imageName, thumb)
            g.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Drawn width for a line-weight code in hundredths, where 25 means 0.25. The weight is
    ''' multiplied by EkranKalinlikAyari / 2.645833333, that is by 4, and raised to at least 1, so
    ''' 0.5 gives 2 and 0.13 gives 0.52, raised to 1. -3 takes the default weight, -2 means 0.25,
    ''' and unlisted codes keep 1, giving 4. -1 returns the layer's Kalinlik directly, unscaled,
    ''' after setting a 0 on the layer to 1.
    ''' </summary>
    Public Shared Function GetLayerLineKalinlik(ByVal Layer1 As Layers, ByVal LineweightName As Integer) As Double
        Dim lw1 As Single = 1
        Dim lw2 As Double
        Select Case LineweightName
            Case -3 'Default
                lw1 = LineWeightForm.getWeightfromType(LineWeightForm.getdefaultweightIndex)
            Case -2
                lw1 = 0.25
            Case -1 'ByLayer
                If Layer1.Kalinlik = 0 Then Layer1.Kalinlik = 1
                Return Layer1.Kalinlik
            Case 0
                lw1 = 0.01
            Case 5
                lw1 = 0.05
            Case 9
                lw1 = 0.09
            Case 13
                lw1 = 0.13
            Case 15
                lw1 = 0.15
            Case 18
                lw1 = 0.18
            Case 20
                lw1 = 0.2
            Case 25
                lw1 = 0.25
            Case 30
                lw1 = 0.3
            Case 35
                lw1 = 0.35
            Case 40
                lw1 = 0.4
            Case 50
                lw1 = 0.5
            Case 53
                lw1 = 0.53
            Case 60
                lw1 = 0.6
            Case 70
                lw1 = 0.7
            Case 80
                lw1 = 0.8
            Case 90
                lw1 = 0.9
            Case 100
                lw1 = 1.0
            Case 106
                lw1 = 1.06
            Case 120
                lw1 = 1.2
            Case 140
                lw1 = 1.4
            Case 158
                lw1 = 1.58
            Case 200
                lw1 = 2.0
            Case 211
                lw1 = 2.11
        End Select

        lw2 = lw1 * EkranKalinlikAyari / 2.645833333
        If lw2 < 1 Then lw2 = 1

        Return lw2

    End Function
    ''' <summary>
    ''' Draws a 40 by 40 preview of hatch pattern PatternName and hands it to the main form's
    ''' dynamic-draw panel. It sets the hatch's name, angle 0 and scale 2 (0.06 for names starting
    ''' with ANS), and gives a hatch without segments a closed polyline built from ptler. SOLID
    ''' fills the square; any other pattern draws each of its line families around the hatch's
    ''' bounding-box centre. PatternName must be a key of HatchPatternsCollection, or the lookup
    ''' throws.
    ''' </summary>
    Public Shared Sub HatcPreview(ByVal PatternName As String, ByVal Hatch1 As Hatch, ByVal ptler() As PolylineVertex)
        Dim outh As Vector
        Dim outh1 As Vector
        If ActiveMainform1 IsNot Nothing Then
            Hatch1.BBoxupdate()
            Hatch1._PatternName = PatternName
            Hatch1.HatchAngle = 0
            Hatch1.HatchScale = 2
            If Strings.Left(PatternName, 3) = "ANS" Then
                Hatch1.HatchScale = 0.06
            End If

            If Hatch1.Segments.Count = 0 Then
                Dim ObjPoly As New PolyLineObj
                ObjPoly.Points = ptler
                ' ReDim Preserve grows the array by one, and the copy of the first vertex closes
                ' the outline: three vertices become four, the last equal to the first. ptler
                ' shares the array with ObjPoly.Points until this ReDim gives ObjPoly its own.
                ReDim Preserve ObjPoly.Points(ObjPoly.Points.Count)
                ObjPoly.Points(ObjPoly.Points.Count - 1).Location = New Vector(ptler(0).Location.X, ptler(0).Location.Y, ptler(0).Location.Z)
                ObjPoly.Type = ObjectType.pline

                Dim seg As New SegmentlerStr
                seg.Obje = ObjPoly
                ' The polyline becomes the hatch's only boundary segment, keyed "1".
                Hatch1.Segments.Add(seg, "1")

            End If

            Dim bmp As New System.Drawing.Bitmap(40, 40)
            Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)

            ' Draw a white background.
            g.Clear(System.Drawing.Color.White)

            Dim gecicidash As Double
            Dim aciradyan As Double
            Dim fulllenght As Double
            Dim p2 As New Vector
            Dim angle As Double
            Dim baglangicnoktasi As New Vector
            Dim DrawPen As New Pen(System.Drawing.Color.Black, 1)

            If PatternName = "SOLID" Then

                g.FillRectangle(Brushes.Black, New Rectangle(1, 1, 38, 38))
            Else
                Dim HatchDef As New HatcDefinitionStructure
                HatchDef = HatchPatternsCollection(PatternName)

                Dim hatchCenter As Vector = New Vector(Hatch1.BOundingBox.X + Hatch1.BOundingBox.Width / 2.0F, Hatch1.BOundingBox.Y + Hatch1.BOundingBox.Height / 2.0F, 0)
                Dim accumlate As Double = 0
                ' All pattern distances are multiplied by the hatch scale, which is 2 unless the
                ' name starts with ANS.
                Dim Multiplier = Hatch1.HatchScale
                For x = 1 To HatchDef.PatternItems.Count
                    Dim ItmHach As HatcDefinitionDetailStructure = HatchDef.PatternItems(x)
                    ' accumlate stays 0 in this method, so each family's angle is its pattern
                    ' angle in radians and the rotation branch below is not taken.
                    angle = accumlate + ItmHach.angle * PI / 180
                    Dim direct As New Vector(Cos(angle), Sin(angle), 0)
                    ' xdirvec runs along the hatch lines and ydirvec is at right angles to it,
                    ' giving the spacing direction between lines.
                    Dim xdirvec = direct.norm
                    Dim ydirvec = xdirvec.crossProduct(xdirvec, New Vector(0, 0, 1)) * -1

                    Dim relativpickpoint = (New Vector(ItmHach.x, ItmHach.y, 0)) * Multiplier
                    If accumlate <> 0 Then
                        relativpickpoint = RotateVectorAxis(relativpickpoint, New Vector(0, 0, 1), accumlate)
                    End If
                    ' Each family is anchored at its scaled origin, offset from the bounding-box
                    ' centre. Coordinates then go to bitmap pixels unscaled, with only Y flipped
                    ' by 39 - y, so only the part landing in 0 to 39 is visible.
                    relativpickpoint += hatchCenter
                    ' fulllenght becomes the pattern period, the sum of absolute dashes: 3.175 and
                    ' -3.175 give 6.35, later scaled to 12.7 by a hatch scale of 2.
                    fulllenght = ItmHach.dashes.Length
                    If ItmHach.dashes.Length > 0 Then
                        gecicidash = ItmHach.dashes(0)
                        fulllenght = 0
                        For ik = 0 To ItmHach.dashes.Length - 1
                            fulllenght += Math.Abs(ItmHach.dashes(ik))
                        Next
                        If aciradyan < fulllenght Then aciradyan = fulllenght
                    End If

                    baglangicnoktasi.X = 0
                    baglangicnoktasi.Y = 0
                    baglangicnoktasi.Z = 0
                    p2.X = 0
                    p2.Y = 0
                    p2.Z = 0
                    Dim Width As Double = Hatch1.BOundingBox.Width
                    If Hatch1.BOundingBox.Height > Width Then Width = Hatch1.BOundingBox.Height
                    Dim deep1 As Integer = 1
                    Dim deep2 As Integer = 1

                    ' Line counts: deep1 lines on each side of the anchor and deep2 periods along
                    ' each line, both derived from the larger box side and capped at 200 to bound
                    ' the drawing work. A continuous family uses a segment length of box width /
                    ' (100 * scale), which is width / 100 after scaling.
                    If fulllenght = 0 Then
                        fulllenght = Hatch1.BOundingBox.Width / (100 * Multiplier)
                        deep1 = Math.Ceiling(Width * 2 / (1 + Math.Abs(ItmHach.dy) * Multiplier))
                        deep2 = Math.Ceiling(Width * 4 / Multiplier)
                    Else
                        deep1 = Math.Ceiling(Width * 3 / (1 + Math.Abs(ItmHach.dy) * Multiplier))
                        deep2 = Math.Ceiling(Width * 2.5 / (1 + fulllenght * Multiplier))
                    End If
                    If deep1 > 200 Then deep1 = 200
                    If deep2 > 200 Then deep2 = 200
                    fulllenght *= Multiplier
                    For i = -deep1 To deep1
                        p2 = ItmHach.dy * Multiplier * ydirvec * i

                        baglangicnoktasi = ItmHach.dx * Multiplier * xdirvec * i
                        Dim outhatchnoktasi As Vector = baglangicnoktasi + p2 + relativpickpoint

                        If ItmHach.dashes.Length = 0 Then
                            ' Continuous lines are drawn as touching pieces one period long. The
                            ' loop runs from -deep2 to +deep2 periods, so subtracting X6 covers
                            ' the same span as the dashed loop's adding.
                            For X6 = -(fulllenght * deep2) To (fulllenght * deep2) Step fulllenght
                                outh = outhatchnoktasi - (X6 * xdirvec)
                                outh1 = outh + (fulllenght * xdirvec)
                                Dim sp1 = New PointF(outh.X, 39 - outh.Y)
                                Dim sp2 = New PointF(outh1.X, 39 - outh1.Y)
                                g.DrawLine(DrawPen, sp1, sp2)
                            Next

                        Else
                            For X6 = -(fulllenght * deep2) To (fulllenght * deep2) Step fulllenght
                                outh = outhatchnoktasi + (X6 * xdirvec)

                                For j = 0 To ItmHach.dashes.Length - 1
                                    gecicidash = ItmHach.dashes(j) * Multiplier

                                    ' Positive lengths are drawn, negative ones are skipped as
                                    ' gaps, and a zero length becomes a dot of length 0.1. The pen
                                    ' always advances to the end of the piece.
                                    If gecicidash > 0 Then
                                        outh1 = (gecicidash * xdirvec) + outh
                                    ElseIf gecicidash < 0 Then
                                        outh1 = Math.Abs(gecicidash) * xdirvec + outh
                                    ElseIf gecicidash = 0 Then
                                        outh1 = 0.1 * xdirvec + outh
                                    End If

                                    If gecicidash >= 0 Then
                                        Dim sp1 = New PointF(outh.X, 39 - outh.Y)
                                        Dim sp2 = New PointF(outh1.X, 39 - outh1.Y)
                                        g.DrawLine(DrawPen, sp1, sp2)
                                    End If
                                    outh = outh1
                                Next
                            Next

                        End If

                    Next
                Next
                g.DrawRectangle(Pens.Black, New Rectangle(0, 0, 39, 39))
            End If

            ' The bitmap goes to the panel keyed by pattern name and is not disposed here.
            ActiveMainform1.activetabpage.panelContent.PanelDynamicDraw.Size = New Size(40, 40)

            ActiveMainform1.activetabpage.panelContent.PanelDynamicDraw.currentImageBlocks(PatternName, bmp)
            g.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Reads a window of a raster file through the NCSFileView wrapper into a 32-bit bitmap of
    ''' xWidth by xHeight pixels covering all bands, and returns the shared ImageList1 bitmap. Open,
    ''' info and read report failure with a result above 0; the method then shows a message and
    ''' returns Nothing. info is filled before the width test, so a call with xWidth = 0 only
    ''' fetches the file information and returns Nothing.
    ''' </summary>
    Public Shared Function OpenEcwFile(ByVal filename As String, ByVal nTopX As Integer, ByVal nLeftY As Integer, ByVal nBottomX As Integer, ByVal nRightY As Integer, _
                                ByVal xWidth As Integer, ByVal xHeight As Integer, ByRef aux As IntPtr, ByRef info As NCSFileViewFileInfo) As Bitmap

        Dim Fileopen As Integer = NCSFileView.open(filename, aux, IntPtr.Zero)
        If Fileopen > 0 Then
            MsgBox("MeetingGISFile?")
            Return Nothing
        End If
        Dim pFileInfo As IntPtr = IntPtr.Zero
        Dim open As Integer = NCSFileView.getFileInfo(aux, pFileInfo)
        If open > 0 Then
            MsgBox("MeetingFormatGISFile")
            Return Nothing
        End If
        ' The structure is copied out of the unmanaged pointer, with the type of info choosing the
        ' layout.
        info = CType(System.Runtime.InteropServices.Marshal.PtrToStructure(pFileInfo _
                            , info.[GetType]()), NCSFileViewFileInfo)

        If xWidth = 0 Then
            Return Nothing
        End If

        ' The band list runs from 0 to nBands - 1, for example {0, 1, 2} for three bands, so every
        ' band is read.
        Dim aBandList(info.nBands - 1) As UInteger
        For i As UInteger = 0 To info.nBands - 1
            aBandList(CInt(i)) = i
        Next
        Dim read1 As Integer = NCSFileView.read(aux, CType(info.nBands, UInt32), aBandList, nTopX, nLeftY, nBottomX, nRightY, xWidth, xHeight)
        If read1 > 0 Then
            MsgBox("MeetingImageContent" & vbCrLf & "Retreivandthedata")
            Return Nothing
        End If

        If ImageList1 Is Nothing Then
            ImageList1 = New Bitmap(xWidth, xHeight, Imaging.PixelFormat.Format32bppArgb)
        Else
            If ImageList1.Width <> xWidth OrElse ImageList1.Height <> xHeight Then
                ImageList1 = New Bitmap(xWidth, xHeight, Imaging.PixelFormat.Format32bppArgb)
            End If

        End If

        Dim rect As New Rectangle(0, 0, xWidth, xHeight)

        ' Rows are written one at a time: each getLineRGB call fills the next line at row1, which
        ' then advances by Stride, so row padding in the bitmap is respected.
        Dim bmd As Drawing.Imaging.BitmapData = ImageList1.LockBits(rect, Drawing.Imaging.ImageLockMode.ReadWrite, ImageList1.PixelFormat)
        Dim row1 = bmd.Scan0
        For i = 0 To xHeight - 1
            NCSFileView.getLineRGB(aux, row1)
            row1 += bmd.Stride
        Next
        ImageList1.UnlockBits(bmd)
        ' The view is closed after a successful read. The bitmap stays as ImageList1 and is
        ' overwritten by the next call of the same size.
        NCSFileView.close(aux, True)
        Return ImageList1
    End Function

    ''' <summary>
    ''' Returns the EPSG code for a datum and projection name pair; it stays 0 unless the wrapper
    ''' writes a code back.
    ''' </summary>
    Public Shared Function GetEPSGCode(ByVal datum As String, ByVal projection As String) As Integer
        Dim EPSGCode As Integer = 0
        NCSFileView.getEPSGCode(datum, projection, EPSGCode)
        Return EPSGCode
    End Function

    ''' <summary>
    ''' The two wrappers here start and stop the raster library and hold no state of their own.
    ''' </summary>
    Public Shared Sub OpenEcwFileInit()
        NCSFileView.init()
    End Sub
    Public Shared Sub OpenEcwFileClose()
        NCSFileView.shutdown()
    End Sub

    ''' <summary>
    ''' Copies the current layer, colour, line type and weight of the document database into the
    ''' ByRef arguments. When the database has no layer table, the arguments keep their incoming
    ''' values.
    ''' </summary>
    Private Shared Sub GetCurrentLayerSettings(ByRef layer As Layers, ByRef Renk As AciColor, ByRef CizgiTipi1 As CizgiTipi, ByRef LineWeight1 As LineWeight)

        If ActiveDoc1.Database.Layers IsNot Nothing Then
            layer = ActiveDoc1.Database.Layers.Item(ActiveDoc1.Database.CurrentLayer.Name)
            Renk = ActiveDoc1.Database.Color
            CizgiTipi1 = ActiveDoc1.Database.MyLineType
            LineWeight1 = ActiveDoc1.Database.weight
        End If
    End Sub

    ''' <summary>
    ''' Renders a 48 by 48 thumbnail of every block through the off-screen GL control and passes
    ''' each one to the current viewport's display screen, keyed by block name. Blocks whose names
    ''' contain *D, *U, *X or *T anywhere are skipped. listview1 is cleared and loses its large
    ''' image list but is not filled here. tmpMap holds 48 x 48 x 3 = 6912 bytes, the size of one
    ''' 24-bit image with 144-byte rows.
    ''' </summary>
    Public Shared Sub BlockImageUpdate(ByVal listview1 As System.Windows.Forms.ListView)

        Dim iy As Integer = 48
        ActiveDoc1.CurrentViewPort.MyDisplayScreen.GroupImageBlocks = True
        ActiveDoc1.CurrentViewPort.MyDisplayScreen.Size = New System.Drawing.Size(iy, iy)

        listview1.Items.Clear()

        GlControl1.Size = New Size(iy, iy)
        ' The GL calls below go to GlControl1's context, which becomes current here, and the
        ' viewport matches the control's 48 by 48 size.
        GlControl1.MakeCurrent()
        Gl.glViewport(0, 0, GlControl1.Width, GlControl1.Height)
        listview1.LargeImageList = Nothing
        Dim resim1 As Bitmap = Nothing
        Dim tmpMap(((iy * iy) * 3) - 1) As Byte

        For Each bk As Block In ActiveDoc1.Blocks

            If Not (bk.Name.Contains("*D") Or bk.Name.Contains("*U") Or bk.Name.Contains("*X") Or bk.Name.Contains("*T")) Then

                ' Each block is drawn into a cleared back buffer. After SwapBuffers that frame is
                ' in the front buffer, which is why pixels are then read from GL_FRONT.
                Gl.glDrawBuffer(Gl.GL_BACK)
                Gl.glLoadIdentity()
                Gl.glClear(Gl.GL_COLOR_BUFFER_BIT Or Gl.GL_DEPTH_BUFFER_BIT)
                Global.Rendering.BlockRenderer.drawBlock(bk)
                Gl.glFlush()

                GlControl1.SwapBuffers()
                GlControl1.Invalidate()

                Gl.glDisable(Gl.GL_INDEX_LOGIC_OP)

                Gl.glReadBuffer(Gl.GL_FRONT)

                resim1 = New Bitmap(iy, iy)
                Gl.glPixelStorei(Gl.GL_PACK_SWAP_BYTES, 1)
                Gl.glReadPixels(0, 0, iy - 1, iy - 1, Gl.GL_BGR_EXT, Gl.GL_UNSIGNED_BYTE, tmpMap)

                Dim resimBitmap As Bitmap = resim1
                ' GL delivers each pixel's bytes in B, G, R order, the order a 24bppRgb bitmap
                ' stores in memory, so they are copied straight in.
                Dim bmData As System.Drawing.Imaging.BitmapData = resimBitmap.LockBits(New Drawing.Rectangle(New Drawing.Point(), resim1.Size), System.Drawing.Imaging.ImageLockMode.WriteOnly, Drawing.Imaging.PixelFormat.Format24bppRgb)
                Runtime.InteropServices.Marshal.Copy(tmpMap, 0, bmData.Scan0, tmpMap.Length)
                resim1.UnlockBits(bmData)
                ' GL rows start at the bottom, so the image is flipped vertically to stand
                ' upright.
                resim1.RotateFlip(System.Drawing.RotateFlipType.RotateNoneFlipY)

                ActiveDoc1.CurrentViewPort.MyDisplayScreen.currentImageBlocks(bk.Name, resim1)

                resim1 = Nothing
            End If
        Next

    End Sub

End Class
