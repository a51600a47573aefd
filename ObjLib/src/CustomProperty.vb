''' <summary>
''' Holds one grid entry: a name, a value, a type, a category, and read-only and visible flags, all
''' set by the constructor; only Value can be changed afterwards.
''' </summary>
Public Class CustomProperty

    Private nName As String = String.Empty
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' The constructor always overwrites the initial values of both flags.
    ''' </summary>
    Private bVisible As Boolean = False
    Private nValue As Object = Nothing
    ''' <summary>
    ''' Category is stored as Object but is only ever given the String constructor argument, which
    ''' the Category property hands back as a String.
    ''' </summary>
    Private nCategory As Object = Nothing
    Private nAci As AciColor
    Private nType As System.Type

    Public Sub New(ByVal sName As String, ByVal value As Object, ByVal type As System.Type, ByVal Category1 As String, ByVal bReadOnly As Boolean, ByVal bVisible As Boolean)

        Me.nName = sName
        nValue = value
        nType = type
        Me.bReadOnly = bReadOnly
        Me.bVisible = bVisible
        nCategory = Category1

    End Sub

    Public ReadOnly Property Type As System.Type
        Get
            Return nType
        End Get
    End Property

    Public ReadOnly Property [ReadOnly] As Boolean
        Get
            Return bReadOnly
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return nName
        End Get
    End Property

    Public ReadOnly Property Category As String
        Get
            Return nCategory
        End Get
    End Property

    Public ReadOnly Property Visible As Boolean
        Get
            Return bVisible
        End Get
    End Property

    Public Property Value As Object
        Get
            Return nValue
        End Get
        Set(ByVal value As Object)
            nValue = value
        End Set
    End Property

End Class
