' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class myLang
    Public NotInheritable Class Metinler
        Public Shared ReadOnly Property ArcYonNoktasi As String = "ArcYonNoktasi"
        Public Shared ReadOnly Property kapaliPolylinePenceresi As String = "kapaliPolylinePenceresi"
        Public Shared ReadOnly Property KatmanTxt As String = "KatmanTxt"
        Public Shared ReadOnly Property OpenGlModu As String = "OpenGlModu"
        Public Shared ReadOnly Property polyline_Alan As String = "polyline_Alan"
        Public Shared ReadOnly Property polyline_line_uzunlugu As String = "polyline_line_uzunlugu"
        Public Shared ReadOnly Property polyline_noktasi As String = "polyline_noktasi"
        Public Shared ReadOnly Property YeniSatirHtml As String = "YeniSatirHtml"
    End Class
End Class
