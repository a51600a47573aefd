' Sets up and refreshes profile-drawing state shared across the class: the two drawing scales on
' the main form, a keyed library of template curves and a keyed set of type projects. SetOlcek
' derives both scales from split resource strings and then seeds both collections on the first
' call only. It fills the template library through AddSablonEgrisi, which styles each item from
' the active document before storing it. The instance Regen prepares the active document's
' collections and default scales, then updates routes and rebuilds the profile map in a fixed
' order. Option Compare Text makes every string "=" and Select Case match below ignore case.
Option Compare Text

Namespace EnhProfil
Partial Public Class EnhProfil
    Public Shared islemyapma As Boolean
    Public Shared gerilim As ObjLib.gerilimtip
    Public Shared direkform As DirekProperties
    Public Shared sablonform As FormSablon
    Public Shared ayirimvar As Boolean
    ''' <summary>
    ''' Template curves keyed by the name AddSablonEgrisi builds. It must be assigned before
    ''' SetOlcek or AddSablonEgrisi runs, because both read it without a null check.
    ''' </summary>
    Public Shared enhSablonCollection As Collection
    ''' <summary>
    ''' Type projects keyed by each project's Type.ToString; seeded once by SetOlcek.
    ''' </summary>
    Public Shared enhTipProjeCollection As Collection


    Public Shared Sub SetOlcek(ByVal yatayindex As Integer, ByVal dikeyindex As Integer)

        Dim firstScale As Double = CDbl(CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dJ(), CallType.Get))
        Dim secondScale As Double = CDbl(CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Get))

        ' Split must yield at least two parts or format(1) throws. The second part is either the
        ' sentinel compared next, which gives scale 1, or a number whose reciprocal, times 1000,
        ' becomes the scale.
        Dim format As String() = Split(ProjectText.TextResources.Do(), ProjectText.TextResources.dQ())

        If format(1) = ProjectText.TextResources.dq() Then
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dJ(), CallType.Let, 1)
        Else
            ' Val reads the leading number of the part, so a part of "500" gives 1 / 500 * 1000 =
            ' 2. A part with no leading digits gives Val = 0, and the Double division then yields
            ' Infinity rather than an error.
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dJ(), CallType.Let, 1 / Val(format(1)) * 1000)
        End If

        ' The same rule as above, applied to the second scale with its own resource string.
        format = Split(ProjectText.TextResources.DL(), ProjectText.TextResources.dQ())

        If format(1) = ProjectText.TextResources.dq() Then
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Let, 1)
        Else
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Let, 1 / Val(format(1)) * 1000)
        End If


        ' The library is seeded only while it is empty, so later calls keep any templates already
        ' loaded or added. Arguments are conductor type, span, region, ID and support/chain type;
        ' the stored key comes from all of them except ID.
        If enhSablonCollection.Count = 0 Then

            AddSablonEgrisi(1, 150, 1, 1, 0)
            AddSablonEgrisi(1, 150, 2, 2, 0)
            AddSablonEgrisi(1, 150, 3, 3, 0)
            AddSablonEgrisi(1, 150, 4, 4, 0)
            AddSablonEgrisi(1, 100, 5, 10, 0)

            AddSablonEgrisi(4, 200, 1, 5, 0)
            AddSablonEgrisi(4, 200, 2, 6, 0)
            AddSablonEgrisi(4, 200, 3, 7, 0)
            AddSablonEgrisi(4, 200, 4, 8, 0)
            AddSablonEgrisi(4, 100, 5, 9, 0)

            AddSablonEgrisi(4, 300, 1, 5, 1)
            AddSablonEgrisi(4, 250, 2, 6, 1)
            AddSablonEgrisi(4, 250, 3, 7, 1)
            AddSablonEgrisi(4, 200, 4, 8, 1)
            AddSablonEgrisi(4, 100, 5, 9, 1)

            AddSablonEgrisi(5, 350, 1, 13, 0)
            AddSablonEgrisi(5, 350, 2, 14, 0)
            AddSablonEgrisi(5, 200, 3, 15, 0)
            AddSablonEgrisi(5, 150, 4, 16, 0)
            AddSablonEgrisi(5, 150, 5, 17, 0)

            AddSablonEgrisi(5, 300, 1, 40, 1)
            AddSablonEgrisi(5, 250, 2, 41, 1)
            AddSablonEgrisi(5, 220, 3, 42, 1)
            AddSablonEgrisi(5, 170, 4, 43, 1)
            AddSablonEgrisi(5, 100, 5, 44, 1)


            ' These reuse IDs 13–17 from the type-5 region-0 group, and the entries are still
            ' distinct because the support/chain value 2 changes the key. IDs are therefore not
            ' unique across the library.
            AddSablonEgrisi(5, 350, 1, 13, 2)
            AddSablonEgrisi(5, 350, 2, 14, 2)
            AddSablonEgrisi(5, 200, 3, 15, 2)
            AddSablonEgrisi(5, 150, 4, 16, 2)
            AddSablonEgrisi(5, 150, 5, 17, 2)

            AddSablonEgrisi(5, 300, 1, 40, 3)
            AddSablonEgrisi(5, 250, 2, 41, 3)
            AddSablonEgrisi(5, 220, 3, 42, 3)
            AddSablonEgrisi(5, 170, 4, 43, 3)
            AddSablonEgrisi(5, 100, 5, 44, 3)

            AddSablonEgrisi(5, 150, 1, 45, 4)
            AddSablonEgrisi(5, 150, 2, 46, 4)
            AddSablonEgrisi(5, 150, 3, 47, 4)
            AddSablonEgrisi(5, 150, 4, 48, 4)

            AddSablonEgrisi(5, 220, 1, 18, 5)
            AddSablonEgrisi(5, 250, 1, 19, 5)
            AddSablonEgrisi(5, 300, 1, 20, 5)
            AddSablonEgrisi(5, 350, 1, 21, 5)

            AddSablonEgrisi(5, 400, 1, 11, 5)
            AddSablonEgrisi(5, 220, 2, 12, 5)
            AddSablonEgrisi(5, 220, 3, 37, 5)
            AddSablonEgrisi(5, 220, 4, 38, 5)
            AddSablonEgrisi(5, 220, 5, 39, 5)

            AddSablonEgrisi(8, 250, 1, 22, 0)
            AddSablonEgrisi(8, 230, 2, 23, 0)
            AddSablonEgrisi(8, 210, 3, 24, 0)
            AddSablonEgrisi(8, 190, 4, 25, 0)
            AddSablonEgrisi(8, 150, 5, 26, 0)

            AddSablonEgrisi(8, 300, 1, 27, 1)
            AddSablonEgrisi(8, 300, 2, 28, 1)
            AddSablonEgrisi(8, 300, 3, 29, 1)
            AddSablonEgrisi(8, 250, 4, 30, 1)
            AddSablonEgrisi(8, 200, 5, 31, 1)

            AddSablonEgrisi(8, 200, 1, 32, 2)
            AddSablonEgrisi(8, 200, 2, 33, 2)
            AddSablonEgrisi(8, 200, 3, 34, 2)
            AddSablonEgrisi(8, 175, 4, 35, 2)
            AddSablonEgrisi(8, 150, 5, 36, 2)

            ' Support/chain groups 3 and 4 reuse IDs 32–35 from group 2 with different spans; only
            ' the key tells them apart.
            AddSablonEgrisi(8, 250, 1, 32, 3)
            AddSablonEgrisi(8, 230, 2, 33, 3)
            AddSablonEgrisi(8, 210, 3, 34, 3)
            AddSablonEgrisi(8, 190, 4, 35, 3)

            AddSablonEgrisi(8, 250, 1, 32, 4)
            AddSablonEgrisi(8, 230, 2, 33, 4)
            AddSablonEgrisi(8, 210, 3, 34, 4)
            AddSablonEgrisi(8, 190, 4, 35, 4)

        End If




        ' Collection.Add throws on a duplicate key, so the Count check keeps repeated calls from
        ' adding the same project type twice.
        If enhTipProjeCollection.Count = 0 Then

            Dim tpo1 As New TipProje_34_5_3AWG_Mesnet_1devre_demir
            enhTipProjeCollection.Add(tpo1, tpo1.Type.ToString)
        End If

        ' Zero is the unassigned enum value, so a voltage that was never set defaults to 2.
        If gerilim = 0 Then
            gerilim = 2
        End If

        islemyapma = True
        islemyapma = False

    End Sub


    ''' <summary>
    ''' Builds a template curve from the given parameters, styles it from the active document's
    ''' current settings, regenerates it and stores it under a composite key. Nothing is added when
    ''' the key already exists or when the document has no item under FV.
    ''' </summary>
    Public Shared Sub AddSablonEgrisi(ByVal iletkentip As ObjLib.iletkentip, ByVal aort As Integer, ByVal bolge As Integer, ByVal id As Integer, ByVal mesnet_zincir As ObjLib.izolatormesnetgergitip)

        ' The key joins region, conductor type name, span and support/chain value with three
        ' resource separators. Two calls that differ only in ID produce the same key, and the
        ' second call is ignored.
        Dim pname As String = CStr(bolge) & ProjectText.TextResources.Lc() & iletkentip.ToString & ProjectText.TextResources.LD() & CStr(aort) & ProjectText.TextResources.Er() & CStr(mesnet_zincir)

        ' Leaving early here also avoids the exception Collection.Add raises on a duplicate key.
        If enhSablonCollection.Contains(pname) Then Exit Sub

        Dim lay As ObjLib.Layers = Nothing
        Dim c As ObjLib.AciColor = Nothing
        Dim lt As ObjLib.CizgiTipi = Nothing
        Dim lw As ObjLib.LineWeight = ObjLib.LineWeight.ByLayer

        If CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.FV(), CallType.Get) IsNot Nothing Then
            ' When no current item is set under Ld, it is set to the FV entry looked up by the Ga
            ' resource key. This has to happen before the next lookup, which reads Ld's LE
            ' property and would fail on Nothing.
            If CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.Ld(), CallType.Get) Is Nothing Then
                CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.Ld(), CallType.Let, CallByName(CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.FV(), CallType.Get), ProjectText.TextResources.Fv(), CallType.Get, ProjectText.TextResources.Ga()))
            End If

            ' The layer is resolved through the FV lookup using the LE value of the current Ld
            ' item, so each template takes whichever layer is current at the moment it is created.
            lay = CType(CallByName(CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.FV(), CallType.Get), ProjectText.TextResources.Fv(), CallType.Get, CallByName(CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.Ld(), CallType.Get), ProjectText.TextResources.LE(), CallType.Get)), ObjLib.Layers)
            c = CType(CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.Le(), CallType.Get), ObjLib.AciColor)
            lt = CType(CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.LF(), CallType.Get), ObjLib.CizgiTipi)
            lw = CType(CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.Lf(), CallType.Get), ObjLib.LineWeight)

            ' The template is placed at the origin with the layer, color and line weight read
            ' above.
            Dim itm2 As New ObjLib.Enhsablon(0, New ObjLib.Vector(0, 0, 0), lay, c, lw, iletkentip, bolge, aort, 1, 1, mesnet_zincir)

            ' regen runs before the item is stored, so every template in the library has already
            ' been regenerated once.
            itm2.regen()
            itm2.Name = pname
            ' The caller's ID is stored on the item, while the collection key stays pname.
            itm2.ID = id
            enhSablonCollection.Add(itm2, pname)

        End If

    End Sub

    ''' <summary>
    ''' Each call replaces the shared form reference with a new instance; nothing in this method
    ''' displays it.
    ''' </summary>
    Public Shared Sub showDirekProp()
        direkform = New DirekProperties
    End Sub

    Public Shared Sub showSablonProp()
        sablonform = New FormSablon
    End Sub


    Public Shared Sub EnhPropertiesFormShow()
        direkform = New DirekProperties
    End Sub

    ''' <summary>
    ''' Maps codes 0–5 to their resource strings; any other code gets the dK fallback text.
    ''' </summary>
    Public Shared Function Tertipto_String(ByVal tertip As Integer) As String
        Select Case tertip
            Case 0
                Return ProjectText.TextResources.JV()
            Case 1
                Return ProjectText.TextResources.Jv()
            Case 2
                Return ProjectText.TextResources.JX()
            Case 3
                Return ProjectText.TextResources.Jx()
            Case 4
                Return ProjectText.TextResources.JW()
            Case 5
                Return ProjectText.TextResources.Jw()
            Case Else
                Return ProjectText.TextResources.dK()
        End Select
    End Function

    ''' <summary>
    ''' The inverse of Tertipto_String, matched without regard to case. Unknown text returns 0, so a
    ''' fallback string from an out-of-range code reads back as 0 unless it equals one of the six
    ''' strings.
    ''' </summary>
    Public Shared Function String_to_Tertip(ByVal tertipstr As String) As Integer
        Select Case tertipstr
            Case ProjectText.TextResources.JV()
                Return 0
            Case ProjectText.TextResources.Jv()
                Return 1
            Case ProjectText.TextResources.JX()
                Return 2
            Case ProjectText.TextResources.Jx()
                Return 3
            Case ProjectText.TextResources.JW()
                Return 4
            Case ProjectText.TextResources.Jw()
                Return 5
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Brings the active document's route data and drawing up to date. The steps run in order:
    ''' ensure collections exist, default the scales, update routes, adjust route points, add points
    ''' that are not poles, rebuild the profile map, then process the pole set.
    ''' </summary>
    Public Sub Regen()

        ' All three collections are created together only when LG is missing, so an existing LG is
        ' taken to mean the other two already exist.
        If CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.LG(), CallType.Get) Is Nothing Then
            CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.LG(), CallType.Set, New List(Of ObjLib.MapGuzergah))
            CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.fo(), CallType.Set, New Dictionary(Of String, ObjLib.MapNokta))
            CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Lg(), CallType.Set, New List(Of ObjLib.MapEngel))
        End If

        ' A zero scale is treated as never set and replaced with defaults. The comparison is
        ' late-bound on the Object returned by CallByName.
        If CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Get) = 0 Then
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Let, 0.0025)
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dJ(), CallType.Let, 0.0005)
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dJ(), CallType.Let, 0.5)
            CallByName(CallByName(ObjLib.AppSession.ActiveMainform1, ProjectText.TextResources.DR(), CallType.Get), ProjectText.TextResources.dj(), CallType.Let, 2.5)
        End If


        ' Routes are updated only when the LH value of the route list is positive, so an empty
        ' document skips that step.
        If CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.LG(), CallType.Get), ProjectText.TextResources.LH(), CallType.Get) > 0 Then
            Drafting.ProfileDrawer.UpdateRoutes(Me)
        End If


        Call guzergah_nokta_kaydir_Update()
        Call DirekOlmayanNoktaEkle()


        ' The profile map is rebuilt only after the point updates above, so it reflects their
        ' results.
        Call Drafting.ProfileDrawer.RebuildProfileMap()


        ' When the Dr object exists, its dR method runs and ayirimvar is reset to False before the
        ' poles are enumerated.
        If CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get) IsNot Nothing Then
            CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get), ProjectText.TextResources.dR(), CallType.Method)
            ayirimvar = False

            ' Every item returned by Lh must be an ObjLib.Direk, or the loop throws an
            ' InvalidCastException.
            For Each dr As ObjLib.Direk In CallByName(CallByName(ObjLib.AppSession.ActiveDoc1, ProjectText.TextResources.Dr(), CallType.Get), ProjectText.TextResources.Lh(), CallType.Get)

                Dim n = dr.DirekNo


            Next

        End If

    End Sub


End Class
End Namespace
