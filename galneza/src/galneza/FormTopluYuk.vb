' Edits the "TopluYukTanim" attribute of the polyline held in secilenEnt. On load, the form sets
' default choices, and degerisle then overwrites them with any values already stored. The OK
' button reads the controls into an EdsHatBagliBilgi and stores it under a new attribute. It then
' refreshes the entity's label and, if the active child form holds a pending block, adds that
' block to the active document. secilenEnt must be set before the form loads.
Imports ObjLib
Namespace galneza
Public Class FormTopluYuk
    ''' <summary>
    ''' Must be assigned before Load, because degerisle reads its Attributes without a null check.
    ''' </summary>
    Public secilenEnt As PolyLineObj

    Private Sub FormTopluYuk_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboTipi.SelectedIndex = 0
        ComboFaz.SelectedIndex = 1
        TextCosq.Text = "0,8"
        ' Diversity is entered as a percentage and stored as a fraction, so this default of 100
        ' becomes 1.
        ComboDiversite.Text = 100
        degerisle()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If secilenEnt IsNot Nothing Then


            ' When no attribute exists yet, a blank EdsHatBagliBilgi is attached, so the block
            ' below always finds one to fill.
            If secilenEnt.Attributes.ContainsKey("TopluYukTanim") = False Then

                Dim yeniattribute As New AttributeStructureShort()
                yeniattribute.Name = "TopluYukTanim"
                Dim hatbilgi As New EdsHatBagliBilgi
                yeniattribute.DefaultValue = hatbilgi
                secilenEnt.Attributes("TopluYukTanim") = yeniattribute
            End If


            If secilenEnt.Attributes.ContainsKey("TopluYukTanim") Then

                Dim hatbilgi As EdsHatBagliBilgi = secilenEnt.Attributes("TopluYukTanim").DefaultValue


                'Yeni attirbute değeri yeniden girilmeli
                secilenEnt.Attributes.Remove("TopluYukTanim")


                ' Empty power fields fall back to 100 before parsing.
                If TextReaktifGuc.Text.Trim = "" Then
                    TextReaktifGuc.Text = "100"
                End If

                If TextAktifGuc.Text.Trim = "" Then
                    TextAktifGuc.Text = "100"
                End If


                hatbilgi.TopluYuk_tipi = ComboTipi.SelectedIndex
                hatbilgi.TopluYuk_Faz = ComboFaz.SelectedIndex
                ' The decimal comma is turned into a dot and read with Val, whatever the culture.
                hatbilgi.TopluYuk_P = Val(TextAktifGuc.Text.Replace(",", "."))
                hatbilgi.TopluYuk_R = Val(TextReaktifGuc.Text.Replace(",", "."))
                ' Divides by 100 to get a fraction, so "85" is stored as 0.85.
                hatbilgi.TopluYuk_diversite = (Val(ComboDiversite.Text.Replace(",", ".")) / 100)

                hatbilgi.TopluYuk_tarifetipi = ComboTarife.SelectedIndex

                Dim attribute As New AttributeStructureShort()
                attribute.Name = "TopluYukTanim"
                attribute.DefaultValue = hatbilgi
                secilenEnt.Attributes("TopluYukTanim") = attribute

                secilenEnt.direk_etiket_guncelle()


            End If
        End If

        ' Any exception here is ignored, and the form still closes.
        Try
            If ObjLib.ActiveDocumentHost.ActiveMainform1.ActiveChildform1.EklenecekBlok IsNot Nothing Then

                Dim ent As ObjLib.BlockInsert = ObjLib.ActiveDocumentHost.ActiveMainform1.ActiveChildform1.EklenecekBlok

                ' Passes the pending block's ID to IdUretici before the document adds the entity.
                ActiveDocumentHost.ActiveMainform1.IdUretici.getlastid(ent.ID)

                ActiveDocumentHost.ActiveDoc1.AddEntity(False)

                ActiveDocumentHost.ActiveDoc1.EntityChanged()
                ActiveDocumentHost.ActiveDoc1.Invalidate()

            End If
        Catch EX As Exception

        End Try
        Close()
    End Sub
    Sub degerisle()
        ' Creates the dictionary if it is missing, so the ContainsKey checks here and in
        ' Button1_Click have a collection to work on.
        If secilenEnt.Attributes Is Nothing Then
            secilenEnt.Attributes = New Dictionary(Of String, ObjLib.AttributeStructureShort)
        End If
        If secilenEnt.Attributes.ContainsKey("TopluYukTanim") Then
            Dim hatbilgi As EdsHatBagliBilgi = secilenEnt.Attributes("TopluYukTanim").DefaultValue
            ComboTipi.SelectedIndex = hatbilgi.TopluYuk_tipi
            ComboFaz.SelectedIndex = hatbilgi.TopluYuk_Faz
            TextAktifGuc.Text = hatbilgi.TopluYuk_P
            TextReaktifGuc.Text = hatbilgi.TopluYuk_R
            ' A stored diversity of 0 is treated as 1, so the field shows 100 rather than 0.
            If hatbilgi.TopluYuk_diversite = 0 Then
                hatbilgi.TopluYuk_diversite = 1

            End If
            ComboDiversite.Text = hatbilgi.TopluYuk_diversite * 100
            ComboTarife.SelectedIndex = hatbilgi.TopluYuk_tarifetipi
        End If
    End Sub
End Class
End Namespace
