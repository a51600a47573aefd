' Converts pole symbols placed on the planning drawing into profile pole objects for the active
' profile document. A single shared method walks every layer's entity handles and keeps block
' inserts tagged as planning poles of two accepted kinds. It then matches each insert's shifted
' origin against the profile's level points by X and Y. For a match it builds an ObjLib.Direk from
' the insert's attributes, the shared tip-project and template collections and the profile's
' current drawing settings, then registers it through a GCHandle on that layer. Missing attributes
' are written back onto the insert with defaults, so a run changes the source blocks, and Option
' Compare Text makes every string equality below case-insensitive.
Option Compare Text
Imports System.Math
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports ObjLib
Imports ProjectText

Namespace EnhProfil
    Partial Public Class EnhProfil
        ''' <summary>
        ''' Document, main form and profile members are reached late-bound through CallByName with
        ''' names taken from TextResources, so a renamed member only fails at run time. Nothing
        ''' happens unless a profile object exists and has level points.
        ''' </summary>
        Public Shared Sub direkleri_Planlamadan_Getir()
            ' Without a profile object the method shows a message and exits; the same lookup is
            ' repeated next to get a typed reference.
            If CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get) Is Nothing Then MsgBox(TextResources.Lz) : Exit Sub
            Dim proj As ENH_profil = CType(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), ENH_profil)
            ' With no level points there is nothing to match inserts against, so the whole scan is
            ' skipped.
            If proj.KotPtler IsNot Nothing Then
                ' p is read once and added to every insert origin further down, moving it into the
                ' frame of the points' utm values; an origin of (100, 200) with p of (500000,
                ' 4000000) gives (500100, 4000200).
                Dim p = CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.Li, CallType.Get), TextResources.LJ, CallType.Get)
                ' This late-bound method call on the main form runs once, before any entity is
                ' examined.
                CallByName(CallByName(CallByName(AppSession.ActiveMainform1, TextResources.dV, CallType.Get), TextResources.mg, CallType.Get), TextResources.lA, CallType.Method)
                ' Every layer of the document is scanned, not only the current one.
                For Each l As ObjLib.Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Fu, CallType.Get), TextResources.FV, CallType.Get), TextResources.fP, CallType.Get)
                    For Each id As IntPtr In l.CollectionEntities
                        ' Each layer stores entities as IntPtr values of GCHandles; FromIntPtr
                        ' turns one back into a handle and Target yields the entity, the same form
                        ' in which new poles are registered at the end.
                        Dim x As GCHandle = GCHandle.FromIntPtr(id)
                        Dim mEnt As ObjLib.Entity = x.Target
                        ' Only inserts whose alternate type marks a planning pole go further.
                        If mEnt.Type = EntityType.Insert AndAlso mEnt.TypeAlt = EntityType.planlama_direk Then
                            Dim myIns As ObjLib.BlockInsert = CType(mEnt, ObjLib.BlockInsert)
                            ' ba1 selects the insert kind; only the two values tested next are
                            ' handled, and the mI kind gets its own project type, transformer
                            ' power and carrier type below.
                            Dim ba1 As String = myIns.Attributes(TextResources.mH).DefaultValue

                            If ba1 = TextResources.mh Or ba1 = TextResources.mI Then
                                Dim insloc As ObjLib.Vector = myIns.Origin + CType(p, ObjLib.Vector)
                                ' direktasyonsuz works as a skip flag: -1 drops the insert, 0
                                ' keeps it.
                                Dim direktasyonsuz As Integer = 0
                                ' An mi attribute equal to dK marks the insert for skipping.
                                If myIns.Attributes.ContainsKey(TextResources.mi) AndAlso myIns.Attributes(TextResources.mi).DefaultValue = TextResources.dK Then
                                    direktasyonsuz = -1
                                End If
                                ' An mI insert is reset to 0 whenever mi exists, and without mi it
                                ' was already 0, so inserts of that kind are never skipped.
                                If ba1 = TextResources.mI AndAlso myIns.Attributes.ContainsKey(TextResources.mi) Then
                                    direktasyonsuz = 0
                                End If
                                If direktasyonsuz > -1 Then
                                    Dim TipProje As ObjLib.EnhTipProje = Nothing
                                    ' When mi is absent TipProje keeps Nothing, which for an enum
                                    ' is its zero value.
                                    If myIns.Attributes.ContainsKey(TextResources.mi) Then
                                        Dim bastirmayonu As String = myIns.Attributes(TextResources.mi).DefaultValue
                                        If bastirmayonu = TextResources.dK Then
                                            TipProje = ObjLib.EnhTipProje.nötr
                                        Else
                                            ' Val reads the leading number of the text, so "3"
                                            ' gives 3 and non-numeric text gives 0, which is then
                                            ' cast to the enum.
                                            TipProje = CInt(Val(bastirmayonu))
                                        End If
                                    End If

                                    Dim bastirmaCinsi As String = myIns.Attributes(TextResources.mJ).DefaultValue

                                    Dim DirekSablonCinsi As Integer
                                    If myIns.Attributes.ContainsKey(TextResources.mj) Then
                                        DirekSablonCinsi = myIns.Attributes(TextResources.mj).DefaultValue
                                    End If

                                    Dim direkboyu As Double = myIns.Attributes(TextResources.mK).DefaultValue

                                    Dim SablonCinsi As String = myIns.Attributes(TextResources.mk).DefaultValue
                                    ' For mI inserts the type read from mi is replaced:
                                    ' SablonCinsi equal to fU selects the short-arm case, anything
                                    ' else neutral.
                                    If ba1 = TextResources.mI Then
                                        If SablonCinsi = TextResources.fU Then
                                            TipProje = ObjLib.EnhTipProje.Aldatjant_KısaKola_Bakıyorsa
                                        Else
                                            TipProje = ObjLib.EnhTipProje.nötr
                                        End If
                                    End If

                                    ' This first pass, with a 0.1 tolerance on X and Y separately,
                                    ' only decides whether the insert lies on any level point.
                                    Dim direkohne As Boolean = False
                                    For Each k In proj.KotPtler
                                        If Abs(insloc.X - k.utm.X) < 0.1 AndAlso Abs(insloc.Y - k.utm.Y) < 0.1 Then
                                            direkohne = True
                                            Exit For
                                        End If
                                    Next

                                    ' DirekOlmayanNoktaEkle is called without arguments when no
                                    ' point lies within 0.1.
                                    If direkohne = False Then
                                        DirekOlmayanNoktaEkle()
                                    End If

                                    ' The second pass uses a tighter 0.01 tolerance, so an insert
                                    ' 0.05 off a point counts as found above yet builds no pole
                                    ' here; the Exit For at the end means only the first point
                                    ' within tolerance gets one.
                                    For Each k In proj.KotPtler
                                        If Abs(insloc.X - k.utm.X) < 0.01 AndAlso Abs(insloc.Y - k.utm.Y) < 0.01 Then
                                            Dim myDirek As New ObjLib.Direk
                                            With myDirek
                                                ' The pole is placed at the point's Gercek_Coord,
                                                ' not at the insert location or its utm value.
                                                .StartPt.X = k.Gercek_Coord.X
                                                .StartPt.Y = k.Gercek_Coord.Y
                                                ' The enum name, for example nötr, is the key into
                                                ' enhTipProjeCollection; when it is absent only a
                                                ' message is shown and building goes on.
                                                Dim key As String = TipProje.ToString
                                                If enhTipProjeCollection.Contains(key) Then
                                                    myDirek.TipProje = enhTipProjeCollection(key)
                                                Else
                                                    MsgBox(key & TextResources.lt)
                                                End If
                                                Dim BolgeNo As Integer = myIns.Attributes(TextResources.mL).DefaultValue
                                                Dim ozelsablon As String = myIns.Attributes(TextResources.ml).DefaultValue
                                                ' A missing template string is treated as dK,
                                                ' meaning no custom template.
                                                If ozelsablon Is Nothing Then
                                                    ozelsablon = TextResources.dK
                                                End If
                                                If ozelsablon = TextResources.dK Then
                                                    ' Without a custom template, the first template
                                                    ' whose region number and conductor type match is
                                                    ' taken; the conductor type is read late-bound from
                                                    ' the project type, and And evaluates both sides.
                                                    For Each s As ObjLib.Enhsablon In enhSablonCollection
                                                        If s.bolgeno = BolgeNo And s.iletkenTipi = CallByName(myDirek.TipProje, TextResources.dn, CallType.Get) Then
                                                            myDirek.SablonEgrisi = s
                                                            Exit For
                                                        End If
                                                    Next
                                                Else
                                                    ' A custom template is a pipe-separated string that
                                                    ' must hold at least seven fields; field 6 is the
                                                    ' conductor type used for the lookup, and son(6)
                                                    ' throws IndexOutOfRangeException with fewer.
                                                    Dim son() As String = ozelsablon.Split("|"c)
                                                    Dim tip As ObjLib.iletkentip = CInt(son(6))
                                                    For Each s As ObjLib.Enhsablon In enhSablonCollection
                                                        If s.bolgeno = BolgeNo And s.iletkenTipi = tip Then
                                                            myDirek.SablonEgrisi = s
                                                            Exit For
                                                        End If
                                                    Next
                                                    ' Fields 0 to 5 then override the template's custom
                                                    ' name, temperature, max and min parabola, region
                                                    ' number and a_ort; nothing is overridden when no
                                                    ' template matched.
                                                    If myDirek.SablonEgrisi IsNot Nothing Then
                                                    With myDirek.SablonEgrisi
                                                        .ozelSablon = son(0)
                                                        .ozel_sicaklik = son(1)
                                                        .Ozel_MaxParabol = son(2)
                                                        .Ozel_MinParabol = son(3)
                                                        .bolgeno = son(4)
                                                        .a_ort = son(5)
                                                    End With
                                                    End If
                                                End If
                                                ' A missing template only triggers a message naming
                                                ' the pole; the pole is still built and registered.
                                                If myDirek.SablonEgrisi Is Nothing Then
                                                    Dim direkismi As String = CStr(myIns.Attributes(TextResources.mM).DefaultValue)
                                                    MsgBox(direkismi & TextResources.mm)
                                                End If
                                                myDirek.DirekTipi = myIns.Attributes(TextResources.mJ).DefaultValue
                                                Dim tipBastirma = CallByName(myDirek.TipProje, TextResources.iI, CallType.Get)
                                                If tipBastirma = ObjLib.EnhTipProje.nötr OrElse tipBastirma = ObjLib.EnhTipProje.tek_yön Then

                                                End If
                                                myDirek.DirekBoyu = myIns.Attributes(TextResources.mK).DefaultValue
                                                myDirek.SablonBoyuOzel = myIns.Attributes(TextResources.mN).DefaultValue
                                                ' When the template length is not marked custom, it
                                                ' comes from a late-bound member of the project type
                                                ' that receives the pole itself, so TipProje and the
                                                ' fields set above must already be filled in.
                                                If myDirek.SablonBoyuOzel = False Then
                                                    myDirek.SablonBoyu = CallByName(myDirek.TipProje, TextResources.gB, CallType.Get, myDirek)
                                                Else
                                                    myDirek.SablonBoyu = myIns.Attributes(TextResources.mn).DefaultValue
                                                End If

                                                Dim direkozellikFlag As ObjLib.DirekOzellikFlag = 0
                                                ' With a flag attribute, Seksiyoner is reset and set
                                                ' again from its bit, and Kilit sets Kilitli;
                                                ' Seksiyoner and SeksiyonerBoyu are assigned once
                                                ' more further down from their own attributes, and
                                                ' those later values are what remain.
                                                If myIns.Attributes.ContainsKey(TextResources.mO) Then
                                                    direkozellikFlag = CType(myIns.Attributes(TextResources.mO).DefaultValue, ObjLib.DirekOzellikFlag)
                                                    myDirek.Seksiyoner = False
                                                    If direkozellikFlag.HasFlag(ObjLib.DirekOzellikFlag.Kilit) Then
                                                        myDirek.Kilitli = True
                                                    End If
                                                    If direkozellikFlag.HasFlag(ObjLib.DirekOzellikFlag.Seksiyoner) Then
                                                        myDirek.Seksiyoner = True
                                                        myDirek.SeksiyonerBoyu = myIns.Attributes(TextResources.mo).DefaultValue
                                                    End If
                                                End If

                                                ' Val again yields 0 for text that does not start
                                                ' with a number.
                                                myDirek.Direktasiyicitip = Val(myIns.Attributes(TextResources.mj).DefaultValue)
                                                myDirek.TraversTertipTipi = Val(myIns.Attributes(TextResources.mP).DefaultValue)
                                                myDirek.TraversTipi = myIns.Attributes(TextResources.mp).DefaultValue
                                                myDirek.TraversTipiOrta = myIns.Attributes(TextResources.mQ).DefaultValue
                                                myDirek.TraversTipiAlt = myIns.Attributes(TextResources.mq).DefaultValue
                                                myDirek.izolatorTipi_sol = myIns.Attributes(TextResources.mR).DefaultValue
                                                myDirek.izolatorTipi_orta = myIns.Attributes(TextResources.mr).DefaultValue
                                                myDirek.izolatorTipi_sag = myIns.Attributes(TextResources.mS).DefaultValue
                                                myDirek.TemelTipNo = myIns.Attributes(TextResources.ms).DefaultValue
                                                ' Missing attributes are added to the insert with
                                                ' defaults before being read, so the block keeps
                                                ' them after the run: 1.5 here, 400 for transformer
                                                ' power, 1.5, False and False for the branch
                                                ' cross-arm values, and 1 for the tolerance.
                                                If myIns.Attributes.ContainsKey(TextResources.mT) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.mT
                                                    att.DefaultValue = 1.5
                                                    myIns.AddAttribute(att)
                                                End If
                                                myDirek.ayirimMesafe = myIns.Attributes(TextResources.mT).DefaultValue
                                                myDirek.GevsekBag = myIns.Attributes(TextResources.mt).DefaultValue
                                                If myIns.Attributes.ContainsKey(TextResources.mU) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.mU
                                                    att.DefaultValue = 400
                                                    myIns.AddAttribute(att)
                                                End If
                                                myDirek.TrafoGucu = myIns.Attributes(TextResources.mU).DefaultValue
                                                ' mI inserts take transformer power from mu instead,
                                                ' with the value mV mapped to 0, and always get the
                                                ' sheet carrier type, replacing the Val result
                                                ' above.
                                                If ba1 = TextResources.mI Then
                                                    Dim BastirmaYeri = myIns.Attributes(TextResources.mu).DefaultValue
                                                    If BastirmaYeri = TextResources.mV Then
                                                        myDirek.TrafoGucu = 0
                                                    Else
                                                        myDirek.TrafoGucu = myIns.Attributes(TextResources.mu).DefaultValue
                                                    End If
                                                    myDirek.Direktasiyicitip = ObjLib.direktasimatip.Pafta_Aldatjanı
                                                End If

                                                myDirek.YeraltiGecisi = myIns.Attributes(TextResources.mv).DefaultValue
                                                myDirek.YeraltiKabloKesiti = myIns.Attributes(TextResources.mW).DefaultValue
                                                If myIns.Attributes.ContainsKey(TextResources.mw) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.mw
                                                    att.DefaultValue = 1.5
                                                    myIns.AddAttribute(att)
                                                End If
                                                myDirek.BransmanTraversTepe = myIns.Attributes(TextResources.mw).DefaultValue
                                                If myIns.Attributes.ContainsKey(TextResources.mX) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.mX
                                                    att.DefaultValue = False
                                                    myIns.AddAttribute(att)
                                                End If
                                                myDirek.BransmanTravers = myIns.Attributes(TextResources.mX).DefaultValue
                                                If myIns.Attributes.ContainsKey(TextResources.mx) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.mx
                                                    att.DefaultValue = False
                                                    myIns.AddAttribute(att)
                                                End If
                                                myDirek.BransmanTraversTipi = myIns.Attributes(TextResources.mx).DefaultValue
                                                Dim SeksiyonerDurum = myIns.Attributes(TextResources.mY).DefaultValue
                                                ' The text dK is mapped to False; any other value is
                                                ' converted implicitly to Boolean when assigned to
                                                ' Seksiyoner.
                                                If SeksiyonerDurum = TextResources.dK Then
                                                    SeksiyonerDurum = False
                                                End If
                                                myDirek.Seksiyoner = SeksiyonerDurum
                                                myDirek.SeksiyonerTipi = myIns.Attributes(TextResources.my).DefaultValue
                                                myDirek.SeksiyonerBoyu = myIns.Attributes(TextResources.mZ).DefaultValue
                                                myDirek.Direk_Tesis_Durumu = myIns.Attributes(TextResources.mz).DefaultValue
                                                ' The three install-state attributes default to the
                                                ' pole's own install state, so a block lacking them
                                                ' yields cross-arm and conductor states equal to it.
                                                If myIns.Attributes.ContainsKey(TextResources.NA) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.NA
                                                    att.DefaultValue = myDirek.Direk_Tesis_Durumu
                                                    myIns.AddAttribute(att)
                                                End If
                                                If myIns.Attributes.ContainsKey(TextResources.Na) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.Na
                                                    att.DefaultValue = myDirek.Direk_Tesis_Durumu
                                                    myIns.AddAttribute(att)
                                                End If
                                                If myIns.Attributes.ContainsKey(TextResources.NB) = False Then
                                                    Dim att As New ObjLib.AttributeStructureShort
                                                    att.Name = TextResources.NB
                                                    att.DefaultValue = myDirek.Direk_Tesis_Durumu
                                                    myIns.AddAttribute(att)
                                                End If
                                                ' attribueUpdate receives the NA name, the pole's
                                                ' install state and the insert, after all three
                                                ' attributes are known to exist.
                                                attribueUpdate(TextResources.NA, myDirek.Direk_Tesis_Durumu, myIns)
                                                myDirek.Direk_Travers_Tesis_Durumu = myIns.Attributes(TextResources.Na).DefaultValue
                                                myDirek.Direk_iletken_Tesis_Durumu = myIns.Attributes(TextResources.NB).DefaultValue
                                                If Not myIns.Attributes.ContainsKey(TextResources.Nb) Then
                                                    Dim at As New ObjLib.AttributeStructureShort
                                                    at.Name = TextResources.Nb
                                                    at.DefaultValue = 1
                                                    myIns.AddAttribute(at)
                                                End If
                                                myDirek.DirekTraversTolerans = myIns.Attributes(TextResources.Nb).DefaultValue
                                                ' Each pole gets a fresh global ID from AppSession
                                                ' and the profile object's current text style,
                                                ' layer, colour, line type, scale and weight.
                                                myDirek.TemelZeminTip = enhZeminTip.NoVan
                                                myDirek.ID = AppSession.GetGlID()
                                                myDirek.Type = EntityType.ENH_Direk
                                                myDirek.TextObj.TextStyle = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.dX, CallType.Get), TextResources.dx, CallType.Get)
                                                myDirek._Layer = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.MG, CallType.Get)
                                                myDirek._Color = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.Mg, CallType.Get)
                                                myDirek.MyLineType = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.MH, CallType.Get)
                                                myDirek._LineTypeScale = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.Mh, CallType.Get)
                                                myDirek._LineWeight = CallByName(CallByName(AppSession.ActiveDoc1, TextResources.Dr, CallType.Get), TextResources.MI, CallType.Get)
                                                ' regen and BBoxupdate run before registration so
                                                ' the pole's geometry and bounds exist once it joins
                                                ' the layer.
                                                myDirek.regen()
                                                myDirek.BBoxupdate()
                                                ' A GCHandle keeps the pole reachable through its
                                                ' IntPtr; that value is stored on the pole and, when
                                                ' the ID is positive, added to the layer's entity
                                                ' list in the form read at the top of this method.
                                                Dim gc As GCHandle = Nothing
                                                gc = GCHandle.Alloc(myDirek)
                                                myDirek.Handle = GCHandle.ToIntPtr(gc)
                                                If myDirek.ID > 0 Then
                                                    myDirek._Layer.CollectionEntities.Add(GCHandle.ToIntPtr(gc))
                                                End If
                                                ' Setting gc to Nothing only clears the local
                                                ' structure; Free is not called, so the allocated
                                                ' handle stays live.
                                                gc = Nothing
                                                ' This ends the point loop, so each insert yields at
                                                ' most one pole.
                                                Exit For
                                            End With
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        End Sub
    End Class
End Namespace
