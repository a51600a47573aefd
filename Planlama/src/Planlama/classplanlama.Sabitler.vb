' Missing constants of this class. Each holds its own name as a key, except where the name spells
' the value or the code that reads it fixes it (noted beside the value).
Namespace Planlama
Partial Public Class classplanlama
    Public Const Bos As String = "" ' empty
    Public Const PozBaslik As String = "PozBaslik"
    Public Const YevmiyeBaslik As String = "YevmiyeBaslik"
    Public Const sertleri As String = "sertleri"
    Public Const AsilListeBalik As String = "AsilListeBalik"
    Private Const planHarita As String = "planHarita"
    Private Const Add As String = "Add"
    Private Const Enerjili As String = "Enerjili"
    Private Const HatBoru As String = "HatBoru"
    Private Const KanalkablolariAyirici As String = "KanalkablolariAyirici"
    Private Const KesmeAyirma As String = "KesmeAyirma"
    Private Const OgEnerjili As String = "OgEnerjili"
    Private Const buyuksanayici As String = "buyuksanayici"
    Private Const gerilimseviyesi_ As String = "gerilimseviyesi_"
    Private Const ikizBoru As String = "ikizBoru"
    Private Const kablonunIsmi As String = "kablonunIsmi"
    Private Const kablonunTuru As String = "kablonunTuru"
    Private Const kablonunkodu As String = "kablonunkodu"
    Private Const odaklamakutu As String = "odaklamakutu"
    Private Const payandaTalep As String = "payandaTalep"
    Private Const tesisatno As String = "tesisatno"
    Private Const tesisatturu As String = "tesisatturu"
    Private Const topraklamaKablosu As String = "topraklamaKablosu"
    Private Const trafoEnerji As String = "trafoEnerji"
    Private Const tunel As String = "tunel"
    Private Const DXF1içinekstra As String = "DXF1içinekstra"
    Private Const DemetOzdeş As String = "DemetOzdeş"
    Private Const digerdireklayer As String = "digerdireklayer"
    Private Const enerjibloklarınalınmasınıistemiyorum As String = "enerjibloklarınalınmasınıistemiyorum"
    Private Const fiktifmalzemeismi As String = "fiktifmalzemeismi"
    Private Const hesaplanandireklayer As String = "hesaplanandireklayer"
    Private Const hesaplatipiatt As String = "hesaplatipiatt"
    Private Const iletkensayisiatt As String = "iletkensayisiatt"
    Private Const iletkensinifiAtt1 As String = "iletkensinifiAtt1"
    Private Const iletkentipiatt As String = "iletkentipiatt"
    Private Const katalogsec1 As String = "katalogsec1"
    Private Const katalogsection As String = "katalogsection"
    Private Const ApostropF As String = "'" ' apostrophe
    Private Const NoktaliVirgullu As String = ";" ' semicolon
    Private Const backslash As String = "\"
    Private Const bosluk As String = " " ' space
    Private Const kapali_parantez As String = ")" ' closing parenthesis
    Private Const turkceK As String = "turkceK"
    Private Const turkceC As String = "Ç" ' the Turkish C, replaced by C

    ''' <summary>Line type names asked of the document by name.</summary>
    Private NotInheritable Class LineTypes
        Public Const Solid As String = "CONTINUOUS" ' the solid line type's name
    End Class
End Class
End Namespace
