Partial Public Class TextStylesInfo
    ''' <summary>
    ''' Key in FontCollections of the font drawn when a style's own font is not loaded: "DefaultFont"
    ''' when it is there, otherwise "FallbackFont", the same choice SaveFileClass0 makes when it reads
    ''' text styles.
    ''' </summary>
    Public Shared Function getdefaultfont() As String
        If FontCollections.Contains("DefaultFont") Then Return "DefaultFont"
        Return "FallbackFont"
    End Function

    ''' <summary>The style's height (FontSize) under the name a point's label reads it by.</summary>
    Public ReadOnly Property Yukseklik As Single
        Get
            Return FontSize
        End Get
    End Property

    ''' <summary>The style's name under the name FontEdit lists the styles by.</summary>
    Public ReadOnly Property styname As String
        Get
            Return Name
        End Get
    End Property

End Class
