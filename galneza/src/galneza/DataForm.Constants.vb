' Placeholder constants: a key or text whose value is not in the repository holds its own name; a value that the
' name spells or the use fixes is noted beside it.
Namespace galneza
Partial Public Class DataForm
    Private Const layer_TrName As String = "layer_TrName"
    Private Const projectlocationResources As String = "projectlocationResources"
    Private Const split_str As String = "split_str"
    Private Const veritabaniLocationDs40 As String = "veritabaniLocationDs40"
    Private Const veritabanilocationAnalizorMucevher As String = "veritabanilocationAnalizorMucevher"
    Private Const veritabanilocationAnalizorVeri As String = "veritabanilocationAnalizorVeri"
    Private Const yrbikesitler As String = "yrbikesitler"
End Class
End Namespace
