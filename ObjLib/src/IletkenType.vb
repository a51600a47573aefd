''' <summary>
''' Numbers are explicit and run 0 to 57 without gaps. A new conductor should take the next free
''' number so existing values keep their meaning.
''' </summary>
Public Enum IletkenType

    Rose = 0 ' Alüminyum veya Bakır İletken
    Lily = 1 ' Alüminyum veya Bakır İletken
    Iris = 2 ' Alüminyum veya Bakır İletken
    Pansy = 3 ' Alüminyum veya Bakır İletken
    Popy = 4 ' Alüminyum veya Bakır İletken
    Aster = 5 ' Alüminyum veya Bakır İletken
    Phlox = 6 ' Alüminyum veya Bakır İletken
    Oxlip = 7 ' Alüminyum veya Bakır İletken
    Valerian = 8 ' Alüminyum veya Bakır İletken
    Daisy = 9 ' Alüminyum veya Bakır İletken
    Peony = 10 ' Alüminyum veya Bakır İletken
    Thrush = 11 ' Alüminyum veya Bakır İletken
    Swan = 12 '   ALUMİNYUM TEL
    Swallow = 13 ' ALUMİNYUM TEL
    Sparrow = 14 ' ALUMİNYUM TEL
    Robin = 15 '   ALUMİNYUM TEL
    Rawen = 16 ' Alüminyum veya Bakır İletken
    Quail = 17 ' Alüminyum veya Bakır İletken
    Pigeon = 18 ' Alüminyum veya Bakır İletken
    Waxwing = 19 ' Alüminyum veya Bakır İletken
    Patridge = 20 ' Alüminyum veya Bakır İletken
    Phoebe = 21 '  Çelikten Takviyeli Alüminyum İletken
    Ostrich = 22 ' Çelikten Takviyeli Alüminyum İletken
    Hawk = 23 ' Çelikten Takviyeli Alüminyum İletken
    Drake = 24 ' Çelikten Takviyeli Alüminyum İletken
    Cardinal = 25 ' Çelikten Takviyeli Alüminyum İletken
    Pheasant = 26  ' Çelikten Takviyeli Alüminyum İletken
    ''' <summary>
    ''' The aer_ members, 27 to 53, have no material note, unlike the members above.
    ''' </summary>
    aer_1_16 = 27
    aer_1_25 = 28
    aer_1_35 = 29
    aer_3_16 = 30
    aer_3_25 = 31
    aer_3_35 = 32
    aer_3_50 = 33
    aer_3_70 = 34
    aer_3_120 = 35
    aer_4_16 = 36
    aer_4_25 = 37
    aer_4_35 = 38
    aer_4_50 = 39
    aer_4_70 = 40
    aer_1_16_16 = 41
    aer_3_16_16 = 42
    aer_3_25_16 = 43
    aer_3_35_16 = 44
    aer_3_50_16 = 45
    aer_3_70_16 = 46
    aer_3_95_16 = 47
    aer_3_120_16 = 48
    aer_4_16_16 = 49
    aer_4_25_16 = 50
    aer_4_35_16 = 51
    aer_4_50_16 = 52
    aer_4_70_16 = 53

    ag_cu_yeralti = 54
    ag_al_yeralti = 55
    og_cu_yeralti = 56
    og_al_yeralti = 57
    ' The nine conductors of galneza's impedance tables (cross-section, GMR, diameter)
    Essential_1X25 = 58
    Steel_Aluminyum_Kablo = 59
    Yalıtımli_Ethylen_Propilen_Kablosu = 60
    Yalıtımlı_Kablo = 61
    Izole_KisaPlastikIletken = 62
    Izole_EthylenPropylenIletken = 63
    BasicALproip = 64
    bakir50 = 65
    bakir95 = 66
    AAC16 = 67
    AAC25 = 68
    AAC35 = 69
    AAC50 = 70
    AAC70 = 71
    AAC95 = 72
    AAC120 = 73
    AAC150 = 74
    AAC185 = 75
    AAC210 = 76
    AAC240 = 77
    AAC300 = 78
    AAC400 = 79
    ACSR16 = 80
    ACSR25 = 81
    ACSR35 = 82
    ACSR50 = 83
    ACSR70 = 84
    ACSR95 = 85
    ACSR120 = 86
    ACSR150 = 87
    ACSR185 = 88
    ACSR210 = 89
    ACSR240 = 90
    ACSR300 = 91
    ACSR400 = 92
    ACSR550 = 93
End Enum
