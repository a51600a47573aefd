Namespace Planlama
Partial Public Class FormSablon

    ''' <summary>
    ''' Controls exist only after InitializeComponent; the conductor group starts hidden.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
End Namespace
