Imports ObjLib

Namespace Planlama
''' <summary>
''' A category of a unit-price book: its poz code and name.
''' </summary>
Public Class MalzemeKategoriTip
    Public Pozno As String
    Public Pozadi As String
End Class

''' <summary>
''' A quantity item with the quantities of its duplicates added in.
''' </summary>
Public Class MalzemeToplanmis
    Public PozOrjinal As MetrajPozTip
    Public MetrajMiktari As Double
    Public MetrajMiktari_orjinal As Double
    Public HesaplamaYontemi As HesaplaTipi
End Class

''' <summary>
''' Kinds of rows of the quantity sheet.
''' </summary>
Public Enum excelsatirbilgi
    baslik
    pozana
    pozalt
    altaciklama
    malzeme
    demMontaj
    yazi
    toplam
End Enum

''' <summary>
''' One row of the quantity sheet.
''' </summary>
Public Structure ExcelSatir
    Public HesaplamaTipi As HesaplaTipi
    Public SatirTipi As excelsatirbilgi
    Public pozno As String
    Public MalzemeAdi As String
    Public Miktar As Double
    Public Olcu As String
    Public Malzeme As Double
    Public MalzemeTutari As Double
    Public Montaj As Double
    Public MontajTutari As Double
    Public ToplamKesif As Double
    Public Toplam As Double
End Structure

''' <summary>
''' Which kinds of network objects a database import brings in.
''' </summary>
Public Structure importFiltre
    Public OG_HAT As Boolean
    Public OG_Kabin As Boolean
    Public OG_Trafo As Boolean
    Public OG_Kesici As Boolean
    Public OG_Ayirici As Boolean
    Public OG_MusterekDirek As Boolean
    Public OG_ENHDirek As Boolean
    Public AG_HAT As Boolean
    Public AG_Rekortman As Boolean
    Public AG_Bina As Boolean
    Public AG_Direk As Boolean
End Structure
End Namespace
