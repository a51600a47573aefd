' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class dxfattOGRalasels
    ''' <summary>
    ''' Most keys pair with a _yok key, but case differs for Ahsap: appending _yok to Ahsap gives
    ''' Ahsap_yok, which an ordinal comparison does not equal to ahsap_yok.
    ''' </summary>
    Public Shared ReadOnly Property Ahsap As String = "Ahsap"
    Public Shared ReadOnly Property ahsap_yok As String = "ahsap_yok"
    Public Shared ReadOnly Property betonberdart As String = "betonberdart"
    Public Shared ReadOnly Property betonberdart_yok As String = "betonberdart_yok"
    Public Shared ReadOnly Property celik As String = "celik"
    Public Shared ReadOnly Property celik_yok As String = "celik_yok"
    Public Shared ReadOnly Property cubuk As String = "cubuk"
    Public Shared ReadOnly Property cubuk_yok As String = "cubuk_yok"
    ''' <summary>
    ''' These two keys, and metre and metrebeton, have no _yok partner, so code that derives the
    ''' partner of every key finds none for them.
    ''' </summary>
    Public Shared ReadOnly Property direk_muflu_ibaresi As String = "direk_muflu_ibaresi"
    Public Shared ReadOnly Property direkpotans_ibaresi As String = "direkpotans_ibaresi"
    Public Shared ReadOnly Property icbeton As String = "icbeton"
    Public Shared ReadOnly Property icbeton_yok As String = "icbeton_yok"
    Public Shared ReadOnly Property icbetonpike As String = "icbetonpike"
    Public Shared ReadOnly Property icbetonpike_yok As String = "icbetonpike_yok"
    Public Shared ReadOnly Property metre As String = "metre"
    Public Shared ReadOnly Property metrebeton As String = "metrebeton"
End Class
