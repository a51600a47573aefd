' Draws a conductor span between two poles on the profile and configures the conductor form for
' it. It first scans every visible, unfrozen layer for a horizontal-axis control polyline that is
' tagged with Ni = mh and has an end within 0.01 of the second pole; if one exists, the line-type
' setup still runs but no span is drawn. Otherwise it builds a two-vertex polyline on a layer
' chosen from the second pole's installation state. It then fills the form's conductor history
' either from the pole's template conductor type or, for underground crossings, from the pole's
' semicolon-packed cable record. Option Compare Text makes the string equality tests here
' case-insensitive.
Option Compare Text

Imports ObjLib.AppSession
Imports ObjLib.ObjectsDesing
Imports System.Windows.Forms
Imports System.Drawing
Imports ObjLib.ObjectsDesing.Layers
Imports System.Math
Imports System.Collections.ObjectModel
Imports ObjLib
Imports ObjLib.clipper.Clipper
Imports ProjectText

Namespace EnhProfil
Partial Public Class EnhProfil
#Region "Kordinatları Al"

#Region "Double Click "
    ''' <summary>
    ''' Every form and document access goes through the shared ActiveMainform1 and ActiveDoc1, so
    ''' the method acts on whichever document and form are currently active.
    ''' </summary>
    Public Shared Sub iletkengonder(ByVal direk0 As Direk, direk1 As Direk)
        Dim nokta0 As Vector = New Vector(direk0.SomeNokta.utm.X, direk0.SomeNokta.utm.Y)
        Dim nokta1 As Vector = New Vector(direk1.SomeNokta.utm.X, direk1.SomeNokta.utm.Y)
        Dim profilKontrolcizgisi As Boolean = False
        For Each lay As Layers In ActiveDoc1.Layers

            If lay.IsVisible = True And lay.isFrozen = False Then
                For Each ptr As IntPtr In lay.CollectionEntities
                    ' Layer entities are stored as GCHandle pointers, so the managed entity is
                    ' recovered from the handle before its type can be checked.
                    Dim handle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.FromIntPtr(ptr)
                    Dim ent As Entity = handle.Target

                    If ent.Type = ObjectType.OBJ_POLYLINE And ent.TypeAlt = PolyLineType.ProfilYatayEksenKontrolCizgisi_756 Then
                        Dim polyXLine As PolyLineObj = ent
                        If polyXLine.Attributes(TextResources.Ni).DefaultValue = TextResources.mh Then
                            Dim p0 As Vector = New Vector(polyXLine.Points(0).Location.X, polyXLine.Points(0).Location.Y)
                            Dim p1 As Vector = New Vector(polyXLine.Points(polyXLine.Points.Count - 1).Location.X, polyXLine.Points(polyXLine.Points.Count - 1).Location.Y)

                            ' Either end of the control line counts as a match, so the line's
                            ' drawing direction does not matter.
                            If (nokta1 - p0).Lenght < 0.01 Or (nokta1 - p1).Lenght < 0.01 Then
                                profilKontrolcizgisi = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                ' Exit For above only leaves the entity loop, so the flag is checked again here to
                ' stop the layer scan as well.
                If profilKontrolcizgisi Then Exit For

            End If
        Next

        Dim tasmasiz As Boolean = True
        Dim uretimtassiz As String = TextResources.nf
        ' An underground crossing turns off the overhang flag and switches the production key to
        ' nG, which later selects the cable branch and the OzelMetre length.
        If direk1.YeraltiGecisi Then
            tasmasiz = False
            uretimtassiz = TextResources.nG
        End If

        Dim egri_tesiskod As String
        ' The form's installation-state selection is set to the second pole's state, and the same
        ' state is passed to the layer lookup.
        ActiveMainform1.Tesis_Durumu_Secim = direk1.Direk_iletken_Tesis_Durumu
        egri_tesiskod = ActiveMainform1.uretimyeriled_houseGetir(TextResources.mh, uretimtassiz, direk1.Direk_iletken_Tesis_Durumu)
        Dim house As Layers = ActiveDoc1.Layers(egri_tesiskod)

        Dim cizgi_tipi As CizgiTipi = ActiveDoc1.LineTypeFromName(1)
        Dim _LineTypeCollection As Collection = OpenLineTypesFromResource()
        ' The nh layer's line type is replaced only when that layer is not hidden and the resource
        ' collection has an entry under the same name; its state is pushed to the undo cache
        ' first, and the line type is regenerated afterwards.
        If ActiveDoc1.Layers(TextResources.nh).Hidden = False Then
            If _LineTypeCollection.Contains(TextResources.nh) Then
                Dim _LineType As Object = _LineTypeCollection(TextResources.nh)
                ActiveDoc1.Layers(TextResources.nh).undoCachePush()
                ActiveDoc1.Layers(TextResources.nh).CurrentLineType = _LineType
                ActiveDoc1.Layers(TextResources.nh).CurrentLineType.regen()
            End If
        End If

        If profilKontrolcizgisi = False Then
            Dim house_direk_obj As Object

            house_direk_obj = ActiveDoc1.Layers(TextResources.fb).Item(TextResources.nI)

            Dim p0 As PolylineVertex
            p0 = New PolylineVertex
            ' Both vertices are shifted by the same vector taken from item nI of layer fb, so the
            ' span length equals the distance between the two poles' UTM points.
            p0.Location = nokta0 - CType(house_direk_obj, Vector)
            Dim p1 As PolylineVertex
            p1 = New PolylineVertex
            p1.Location = nokta1 - CType(house_direk_obj, Vector)

            Dim polyline As PolyLineObj = New PolyLineObj(ObjectType.OBJ_POLYLINE, GetGlID(), {p0, p1}, False, house, New AciColor(256), False, cizgi_tipi)
            If uretimtassiz = TextResources.nG Then
                ' For example, a 40-unit span between poles with SablonBoyu 2 and 3 gets OzelMetre
                ' 45.
                polyline.OzelMetre = (p0.Location - p1.Location).Lenght + direk0.SablonBoyu + direk1.SablonBoyu

            End If
            polyline.BBoxupdate()

            polyline.regen()

            Dim attr As AttributeStructureShort
            attr = New AttributeStructureShort
            attr.Name = TextResources.Ni
            attr.DefaultValue = TextResources.mh
            polyline.AddAttribute(attr)
            attr = New AttributeStructureShort
            attr.Name = TextResources.NJ
            attr.DefaultValue = TextResources.mh
            polyline.AddAttribute(attr)
            attr = New AttributeStructureShort
            attr.Name = TextResources.ni

            If tasmasiz = True Then
                attr.DefaultValue = TextResources.nf
                polyline.AddAttribute(attr)
                ActiveMainform1.UserControl_iletken2.button_iletken_Yap_click()

                Dim iletkenTertibi As String = TextResources.dK
                Dim iletkenTipi As iletkentip = direk1.SablonEgrisi.iletkenTipi


                ' ACSR3x1_4AC and ACSR2x35_5AC have empty cases, so for them the arrangement stays
                ' dK and the combo selection is left unchanged. Any type not listed behaves the
                ' same way.
                Select Case iletkenTipi

                    Case iletkentip.ACCC_otomatik_cizilen
                        ' A single circuit uses a fixed arrangement text. Otherwise the circuit
                        ' count is prefixed to a suffix. The combo item ends with three times the
                        ' circuit count, so TipProje 2 gives 6.
                        If direk1.TipProje = 1 Then
                            iletkenTertibi = TextResources.fx
                        Else
                            iletkenTertibi = direk1.TipProje & TextResources.nj
                        End If
                        ActiveMainform1.UserControl_iletken2.ComboIletkenTertibi.SelectedItem = TextResources.nK & 3 * direk1.TipProje
                    Case iletkentip.ACSR3x1_4AC
                    Case iletkentip.ACSR2x35_5AC
                    Case iletkentip.BUSBAR
                        If direk1.TipProje = 1 Then
                            iletkenTertibi = TextResources.fY
                        Else
                            iletkenTertibi = direk1.TipProje & TextResources.nk
                        End If
                        ActiveMainform1.UserControl_iletken2.ComboIletkenTertibi.SelectedItem = TextResources.nL & 3 * direk1.TipProje
                    Case iletkentip.T3XFLAXFL
                        If direk1.TipProje = 1 Then
                            iletkenTertibi = TextResources.fy
                        Else
                            iletkenTertibi = direk1.TipProje & TextResources.nl
                        End If
                        ActiveMainform1.UserControl_iletken2.ComboIletkenTertibi.SelectedItem = TextResources.nM & 3 * direk1.TipProje
                    Case iletkentip.MANTO
                        If direk1.TipProje = 1 Then
                            iletkenTertibi = TextResources.fz
                        Else
                            iletkenTertibi = direk1.TipProje & TextResources.nm
                        End If
                        ActiveMainform1.UserControl_iletken2.ComboIletkenTertibi.SelectedItem = TextResources.nN & 3 * direk1.TipProje

                End Select

                ' The history is copied into a local, edited, and assigned back below so that the
                ' form receives the new arrangement and loose-binding values.
                Dim iletken_history As iletken_history_type = ActiveMainform1.iletkenhistory_update
                iletken_history.ComboIletkenTertibi = iletkenTertibi
                iletken_history.ComboSebekeTuru = TextResources.mh
                iletken_history.DosemeSekli = TextResources.nf
                ' Loose binding is reset on both the form and the history, and is set again only
                ' when the second pole asks for it.
                ActiveMainform1.CheckGevsekBag_set = False
                iletken_history.CheckGevsekBag = False

                If direk1.GevsekBag = True Then
                    iletken_history.CheckGevsekBag = True
                    ActiveMainform1.CheckGevsekBag_set = True

                End If


                ActiveMainform1.iletkenhistory_update = iletken_history
                ' The tertip setup and the pole label both run on the finished polyline, after its
                ' attributes and the form history are in place.
                ActiveMainform1.Button_TertipAyarla_onProfil(polyline)
                polyline.direk_etiket_ekle(polyline)

            Else
                attr.DefaultValue = TextResources.nG
                polyline.AddAttribute(attr)
                ActiveMainform1.UserControl_iletken2.button_iletken_Yap_click()
                ' The record must hold at least 12 semicolon-separated fields in a fixed order.
                ' Fields 1 and 2 must parse as Boolean, and 5 to 7 as integers. The optional 13th
                ' field gives the circuit count.
                Dim gecis0 As String() = direk1.YeraltiKabloKesiti.Split(";"c)
                Dim gecis As iletken_history_type
                gecis = New iletken_history_type

                gecis.AG2 = gecis0(0)
                gecis.CheckGevsekBag = CBool(gecis0(1))
                gecis.CheckToprak = CBool(gecis0(2))
                gecis.CheckToprakKesit = gecis0(3)
                gecis.ComboCinsi = gecis0(4)
                gecis.ComboKabloAdedi = CInt(gecis0(5))
                gecis.ComboGerilim = CInt(gecis0(6))
                gecis.ComboTesisDurumu = CType(CInt(gecis0(7)), HesaplaTipi)
                gecis.ComboIletkenTertibi = gecis0(8)
                gecis.ComboKabloTipi = gecis0(9)
                gecis.ComboSebekeTuru = gecis0(10)
                gecis.DosemeSekli = gecis0(11)
                If gecis0.Count > 12 Then
                    gecis.ComboDevreAdedi_ = CInt(gecis0(12))


                End If
                Dim iletkenTertibi As String = TextResources.dK
                iletkenTertibi = gecis.ComboIletkenTertibi
                ' The lookup key joins the first tab-separated part of the cable type, the
                ' arrangement, the circuit count, the voltage, the kind and the network type with
                ' the GV separator, and is passed to ComboIletkenTertibi_Sec.
                Dim iletkenKodu As String = (gecis.ComboKabloTipi.Split(vbTab)(0) & TextResources.GV & iletkenTertibi & TextResources.GV) & direk1.TipProje & TextResources.GV & gecis.ComboGerilim & TextResources.GV & gecis.ComboCinsi & TextResources.GV & gecis.ComboSebekeTuru


                ' When there are several circuits, the arrangement text is wrapped with the
                ' circuit count. This happens after the lookup key has already been built.
                If direk1.TipProje > 1 Then
                    iletkenTertibi = direk1.TipProje & TextResources.no & iletkenTertibi & TextResources.eB
                End If

                ActiveMainform1.UserControl_iletken2.ComboIletkenTertibi_Sec(iletkenKodu)
                ' The parsed cable record replaces the form's conductor history before the tertip
                ' setup runs on the polyline.
                ActiveMainform1.iletkenhistory_update = gecis

                ActiveMainform1.Button_TertipAyarla_onProfil(polyline)
                polyline.direk_etiket_ekle(polyline)

            End If
        End If
    End Sub

#End Region

#End Region
End Class
End Namespace
