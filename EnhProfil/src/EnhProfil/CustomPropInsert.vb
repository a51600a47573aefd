' Holds planning-request data for a block insert (demand power, requester and request number) and
' exposes these three values as editable properties grouped under one category, so a property grid
' can show and edit them.
Namespace EnhProfil
Public Class CustomPropInsert

    ''' <summary>
    ''' Public fields, not properties, so a property grid lists only the three attributed properties
    ''' below and these two are set directly by callers.
    ''' </summary>
    Public MyInsert As ObjLib.BlockInsert
    Public [Type] As Long

    Public Sub New()
    End Sub

    <System.ComponentModel.DisplayName("Talep Gücü")> _
     <System.ComponentModel.Category("Planlama")> _
     <System.ComponentModel.DefaultValue("0")> _
     <System.ComponentModel.ReadOnly(False)>
    Public Property TalepGuc() As Double
        Get
            Return _talepGuc
        End Get
        Set(ByVal value As Double)
            _talepGuc = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at zero until the setter runs.
    ''' </summary>
    Private _talepGuc As Double

    <System.ComponentModel.DisplayName("Talep Sahibi")> _
     <System.ComponentModel.Category("Planlama")> _
     <System.ComponentModel.DefaultValue("")> _
     <System.ComponentModel.ReadOnly(False)>
    Public Property TalepSahibi() As String
        Get
            Return _talepSahibi
        End Get
        Set(ByVal value As String)
            _talepSahibi = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until assigned, and the setter stores any string without checks.
    ''' </summary>
    Private _talepSahibi As String

    <System.ComponentModel.DisplayName("Talep Sayı No")> _
     <System.ComponentModel.Category("Planlama")> _
     <System.ComponentModel.DefaultValue("")> _
     <System.ComponentModel.ReadOnly(False)>
    Public Property TalepYaziSayiNo() As String
        Get
            Return _talepYaziSayiNo
        End Get
        Set(ByVal value As String)
            _talepYaziSayiNo = value
        End Set
    End Property
    Private _talepYaziSayiNo As String
End Class
End Namespace
