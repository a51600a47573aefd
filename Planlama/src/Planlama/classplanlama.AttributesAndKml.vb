' Writes the entities of one layer as KML Placemark fragments, and passes attribute setup and
' update for polylines and block inserts on to EntityExporter. The KML routine reads a coordinate
' transform object and two round-off divisors from the active main form once. It then walks the
' layer's entity handles and turns each polyline, line or block insert into one Placemark. Every
' vertex goes through the same scaling formula. No KML header or closing document tag is written
' here, so the caller must wrap the output in those.
Imports ObjLib
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.IO
Imports System.Runtime.InteropServices
Imports WeifenLuo.WinFormsUI.Docking
Imports App.Symbols
Namespace Planlama
Partial Public Class classplanlama
    ''' <summary>
    ''' Hands the polyline to EntityExporter unchanged; this class keeps no attribute state of its
    ''' own for it.
    ''' </summary>
    Public Sub AttributeEkleiletkene(ByVal obj1 As PolyLineObj)
        EntityExporter.ApplyConductorAttributes(obj1)
    End Sub
    Public Sub AttributeEkleSembole(ByVal obj1 As BlockInsert)
        EntityExporter.InitializeAttributes(obj1)
    End Sub
    ''' <summary>
    ''' The StreamWriter is neither opened nor closed here; output is appended at its current
    ''' position. Entity types other than PolyLine, Line and Insert produce no output.
    ''' </summary>
    Public Shared Sub SaveMapCoordtoKML(ByVal afile As StreamWriter, ByVal layer1 As Layers)
        ' These three values are read once, before the loop, and reused for every vertex. They are
        ' late-bound Objects, so the arithmetic below is resolved at run time.
        Dim coordinatetransform1 As Object = CallByName(CallByName(DocumentHost.ActiveMainform1, "", CallType.Get), "CoordinateTransform1", CallType.Get)
        Dim roundOffSetX As Object = CallByName(CallByName(DocumentHost.ActiveMainform1, "", CallType.Get), "RoundOffSetX", CallType.Get)
        Dim roundOffSetY As Object = CallByName(CallByName(DocumentHost.ActiveMainform1, "", CallType.Get), "RoundOffSetY", CallType.Get)
        ' The collection stores GCHandle pointers rather than entities, so each one is turned back
        ' into its managed target before its type is checked.
        For Each Handleptr As IntPtr In layer1.CollectionEntities
            Dim Handle0 As GCHandle = GCHandle.FromIntPtr(Handleptr)
            Dim AnEntity As ObjLib.Entity = CType(Handle0.Target, ObjLib.Entity)

            Select Case AnEntity.Type
                Case EntityType.PolyLine

                    Dim obj As PolyLineObj = CType(AnEntity, PolyLineObj)
                    afile.WriteLine("<Placemark>")
                    ' The colour is written in KML's aabbggrr order, so ffffffff is opaque white;
                    ' fill 0 keeps the shape as an unfilled outline.
                    afile.WriteLine("   <Style><LineStyle><color>ffffffff</color></LineStyle><PolyStyle><fill>0</fill></PolyStyle></Style>")
                    afile.WriteLine("   <LineString>")
                    afile.WriteLine("   <altitudeMode>relativeToGround</altitudeMode>")
                    afile.WriteLine("   <coordinates>")
                    ' Vertices are written in stored order, one per output line; an empty point
                    ' list yields an empty coordinates element.
                    For i As Integer = 0 To obj.Points.Count - 1
                        Dim a_KMLString As String = "        "
                        With obj.Points(i).Location
                            Dim xx As Object
                            Dim yy As Object
                            Dim zz As Double
                            ' Example: X = 3000000000, roundOffSetX = 10 and a transform value of
                            ' 200000000 give (300000000 + 200000000) / 100000000 = 5.
                            xx = (((.X / roundOffSetX) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                            yy = (((.Y / roundOffSetY) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                            zz = .Z

                            ' The Replace calls turn a comma decimal separator from the current
                            ' culture into a dot. This keeps the comma free as KML's separator
                            ' between longitude, latitude and altitude.
                            a_KMLString = xx.ToString.Replace(",", ".") + "," + yy.ToString.Replace(",", ".") + "," + zz.ToString.Replace(",", ".") + " "

                        End With
                        afile.WriteLine("     " + a_KMLString)
                    Next
                    afile.WriteLine("   </coordinates>")
                    afile.WriteLine(" </LineString>")
                    afile.WriteLine("</Placemark>")

                ' A plain line becomes a two-point LineString running from start to end, styled
                ' the same way as polylines.
                Case EntityType.Line
                    Dim lineObj As Line = CType(AnEntity, Line)
                    afile.WriteLine("<Placemark>")
                    afile.WriteLine("   <Style><LineStyle><color>ffffffff</color></LineStyle><PolyStyle><fill>0</fill></PolyStyle></Style>")
                    afile.WriteLine("   <LineString>")
                    afile.WriteLine("   <altitudeMode>relativeToGround</altitudeMode>")
                    afile.WriteLine("   <coordinates>")
                    Dim a_KMLString As String = "        "
                    Dim xx As Object
                    Dim yy As Object
                    Dim zz As Double
                    With lineObj.StartPt
                        xx = (((.X / roundOffSetX) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                        yy = (((.Y / roundOffSetY) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                        zz = .Z

                        a_KMLString = xx.ToString.Replace(",", ".") + "," + yy.ToString.Replace(",", ".") + "," + zz.ToString.Replace(",", ".") + " "
                    End With
                    afile.WriteLine("     " + a_KMLString)
                    With lineObj.EndPt
                        xx = (((.X / roundOffSetX) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                        yy = (((.Y / roundOffSetY) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                        zz = .Z

                        a_KMLString = xx.ToString.Replace(",", ".") + "," + yy.ToString.Replace(",", ".") + "," + zz.ToString.Replace(",", ".") + " "
                    End With
                    afile.WriteLine("     " + a_KMLString)
                    afile.WriteLine("   </coordinates>")
                    afile.WriteLine(" </LineString>")
                    afile.WriteLine("</Placemark>")

                Case EntityType.Insert
                    Dim biobj As BlockInsert = CType(AnEntity, BlockInsert)
                    Dim a_name As String = "        "
                    ' Only the first attribute is examined, because of the Exit For. If its
                    ' default value has a second line after a newline, that line becomes the
                    ' placemark name. Otherwise the name stays as eight spaces.
                    If biobj.Attributes IsNot Nothing Then
                        For i As Integer = 0 To biobj.Attributes.Count - 1
                            Dim firstString() As String = biobj.Attributes(i).DefaultValue.Split(New String() {vbNewLine}, StringSplitOptions.None)
                            Dim firstStringProp As String = firstString(0)

                            If firstString.Count > 1 Then
                                a_name = firstString(1)
                            End If
                            Exit For
                        Next
                    End If
                    afile.WriteLine("<Placemark>")
                    ' SecurityElement.Escape replaces XML special characters such as < and & so
                    ' that attribute text cannot break the element.
                    afile.WriteLine("   <name>" + System.Security.SecurityElement.Escape(a_name) + "</name>")
                    afile.WriteLine("   <LineString>")
                    afile.WriteLine("" + biobj.blok1.Name + "")
                    afile.WriteLine("")
                    afile.WriteLine("")
                    afile.WriteLine("" + biobj.blok1.Name + "")
                    afile.WriteLine("")
                    afile.WriteLine("")
                    afile.WriteLine("")
                    afile.WriteLine("")
                    afile.WriteLine("   <coordinates>")
                    Dim a_KMLString As String = "        "
                    Dim xx As Object
                    Dim yy As Object
                    Dim zz As Double
                    ' A block insert is placed at a single coordinate, its origin, scaled with the
                    ' same formula as the line vertices.
                    With biobj.Origin
                        xx = (((.X / roundOffSetX) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                        yy = (((.Y / roundOffSetY) + CallByName(coordinatetransform1, "", CallType.Get)) / 100000000)
                        zz = .Z

                        a_KMLString = xx.ToString.Replace(",", ".") + "," + yy.ToString.Replace(",", ".") + "," + zz.ToString.Replace(",", ".") + " "
                    End With
                    afile.WriteLine("     " + a_KMLString)
                    afile.WriteLine("   </coordinates>")
                    afile.WriteLine("")
                    afile.WriteLine("</Placemark>")
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Sends the class's secilenSembolProp value together with the insert to EntityExporter, so
    ''' that value must be set before this is called.
    ''' </summary>
    Public Sub AttributeGuncelleSembole(ByVal blockinsert1 As BlockInsert)
        EntityExporter.UpdatePoleBlock(secilenSembolProp, blockinsert1)

    End Sub

End Class
End Namespace
