' Combines the conductor pull records on a pole into one resultant vector per line group, then
' tests scenarios in which one group at a time is scaled down by a factor tied to its summed field
' 4 while the others keep full weight. The largest scenario result is stored in AciortayVec and
' BileskeVecHam, and its per-group angles and lengths go to vectorList. The caller gets up to
' three of the largest scenario magnitudes, largest first.
Imports Planlama.classplanlama
Namespace Planlama
Partial Public Class Direk_travers_tipleri

    Public Shared Function Get_cer_bileske_tevzi(tip As String) As ObjLib.Vector
        Dim veriler As New List(Of String())
        Dim tevikler As New List(Of Double)

        Dim i As Integer = 0
        ' Each entry of diregebagli_acilar is matched against field 5 of every record, so repeated
        ' entries produce repeated rows.
        For Each hat As String In classplanlama.diregebagli_acilar
            Dim bilesken As Double = 0
            Dim bileskee As Double = 0
            Dim hatlar = hat

            Dim hat_no = 0


            For Each Str0 As String In classplanlama.diregebagli_iletken_aci_ve_cerleri

                ' Fields convert implicitly from text: fields 1 and 2 are scaled by field 3 and
                ' summed, and field 4 is summed into hat_no.
                Dim Str As String() = Str0.Split(";")

                If hatlar = Str(5) Then

                    If Str(5) = hatlar Then

                        Dim sosbun As Double = Str(1)
                        Dim sobun As Double = Str(2)

                        bilesken += (sosbun) * Str(3)
                        bileskee += (sobun) * Str(3)

                        hat_no += Str(4)


                    End If
                End If

            Next

            Dim r As New ObjLib.Vector(bilesken, bileskee, 0)
            Dim dd = r.Lenght
            ' Groups whose pulls cancel to zero length are dropped, and i advances only on a kept
            ' row, so later X values index veriler by position.
            If dd > 0 Then
                veriler.Add({CStr(i), CStr(bilesken), CStr(bileskee), CStr(dd), CStr(hat_no)})

                i += 1
            End If

        Next


        Dim ff As New List(Of List(Of ObjLib.Vector))
        For i1 = 0 To veriler.Count - 1

            Dim l As New List(Of ObjLib.Vector)
            For i2 = 0 To veriler.Count - 1
                ' X holds the row index and Y the weight; only the entry where i2 = i1 is scaled,
                ' and every other entry keeps weight 1.
                Dim hatNoAlani As Integer = veriler(i2)(4)
                Dim k As Double = 1

                If i2 = i1 Then 'burada vektorun azalmasi veya artmasi yapilir.

                    ' Example: hat_no 4 gives k = 0.4, so that group adds 40 percent of its pull;
                    ' below 3 the group is removed.
                    Select Case hatNoAlani
                        Case Is < 3
                            k = 0.00
                        Case 3
                            k = 0.25
                        Case 4
                            k = 0.4
                        Case 5
                            k = 0.5
                        Case Else
                            k = 0.6

                    End Select
                End If

                l.Add(New ObjLib.Vector(i2, 1 * k, 0))


            Next

            ff.Add(l)
        Next


        Dim ttev As New List(Of Double)
        Dim kk As Integer = 0
        Dim maxn As Double = 0
        classplanlama.AciortayVec = New ObjLib.Vector(0, 0, 0)
        classplanlama.BileskeVecHam = New ObjLib.Vector(0, 0, 0)
        For ii = 0 To ff.Count - 1
            Dim sosbunm As Double = 0
            Dim sobunm As Double = 0
            ' With two or fewer groups, ttev stays empty and a zero vector is returned.
            If ff(ii).Count > 2 Then

                For jj = 0 To ff(ii).Count - 1

                    Dim sosbunn = ff(ii)(jj).X
                    Dim sobunn = ff(ii)(jj).Y
                    sosbunm += (veriler(sosbunn)(1)) * sobunn


                    sobunm += (veriler(sosbunn)(2)) * sobunn
                Next



                Dim n As New ObjLib.Vector(sosbunm, sobunm, 0)
                Dim dd As Double = n.Lenght


                ' gk or gL uses Euclidean length and any other tip uses |x| + |y|. Example: (10,0)
                ' at weight 0.4 plus (0,5) and (-3,0) gives (1,5), measured as about 5.10 or 6.
                If tip = UiStrings.gk() Or tip = UiStrings.gL() Then
                Else

                    dd = Math.Abs(sosbunm) + Math.Abs(sobunm)
                End If
                ttev.Add(dd)
                ' The strict comparison keeps the first scenario on ties, and kk stays 0 if no
                ' result exceeds zero.
                If dd > maxn Then
                    maxn = dd
                    kk = ii

                    classplanlama.AciortayVec = New ObjLib.Vector(sosbunm, sobunm, 0)
                    classplanlama.BileskeVecHam = New ObjLib.Vector(sosbunm, sobunm, 0)

                End If


            End If
        Next

        ttev.Sort()
        ttev.Reverse()


        classplanlama.vectorList.Clear()
        For jj = 0 To If(ff.Count > 0, ff(kk).Count, 0) - 1

            Dim sosbunn = ff(kk)(jj).X
            Dim sobunn = ff(kk)(jj).Y


            Dim hatX = veriler(sosbunn)(1)
            Dim hatY = veriler(sosbunn)(2)

            Dim hatVektoru As New ObjLib.Vector(hatX, hatY, 0)

            hatX = (veriler(sosbunn)(1)) * sobunn

            hatY = (veriler(sosbunn)(2)) * sobunn
            Dim oran = sobunn


            hatVektoru.Z = 0
            ' The reduced group stores its scaled length in both Y and Z, so a nonzero Z marks it.
            If oran = 1 Then
                Dim ang = DocumentHost.GetAngle(New ObjLib.Vector(1, 0, 0), hatVektoru)
                classplanlama.vectorList.Add(New ObjLib.Vector(ang, hatVektoru.Lenght, 0))
            Else
                Dim ang = DocumentHost.GetAngle(New ObjLib.Vector(1, 0, 0), hatVektoru)

                classplanlama.vectorList.Add(New ObjLib.Vector(ang, hatVektoru.Lenght * oran, hatVektoru.Lenght * oran))
            End If

        Next
        ' ttev is descending, so X, Y and Z take the largest values, and any that are missing stay
        ' 0.
        Select Case ttev.Count
            Case 0

                Return New ObjLib.Vector(0, 0, 0)
            Case 1
                Return New ObjLib.Vector(ttev(0), 0, 0)

            Case 2
                Return New ObjLib.Vector(ttev(0), ttev(1), 0)

            Case Else
                Return New ObjLib.Vector(ttev(0), ttev(1), ttev(2))
        End Select

    End Function
End Class
End Namespace
