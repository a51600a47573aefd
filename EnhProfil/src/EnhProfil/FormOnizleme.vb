' Declares an empty FormOnizleme class in the EnhProfil namespace.
Namespace EnhProfil
Public Class FormOnizleme

End Class
End Namespace
