''' <summary>
''' Plain data holder for an elevation service, with no behaviour of its own.
''' </summary>
Public Class MapElevationClass
    Public Title As String  ' Name for Map Provider
    Public urlformat As String ' URL String
    Public domain As String 'Call domains in URL
    Public apiKey As String 'API key required for provider
    Public apikeyrequired As Boolean
End Class
