' Looks up map points in the active document by identifier, writes span attributes and pole
' records as nested XML through a caller-supplied XmlTextWriter, and strips every pole entity from
' the document's layers. The document collections are reached by late-bound CallByName property
' reads whose names come from ProjectText.TextResources, so member names are only checked at run
' time. The writers only open and close their own wrapper element, so the caller must have the
' writer positioned inside a parent element and must finish the document itself. Option Compare
' Text makes every string comparison here case-insensitive, including the id matches and the pole
' type test.
Option Compare Text
Imports System.Xml
Imports System.Runtime.InteropServices
Imports ObjLib

Namespace EnhProfil
Partial Public Class EnhProfil
    ''' <summary>
    ''' Shared fields hold one value per process, shared by every EnhProfil instance.
    ''' </summary>
    Public Shared TipProje As Object
    Public Shared TraversTertipTipi As TraversTertipTip
    Public Shared DirekTipi As DirekCesitType
    Public Shared Direktasiyicitip As direktasimatip


    ''' <summary>
    ''' Scans the point collection in order and returns the first item whose NoktaEnt.ID matches, or
    ''' Nothing when none does; with duplicate ids the earliest entry wins.
    ''' </summary>
    Public Shared Function getPt(ByVal id As String) As MapNokta
        For Each item As MapNokta In CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.fo(), CallType.Get), ProjectText.TextResources.fP(), CallType.Get)
            If item.NoktaEnt.ID = id Then
                Return item
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Walks the same collection as getPt but matches on the point's own ID rather than its
    ''' NoktaEnt.ID, so the two lookups can return different points for the same id.
    ''' </summary>
    Public Function getPtByID(ByVal id As String) As MapNokta
        For Each item As MapNokta In CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.fo(), CallType.Get), ProjectText.TextResources.fP(), CallType.Get)
            If item.ID = id Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes one wrapper element holding eight children in a fixed order: id, id kind, name, X, Y,
    ''' Z, layer and handle. The numeric arguments reach WriteString through VB's implicit
    ''' conversion to String, which uses the current culture, so 1.5 is written as "1,5" where the
    ''' decimal separator is a comma.
    ''' </summary>
    Private Sub WriteSpanAttributes(ByVal ObjID As String, ByVal ObjIDTipi As Integer, ByVal ObjAdı As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal layer As Integer, ByVal handle As Integer, ByVal xmlWrite As XmlTextWriter)
        xmlWrite.WriteStartElement(ProjectText.TextResources.mD())

        xmlWrite.WriteStartElement(ProjectText.TextResources.lQ())
        xmlWrite.WriteString(ObjID)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteStartElement(ProjectText.TextResources.lq())
        xmlWrite.WriteString(ObjIDTipi)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteStartElement(ProjectText.TextResources.iI())
        xmlWrite.WriteString(ObjAdı)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteStartElement(ProjectText.TextResources.lR())
        xmlWrite.WriteString(X)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteStartElement(ProjectText.TextResources.lr())
        xmlWrite.WriteString(Y)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteStartElement(ProjectText.TextResources.lS())
        xmlWrite.WriteString(Z)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteStartElement(ProjectText.TextResources.ls())
        xmlWrite.WriteString(layer)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteStartElement(ProjectText.TextResources.lT())
        xmlWrite.WriteString(handle)
        xmlWrite.WriteEndElement()

        xmlWrite.WriteEndElement()
    End Sub



    ''' <summary>
    ''' Writes one pole element with one child per field in a fixed order. It also changes the pole:
    ''' empty traverse and cable section fields are filled with the dK() resource before they are
    ''' written.
    ''' </summary>
    Private Sub WritePole(ByVal direk As Direk, ByVal xmlWrite As XmlTextWriter)
        xmlWrite.WriteStartElement(ProjectText.TextResources.eC())

        With direk
            xmlWrite.WriteStartElement(ProjectText.TextResources.gf())
            xmlWrite.WriteString(direk.StartPt.X)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.gG())
            xmlWrite.WriteString(direk.StartPt.Y)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.dm())
            ' Reads the property named by iI() from the pole's TipProje through late binding and
            ' writes its text form.
            xmlWrite.WriteString(CallByName(.TipProje, ProjectText.TextResources.iI(), CallType.Get).ToString)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.lU())
            xmlWrite.WriteString(.SablonEgrisi.Name)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.lV())
            ' A pole type other than the fK() resource is written as is. Otherwise a name is built
            ' from the project type's kind plus the pole length: kind UcgenDirek with DirekBoyu 12
            ' writes md() followed by "12".
            If .DirekTipi <> ProjectText.TextResources.fK() Then
                xmlWrite.WriteString(.DirekTipi)
            Else
                Select Case CallByName(.TipProje, ProjectText.TextResources.Gu(), CallType.Get)
                    Case DirekCesitType.IntegersanAG, DirekCesitType.UcgenDirek, DirekCesitType.PortalDirek
                        xmlWrite.WriteString(ProjectText.TextResources.md() + CStr(.DirekBoyu))
                    ' IntegerSD gets the same prefix as the first group, and any kind not listed
                    ' here writes nothing, which leaves the element empty.
                    Case DirekCesitType.IntegerSD
                        xmlWrite.WriteString(ProjectText.TextResources.md() + CStr(.DirekBoyu))
                    ' Both wooden kinds use the mE() prefix instead of md().
                    Case DirekCesitType.IntegerAhsap, DirekCesitType.AhsapAG
                        xmlWrite.WriteString(ProjectText.TextResources.mE() + CStr(.DirekBoyu))
                End Select
            End If
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.lv())
            xmlWrite.WriteString(.SablonBoyu)
            xmlWrite.WriteEndElement()
            xmlWrite.WriteStartElement(ProjectText.TextResources.lW())
            xmlWrite.WriteString(.SablonBoyuOzel)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.lw())
            xmlWrite.WriteString(.Direktasiyicitip.ToString)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.lX())
            xmlWrite.WriteString(.TraversTertipTipi.ToString)
            xmlWrite.WriteEndElement()

            ' The default is stored back on the pole, so a later write of the same pole sees the
            ' filled value rather than an empty one.
            If .TraversTipi = Nothing Then
                .TraversTipi = ProjectText.TextResources.dK()
            End If
            xmlWrite.WriteStartElement(ProjectText.TextResources.lx())
            xmlWrite.WriteString(.TraversTipi.ToString)
            xmlWrite.WriteEndElement()

            If .TraversTipiOrta = Nothing Then
                .TraversTipiOrta = ProjectText.TextResources.dK()
            End If
            xmlWrite.WriteStartElement(ProjectText.TextResources.lY())
            xmlWrite.WriteString(.TraversTipiOrta.ToString)
            xmlWrite.WriteEndElement()

            If .TraversTipiAlt = Nothing Then
                .TraversTipiAlt = ProjectText.TextResources.dK()
            End If
            xmlWrite.WriteStartElement(ProjectText.TextResources.ly())
            xmlWrite.WriteString(.TraversTipiAlt.ToString)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.lz())
            xmlWrite.WriteString(.izolatorTipi_sol.ToString)
            xmlWrite.WriteEndElement()
            xmlWrite.WriteStartElement(ProjectText.TextResources.Ma())
            xmlWrite.WriteString(.izolatorTipi_orta.ToString)
            xmlWrite.WriteEndElement()
            xmlWrite.WriteStartElement(ProjectText.TextResources.Mb())
            xmlWrite.WriteString(.izolatorTipi_sag.ToString)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.MC())
            xmlWrite.WriteString(.Seksiyoner.ToString)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.MF())
            xmlWrite.WriteString(.TrafoGucu.ToString)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.Mc())
            xmlWrite.WriteString(.YeraltiGecisi.ToString)
            xmlWrite.WriteEndElement()
            ' Same fill-in as for the traverse fields, done before the element is opened so the
            ' value written is never empty.
            If .YeraltiKabloKesiti = Nothing Then .YeraltiKabloKesiti = ProjectText.TextResources.dK()
            xmlWrite.WriteStartElement(ProjectText.TextResources.MD())
            xmlWrite.WriteString(.YeraltiKabloKesiti)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.Md())
            xmlWrite.WriteString(.TemelZeminTip.ToString)
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.ME())
            xmlWrite.WriteString(CStr(.Direk_Tesis_Durumu))
            xmlWrite.WriteEndElement()
            xmlWrite.WriteStartElement(ProjectText.TextResources.[Me]())
            xmlWrite.WriteString(CStr(.Direk_iletken_Tesis_Durumu))
            xmlWrite.WriteEndElement()

            ' These four values come from the pole's SablonEgrisi, the same object whose Name was
            ' written earlier.
            xmlWrite.WriteStartElement(ProjectText.TextResources.[me]())
            xmlWrite.WriteString(.SablonEgrisi.ozelSablon)
            xmlWrite.WriteEndElement()
            xmlWrite.WriteStartElement(ProjectText.TextResources.mF())
            xmlWrite.WriteString(.SablonEgrisi.a_ort)
            xmlWrite.WriteEndElement()
            xmlWrite.WriteStartElement(ProjectText.TextResources.mf())
            xmlWrite.WriteString(.SablonEgrisi.ozel_sicaklik)
            xmlWrite.WriteEndElement()
            xmlWrite.WriteStartElement(ProjectText.TextResources.mG())
            xmlWrite.WriteString(CStr(.SablonEgrisi.iletkenTipi))
            xmlWrite.WriteEndElement()

            xmlWrite.WriteStartElement(ProjectText.TextResources.Mf())
            xmlWrite.WriteString(.KotOteleme)
            xmlWrite.WriteEndElement()

        End With
        ' Closes the pole element opened at the start of the method.
        xmlWrite.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Removes every ENH_Direk entity from every layer of the active document and frees the
    ''' GCHandle behind each one.
    ''' </summary>
    Public Shared Sub direklerisil()

        For Each layer As Layers In CallByName(CallByName(CallByName(AppSession.ActiveDoc1, ProjectText.TextResources.Fu(), CallType.Get), ProjectText.TextResources.FV(), CallType.Get), ProjectText.TextResources.fP(), CallType.Get)
            ' Handles are gathered in a first pass and removed in a second, so the layer
            ' collection is not changed while its For Each is still running.
            Dim directoclist As New ArrayList
            For Each entityPtr As IntPtr In layer.CollectionEntities
                ' Each collection entry is a GCHandle stored as an IntPtr, and its Target is
                ' turned back into the Entity.
                Dim sahne As GCHandle = GCHandle.FromIntPtr(entityPtr)
                Dim ent As Entity = sahne.Target
                Select Case ent.Type

                    Case EntityType.ENH_Direk
                        ' Stores the entity's Handle, which must equal the pointer kept in the
                        ' layer, because the later Remove and Free both rely on it.
                        directoclist.Add(ent.Handle)
                End Select
            Next

            For index = 0 To directoclist.Count - 1
                ' Each removal has its own Try, so one failure does not stop the rest. Errors are
                ' swallowed, and if Remove throws, that handle is not freed.
                Try
                    layer.CollectionEntities.Remove(CType(directoclist.Item(index), IntPtr))
                    Dim gch As GCHandle = GCHandle.FromIntPtr(CType(directoclist.Item(index), IntPtr))
                    ' Freeing comes after removal so the layer never keeps a pointer to a freed
                    ' handle, and the pointer must not be used again afterwards.
                    gch.Free()
                Catch ex As Exception
                End Try
            Next
            directoclist = Nothing
        Next
    End Sub
End Class

End Namespace
