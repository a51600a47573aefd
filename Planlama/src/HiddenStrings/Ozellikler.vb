' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace Planlama
    Public NotInheritable Class Özellikler
        ''' <summary>
        ''' Within Özellikler, an unqualified Attribute refers to this nested class rather than
        ''' System.Attribute.
        ''' </summary>
        Public NotInheritable Class Attribute
            Public Shared ReadOnly Property DurumNO As String = "DurumNO"
            Public Shared ReadOnly Property Etiketid As String = "Etiketid"
        End Class
        Public NotInheritable Class Durumlar
            ''' <summary>
            ''' The five Durumlar values are all distinct, so each can be matched by plain equality.
            ''' </summary>
            Public Shared ReadOnly Property Koordinat_Duzenlenecek As String = "Koordinat_Duzenlenecek"
            Public Shared ReadOnly Property Sokulup_cikarilacak As String = "Sokulup_cikarilacak"
            Public Shared ReadOnly Property Yeni_Eklendi As String = "Yeni_Eklendi"
            Public Shared ReadOnly Property Yeni_Eklenecek As String = "Yeni_Eklenecek"
            ''' <summary>
            ''' The dotless ı in this value is not ASCII i, so an ordinal comparison against text
            ''' typed with i fails.
            ''' </summary>
            Public Shared ReadOnly Property Yeni_Yapılacak As String = "Yeni_Yapılacak"
        End Class
        Public NotInheritable Class Genel
            Public Shared ReadOnly Property Normal As String = "Normal"
        End Class
    End Class
End Namespace
