''' <summary>
''' A drawing colour: an ACI index (0 ByBlock, 1-255, 256 ByLayer) or a true colour, with its RGB.
''' The index-to-RGB table is Cad.AciRgb.
''' </summary>
Public Class AciColor

    ''' <summary>
    ''' Ready-made System.Drawing colours; they are not AciColor instances and carry no index.
    ''' </summary>
    Public Shared ReadOnly Black As Color = Drawing.Color.Black
    Public Shared ReadOnly White As Color = Drawing.Color.White

    Public R As Byte
    Public G As Byte
    Public B As Byte
    Public UseTrueColor As Boolean
    ''' <summary>
    ''' Starts at 7. Every constructor except the byte RGB one sets the index through the Index
    ''' setter, which also fills R, G and B from the table.
    ''' </summary>
    Private _index As Short = 7

    ''' <summary>R, G and B under the names the colour list reads (LayerColor).</summary>
    Public ReadOnly Property Red As Byte
        Get
            Return R
        End Get
    End Property
    Public ReadOnly Property Green As Byte
        Get
            Return G
        End Get
    End Property
    Public ReadOnly Property Blue As Byte
        Get
            Return B
        End Get
    End Property

    Public Sub New()
        ' Delegates to the Index setter, so a default colour has index 7, UseTrueColor False and
        ' the RGB of table entry 7.
        Me.New(CShort(7))
    End Sub

    Public Sub New(index As Short)
        Me.Index = index
    End Sub

    Public Sub New(red As Byte, green As Byte, blue As Byte)
        R = red
        G = green
        B = blue
        UseTrueColor = True
        ' Sets the field directly, not through Index, because the setter would replace the exact
        ' RGB with the table's RGB and clear UseTrueColor. The index kept here is only the closest
        ' palette entry.
        _index = NearestAci(red, green, blue)
    End Sub

    Public Sub New(red As Double, green As Double, blue As Double)
        ' Each channel is clamped to 0..1 before scaling, so it always fits a byte. CByte rounds
        ' half to even, so 0.5 gives 127.5, which becomes 128, and 2.0 clamps to 255.
        Me.New(CByte(Math.Max(0, Math.Min(1, red)) * 255), CByte(Math.Max(0, Math.Min(1, green)) * 255), CByte(Math.Max(0, Math.Min(1, blue)) * 255))
    End Sub

    Public Property Index As Short
        Get
            Return _index
        End Get
        Set(value As Short)
            _index = value
            UseTrueColor = False
            ' Only 1..255 are looked up in the table. 0 (ByBlock), 256 (ByLayer) and any other
            ' value keep their index but take the RGB of entry 7. The range test also keeps CByte
            ' from overflowing.
            Dim rgb As Byte() = If(value > 0 AndAlso value < 256, Cad.AciRgb(CByte(value)), Cad.AciRgb(7))
            R = rgb(0)
            G = rgb(1)
            B = rgb(2)
        End Set
    End Property

    Public Shared ReadOnly Property [Default] As AciColor
        Get
            Return New AciColor(CShort(7))
        End Get
    End Property

    Public ReadOnly Property IsByLayer As Boolean
        Get
            Return Not UseTrueColor AndAlso _index = 256
        End Get
    End Property

    Public ReadOnly Property IsByBlock As Boolean
        Get
            Return Not UseTrueColor AndAlso _index = 0
        End Get
    End Property

    Public ReadOnly Property CollectionSiraNo As Integer
        Get
            Return _index
        End Get
    End Property

    Public Property gl_r As Single
        Get
            Return R / 255.0F
        End Get
        Set(value As Single)
            ' Expects 0..1. Changing a channel this way leaves _index and UseTrueColor as they
            ' were.
            R = CByte(value * 255)
        End Set
    End Property

    Public Property gl_g As Single
        Get
            Return G / 255.0F
        End Get
        Set(value As Single)
            G = CByte(value * 255)
        End Set
    End Property

    Public Property gl_b As Single
        Get
            Return B / 255.0F
        End Get
        Set(value As Single)
            B = CByte(value * 255)
        End Set
    End Property

    Public Shared Function FromCadIndex(index As Short) As AciColor
        Return New AciColor(index)
    End Function

    Public Shared Function FromTrueColor(rgb As Integer) As AciColor
        ' Reads a packed 0xRRGGBB integer, ignoring any bits above the low 24. For example,
        ' &HFF8000 gives 255, 128, 0.
        Return New AciColor(CByte((rgb >> 16) And &HFF), CByte((rgb >> 8) And &HFF), CByte(rgb And &HFF))
    End Function

    Public Shared Function FromArgb(red As Integer, green As Integer, blue As Integer) As Color
        Return Drawing.Color.FromArgb(red, green, blue)
    End Function

    Public Shared Function FromArgb(alpha As Integer, red As Integer, green As Integer, blue As Integer) As Color
        Return Drawing.Color.FromArgb(alpha, red, green, blue)
    End Function

    ''' <summary>The ACI index whose RGB is exactly this one, or 0 when none is.</summary>
    Public Function RgbToAci(red As Byte, green As Byte, blue As Byte) As Byte
        ' Scans in index order, so the lowest matching index wins. A result of 0 cannot be told
        ' apart from the ByBlock index.
        For i As Integer = 1 To 255
            Dim rgb As Byte() = Cad.AciRgb(CByte(i))
            If rgb(0) = red AndAlso rgb(1) = green AndAlso rgb(2) = blue Then Return CByte(i)
        Next
        Return 0
    End Function

    Private Shared Function NearestAci(red As Byte, green As Byte, blue As Byte) As Short
        ' The starting value of 7 is replaced on the first pass, since any distance is below
        ' Integer.MaxValue.
        Dim best As Integer = 7
        Dim bestDist As Integer = Integer.MaxValue
        For i As Integer = 1 To 255
            Dim rgb As Byte() = Cad.AciRgb(CByte(i))
            ' Squared RGB distance, at most 3 × 255² = 195075. The strict < keeps the lowest index
            ' when distances tie.
            Dim d As Integer = (CInt(rgb(0)) - red) ^ 2 + (CInt(rgb(1)) - green) ^ 2 + (CInt(rgb(2)) - blue) ^ 2
            If d < bestDist Then
                bestDist = d
                best = i
            End If
        Next
        Return CShort(best)
    End Function

End Class
