' Numbers 37 members from 1 to 37 without gaps or repeats. System.ComponentModel is imported for
' the DescriptionAttribute, which gives each of the first 21 a readable label; the members from 22
' on carry none.
Imports System.ComponentModel
''' <summary>
''' No member is 0, so an unset EnhTipProje has no name or description, and ToString yields "0".
''' </summary>
Public Enum EnhTipProje
    <Description("3AWG Agac Mesnet İzolatör")>
    Swallow_Agac_1_devre = 1
    <Description("3AWG 1 Devre SBA Mesnet İzolatör")>
    Swallow_Beton_1_devre_mesnet = 2

    <Description("3AWG 1 Devre SBA zincir İzolatör")>
    Swallow_Beton_1_devre_zincir = 3
    <Description("3AWG 1 Devre Boyalı kaynaklı Demir Mesnet İzolatör")>
    Swallow_Demir_1_devre_mesnet = 4
    <Description("3AWG 1 Devre Boyalı kaynaklı Demir Askı Zincir İzolatör")>
    Swallow_Demir_1_devre_zincir = 5

    <Description("AWG 1/0 1 Devre SBA mesnet İzolatör")>
    Raven_Beton_1_devre_mesnet = 6
    <Description("AWG 1/0 1 Devre SBA zincir İzolatör")>
    Raven_Beton_1_devre_zincir = 7
    <Description("AWG 1/0 1 Devre Demir mesnet İzolatör kaynaklı")>
    Raven_Demir_1_devre_mesnet_kaynakli = 8

    <Description("AWG 3/0 1 Devre Galvaniz zincir İzolatör")>
    Pigeon_Galvaniz_1_devre_zincir = 9
    <Description("AWG 3/0 1 Devre Beton zincir İzolatör")>
    Pigeon_Beton_1_devre_zincir = 10
    <Description("AWG 3/0 2 Devre Beton zincir İzolatör")>
    Pigeon_Beton_2_devre_zincir = 11
    <Description("AWG 3/0 2 Devre Galvaniz zincir İzolatör")>
    Pigeon_Galvaniz_2_devre_zincir = 12
    <Description("AWG 3/0 4 Devre Galvaniz zincir İzolatör")>
    Pigeon_Galvaniz_4_devre_zincir = 13
    <Description("AWG 3/0 6 Devre Galvaniz zincir İzolatör")>
    Pigeon_Galvaniz_6_devre_zincir = 14
    <Description("3x477 2 Devre Galvaniz zincir İzolatör")>
    Hawk_Galvaniz_2_devre_zincir = 15
    <Description("3x477 4 Devre Galvaniz zincir İzolatör")>
    Hawk_Galvaniz_4_devre_zincir = 16
    <Description("3x477 2 Devre Beton Çam zincir İzolatör")>
    Hawk_Beton_2_devre_zincir_cam = 17
    <Description("3x477 2 Devre Beton Fıçı zincir İzolatör")>
    Hawk_Beton_2_devre_zincir_Fici = 18
    ''' <summary>
    ''' Values 19 to 21 add Raven and Hawk members after the later Hawk ones, so numeric order does
    ''' not follow the name groups above.
    ''' </summary>
    <Description("AWG 1/0 1 Devre Demir zincir İzolatör")>
    Raven_Demir_1_devre_zincir = 19
    <Description("AWG 1/0 2 Devre Demir zincir İzolatör")>
    Raven_Demir_2_devre_zincir = 20
    <Description("3x477 1 Devre Beton zincir İzolatör")>
    Hawk_Beton_1_devre_zincir = 21
    ''' <summary>
    ''' From here on, a reflection lookup of DescriptionAttribute finds nothing, so any label for
    ''' values 22 to 37 has to come from elsewhere, such as the member name.
    ''' </summary>
    TipProje_34_5_3AWG_Mesnet_1devre_demir = 22
    nötr = 23
    tek_yön = 24
    Aldatjant_KısaKola_Bakıyorsa = 25
    MBoru = 26
    MBoru_Takviye = 27
    LBoru_MBoru = 28
    LBoru_MBoru_Takviye = 29
    Bom = 30
    Bom_Takviye = 31
    MesnetdaAG = 32
    IstasyonAG = 33
    SigortalıPanoAG = 34
    PanoAG = 35
    AydinlatmaAG = 36

    toz = 37
End Enum
