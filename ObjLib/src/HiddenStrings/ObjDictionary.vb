' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class ObjDictionary
    Public Shared ReadOnly Property ObjTxt_EnhSablonLisT As String = "ObjTxt_EnhSablonLisT"
    Public Shared ReadOnly Property Txt_Hawk As String = "Txt_Hawk"
    Public Shared ReadOnly Property Txt_Partridge As String = "Txt_Partridge"
    Public Shared ReadOnly Property Txt_Pigeon As String = "Txt_Pigeon"
    Public Shared ReadOnly Property Txt_Raven As String = "Txt_Raven"
    Public Shared ReadOnly Property Txt_Swallow As String = "Txt_Swallow"
End Class
