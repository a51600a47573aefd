' Resets the sequence-dependent state of drawing entities for sequence number g, in two passes
' over every model-space layer. The first pass relabels qualifying block inserts through
' CableCalculator.WriteLabel and overwrites their SIRA_NO with C9. The second pass clears energy,
' connection and lumped-load data on qualifying polylines. Both passes select an entity when its
' SIRA_NO equals g or 0, or when it has no SIRA_NO.
Imports System.Runtime.InteropServices
Imports ObjLib

Namespace App.Drawing
Partial Module BlockAttributeUpdater
    Public Sub ResetBlockValues(ByVal g As Integer)
        For Each J As Layers In ActiveDocumentHost.ActiveDoc1.Files.ModelSpace.Layers
            For Each r In J.CollectionEntities
                ' Layer collections hold GCHandle pointers, so each entry is resolved back to its
                ' managed Entity before its type codes are checked.
                Dim A1 As Entity = GCHandle.FromIntPtr(r).Target
                If A1.Type = 9 AndAlso A1.TypeAlt = 761 Then
                    Dim v As BlockInsert = A1
                    Dim v2 As String = CStr(v.Attributes(C3).DefaultValue)
                    Dim v1 As Boolean = False
                    If v.Attributes.ContainsKey("SIRA_NO") Then
                        ' Val yields 0 for non-numeric text. With g = 3, a SIRA_NO of "3", "0" or
                        ' "abc" selects the block, while "5" leaves it untouched.
                        Dim v3 As Integer = CInt(Val(v.Attributes("SIRA_NO").DefaultValue))
                        If v3 = g Or v3 = 0 Then v1 = True
                    Else
                        v1 = True
                    End If

                    If v1 Then
                        CableCalculator.WriteLabel(v, C9)

                        ' The attribute is read, edited and stored back into the dictionary, so
                        ' the new value persists even if the attribute type is a structure.
                        If v.Attributes.ContainsKey("SIRA_NO") Then
                            Dim v4 = v.Attributes("SIRA_NO")
                            v4.DefaultValue = C9
                            v.Attributes("SIRA_NO") = v4
                        End If
                    End If
                End If
            Next
        Next

        For Each J As Layers In ActiveDocumentHost.ActiveDoc1.Files.ModelSpace.Layers
            ' Layers whose upper-cased name matches this pattern keep their pipe state.
            If Not (J.Name.ToUpper Like "EDS_GAZ_QREEL*") Then
                For Each l In J.CollectionEntities
                    Dim A1 As Entity = GCHandle.FromIntPtr(l).Target
                    If A1.Type = 9 Or A1.Type = 3 Then
                        If A1.TypeAlt = 756 Then
                            Dim v As PolyLineObj = A1
                            If v.Attributes.ContainsKey("Info_2") Then
                                Dim vYaz As Boolean = False
                                If v.Attributes.ContainsKey("SIRA_NO") Then
                                    Dim v1 As Integer = CInt(Val(v.Attributes("SIRA_NO").DefaultValue))
                                    If v1 = g Or v1 = 0 Then vYaz = True
                                Else
                                    vYaz = True
                                End If

                                ' Only the energy, connection and lumped-load fields of the Info_2
                                ' record are cleared; its other fields keep their values.
                                If vYaz Then
                                    Dim v2 = v.Attributes("Info_2")
                                    Dim bilgi = CType(v2.DefaultValue, EdsHatBagliBilgi)
                                    bilgi.Enerjili = False
                                    bilgi.BagliTrID = Nothing
                                    bilgi.BagliHatIDler = Nothing
                                    bilgi.EnerjiAldigiHatID = Nothing
                                    bilgi.BagliDirekNo = Nothing

                                    bilgi.TopluYuk_P = Nothing
                                    bilgi.TopluYuk_R = Nothing
                                    bilgi.TopluYuk_Faz = Nothing
                                    bilgi.TopluYuk_diversite = Nothing
                                    ' The edited record goes back into the attribute, and the
                                    ' attribute goes back into the dictionary, the same write-back
                                    ' order as in the block pass.
                                    v2.DefaultValue = bilgi
                                    v.Attributes("Info_2") = v2
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        Next
    End Sub

End Module

End Namespace
