''' <summary>
''' Value 19 is not used, and the Tr_ members start at 20.
''' </summary>
Public Enum EtiketType
    Yok = 0
    Kesit = 1
    Uzunluk = 2
    DirekNo = 3
    DirekTipi = 4
    TrGucu = 5
    Kilometrik = 6
    Adi = 7
    P = 8
    r = 9
    q = 10
    cosq = 11
    i = 12
    v = 13
    ArmGucu = 14
    KabinTipi = 15
    PrizGucu = 16
    PanoAdi = 17
    PanoGucu = 18
    Tr_v1_v2 = 20
    Tr_dyn = 21
    Tr_uk = 22
    Tr_ur = 23

End Enum

''' <summary>
''' Codes are explicit and not contiguous, and some share a number, so converting a stored number
''' back to a name needs care.
''' </summary>
Public Enum EntityType
    ''' <summary>
    ''' The _yeni members occupy their own range, 111901 to 111917, apart from the older codes
    ''' below.
    ''' </summary>
    Line_yeni = 111901
    Ray_yeni = 111902
    XLine_yeni = 111903
    Point_yeni = 111904
    Text_yeni = 111905
    MText_yeni = 111906
    PolyLine_yeni = 111907
    Leader_yeni = 111908
    Spline_yeni = 111909
    Multiline_yeni = 111910
    Circle_yeni = 111911
    Image_yeni = 111912
    Insert_yeni = 111913
    Dimention_yeni = 111914
    Hatch_yeni = 111915
    Ellipse_yeni = 111916
    Arc_yeni = 111917
    Line = 1
    Ray = 41
    XLine = 42
    PolyLine = 3
    PolyLine2 = 3303
    PolyLine3 = 3304
    PolyLine4 = 3305
    PolyLine5 = 3306
    PolyLine6 = 3307
    MultiLine = 13
    Spline = 14
    ''' <summary>
    ''' Rectangle shares the value 3 with PolyLine, so the value 3 alone cannot tell the two apart.
    ''' </summary>
    Rectangle = 3
    Circle = 4
    Circle2 = 4404
    Arc = 44
    Point = 2
    Point2 = 22
    Point3 = 23
    Hatch = 10
    Hatch2 = 100
    Hatch3 = 101
    [Text] = 7
    Text2 = 7777
    MText = 8
    Attribute = 15
    DimentionLinear = 19
    DimentionAligned = 190
    DimentionRadius = 191
    DimentionDiameter = 192
    DimentionAngular = 193
    Leader = 18
    Table = 11
    Insert = 9
    Insert2 = 9404
    Image = 40
    Image2 = 400
    Solid = 12
    Ellipse = 45
    ENH_Profile = 46
    TransmissionObj = 47
    ENH_Direk = 48
    ENH_Sablon = 49
    ENH_Direk_Listesi = 50
    ENH_AraziSembol = 51
    ENH_Montaj_Listesi = 52
    Duvar = 60
    Pencere = 61
    Kapi = 62
    TesisatPriz = 500
    TesisatKablo = 501
    TesisatPano = 502
    TesisatBuat = 503
    TesisatArmatur = 504
    TesisatOda = 505
    TesisatBaglanti = 506
    ObjGroup = 600
    Camera = 700
    LightPoint = 750
    LightSun = 751
    LightArea = 752
    LightDistance = 753
    LightSpot = 754
    LightIes = 755
    iletken = 756
    harita_olcu = 757
    harita_alan = 758
    ''' <summary>
    ''' harita_parsel is 7580, outside the 756 to 781 run. Within that run, 766 is unused.
    ''' </summary>
    harita_parsel = 7580
    SPATIAL_FILTER = 759
    planlama_iletken = 760
    planlama_direk = 761
    planlama_trafo = 762
    planlama_kabin = 763
    planlama_pano = 764
    enh_guzergah = 765
    planlama_kanal_toprak = 767
    planlama_kanal_tuvanen = 768
    planlama_text_etiket = 769
    planlama_yatay_delgi = 770
    planlama_yon_yatay_delgi = 771
    entity_xdata = 772
    planlama_talep = 773
    planlama_load = 774
    planlama_shont = 775
    planlama_generator = 776
    planlama_ampermetre = 777
    planlama_voltmetre = 778
    ExternalReference = 779
    Salt_icmal_tablosu = 780
    planlama_kofre_iletken_sembol = 781
End Enum
