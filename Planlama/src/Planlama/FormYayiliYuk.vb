' Declares a class in the Planlama namespace that has no members.
Namespace Planlama
Public Class FormYayiliYuk

End Class
End Namespace
