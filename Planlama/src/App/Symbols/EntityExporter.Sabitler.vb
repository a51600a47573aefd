' Missing constants of this class. Each holds its own name as a key, except where the name spells
' the value or the code that reads it fixes it (noted beside the value).
Namespace App.Symbols
Partial Module EntityExporter
    Private Const AYM_SPLITTER As String = "\" ' joins a folder and a file name
    Private Const CONST_AYM_NIRENGI_VARMI As String = "CONST_AYM_NIRENGI_VARMI"
    Private Const CONST_AYM_PARCA_MALZEMELERI As String = "CONST_AYM_PARCA_MALZEMELERI"
    Private Const CONST_AYM_Pa_D_Manyetikpolyester_U_Kapama As String = "CONST_AYM_Pa_D_Manyetikpolyester_U_Kapama"
    Private Const CONST_AYM_XML_FILE_FORMAT As String = ".xml"
    Private Const CONST_AYM_XML_FILE_SABIT_BASLANGIC As String = "CONST_AYM_XML_FILE_SABIT_BASLANGIC"
    Private Const CONST_AYM_XML_INFO2_FILE_FORMAT As String = "CONST_AYM_XML_INFO2_FILE_FORMAT"
    Private Const CONST_AYM_XML_NAME_SPACE As String = "CONST_AYM_XML_NAME_SPACE"
    Private Const VIRGUL As String = "," ' comma
End Module
End Namespace
