' Adds up to three marker symbols around this insert. It takes the id and code from the attributes
' of the insert passed in, and reads three flags from this insert's own feature attribute. After
' refreshing the bounding box, each set flag places one symbol through
' direk_topraklama__sembol_ekle, with colour index 32.
Partial Public Class BlockInsert
    Inherits Entity


    Sub direk_ek_semboller_ekle(insertsembol As BlockInsert)
        Dim direkdovizid As Integer = insertsembol.Attributes(ATTRIBUTE_TAGS.DIREK_DOVIZ_ID).DefaultValue
        Dim direKKodu As String = insertsembol.Attributes(ATTRIBUTE_TAGS.DIREK_KODU).DefaultValue
        Dim topraklama As Boolean
        Dim topraklamaIsletme As Boolean
        Dim parafudrTopraklama As Boolean
        ' If the attribute is absent, all three flags stay False and no symbol is added.
        If Attributes.ContainsKey(ATTRIBUTE_TAGS.DIREK_OZELLIK) Then
            Dim direkoz As DirekOzellikFlag = CType(Attributes(ATTRIBUTE_TAGS.DIREK_OZELLIK).DefaultValue, Integer)
            If direkoz.HasFlag(DirekOzellikFlag.ToprakKoruma) Then topraklama = True
            If direkoz.HasFlag(DirekOzellikFlag.ToprakIsletme) Then topraklamaIsletme = True
            If direkoz.HasFlag(DirekOzellikFlag.Parafudr) Then parafudrTopraklama = True
            direkoz.HasFlag(DirekOzellikFlag.Armatur)
        End If

        ' The offsets below read BOundingBox, so it must be refreshed first.
        BBoxupdate()
        If topraklama Then
            ' With a box height of 9, the symbol sits 3 units below Origin, unrotated.
            Dim pos As Vector = Origin - New Vector(0, 1, 0) * Me.BOundingBox.Height / 3
            Dim acı As New Vector(0, 0, 0)
            direk_topraklama__sembol_ekle(pos, acı, ATTR_BLOK_ADLARI.topraklama_sembol, direkdovizid, New AciColor(32S), direKKodu)
        End If
        If topraklamaIsletme Then
            ' Placed left by a third of the height and rotated -90.
            Dim pos As Vector = Origin - New Vector(1, 0, 0) * Me.BOundingBox.Height / 3
            Dim acı As New Vector(0, 0, -90)
            direk_topraklama__sembol_ekle(pos, acı, ATTR_BLOK_ADLARI.topraklama_sembol_2, direkdovizid, New AciColor(32S), direKKodu)
        End If
        If parafudrTopraklama Then
            ' Placed right by half the width and rotated 90.
            Dim pos As Vector = Origin + New Vector(1, 0, 0) * Me.BOundingBox.Width / 2
            Dim acı As New Vector(0, 0, 90)
            direk_topraklama__sembol_ekle(pos, acı, ATTR_BLOK_ADLARI.parafudr_topraklama_sembol, direkdovizid, New AciColor(32S), direKKodu)
        End If

    End Sub
End Class
