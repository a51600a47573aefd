''' <summary>
''' Five status codes, 0 to 4; an unset value is 0, Mevcut.
''' </summary>
Public Enum Kabin_Proje_Durum_Tipi
    Mevcut = 0
    Yeni = 1
    ileride = 2
    tadil_edilen = 3
    modulere_donusen = 4
End Enum
