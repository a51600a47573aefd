Partial Public Class PolyLineObj
    ''' <summary>
    ''' Whether the segment lengths and angles are labelled (the _showlabel flag that drawing reads).
    ''' </summary>
    Public Property ShowLabel As Boolean
        Get
            Return _showlabel
        End Get
        Set(ByVal value As Boolean)
            _showlabel = value
        End Set
    End Property
End Class
