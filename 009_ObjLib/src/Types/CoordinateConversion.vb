''' <summary>
''' The coordinate converter the parts create (007 EntityExporter.3 creates one and calls nothing on
''' it); members are added as their callers need them.
''' </summary>
Public Class CoordinateConversion
End Class
