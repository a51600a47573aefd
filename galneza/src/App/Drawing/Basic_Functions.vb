' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Module Basic_Functions
    Public Const g_str_AG_ORTAGERILIM As String = "g_str_AG_ORTAGERILIM"
    Public Const g_str_ALCAK_ORTAGERILIM As String = "g_str_ALCAK_ORTAGERILIM"
    Public Const g_str_CIFTDEVRE_ORTAGERILIM As String = "g_str_CIFTDEVRE_ORTAGERILIM"
    Public Const g_str_FazSayisi As String = "g_str_FazSayisi"
    Public Const g_str_arzsonutrafosayisi As String = "g_str_arzsonutrafosayisi"
    Public Const g_str_ayrac As String = "|" ' separator: the line list it trims is then split on "|"
    Public Const g_str_direkustuSCB As String = "g_str_direkustuSCB"
    Public Const g_str_girentek_fazno As String = "g_str_girentek_fazno"
    Public Const g_str_girentek_mes As String = "g_str_girentek_mes"
    Public Const g_str_hucayrac As String = vbTab ' cell separator of rows pasted into a worksheet
    Public Const g_str_kVA As String = "kVA" ' the unit its name spells
    Public Const g_str_kablo_kulgenisligi As String = "g_str_kablo_kulgenisligi"
    Public Const g_str_kablo_uzunluk As String = "g_str_kablo_uzunluk"
    Public Const g_str_kabloltj_kesit As String = "g_str_kabloltj_kesit"
    Public Const g_str_ortadegerilim_kayipOrani As String = "g_str_ortadegerilim_kayipOrani"
    Public Const g_str_ortagerilimGirislen As String = "g_str_ortagerilimGirislen"
    Public Const g_str_ratuygulama As String = "g_str_ratuygulama"
    Public Const g_str_trafo_bara_mes As String = "g_str_trafo_bara_mes"
    Public Const g_str_trafo_giris_gerilim_kesiti As String = "g_str_trafo_giris_gerilim_kesiti"
    Public Const g_str_trafobinasiKabin As String = "g_str_trafobinasiKabin"
    Public Const g_str_trafogirisgerilimortadagerilimkesit As String = "g_str_trafogirisgerilimortadagerilimkesit"
    Public Const g_str_vb_IzAppType As String = "g_str_vb_IzAppType"
    Public Const g_str_vb_SapString As String = "g_str_vb_SapString"
    Public Const g_str_vb_baglioldugukullar As String = "g_str_vb_baglioldugukullar"
    Public Const g_str_vb_bos As String = "" ' boş: the empty value
    Public Const g_str_vb_ebat As String = "g_str_vb_ebat"
    Public Const g_str_vb_enBuyukFiderBilgisi As String = "g_str_vb_enBuyukFiderBilgisi"
    Public Const g_str_vb_hitid As String = "g_str_vb_hitid"
    Public Const g_str_vb_hitnotasyon As String = "g_str_vb_hitnotasyon"
    Public Const g_str_vb_kisciltrafogucu As String = "g_str_vb_kisciltrafogucu"
    Public Const g_str_vb_sintektor As String = "g_str_vb_sintektor"
    Public Const g_str_vb_toplamuzunluk As String = "g_str_vb_toplamuzunluk"
End Module
