''' <summary>
''' Reads the points of a LAS (LiDAR) file: the public header, then one record per point. X, Y and Z
''' are scaled and offset as the header says; colour (point formats 2, 3, 5, 7, 8, 10) is 0..1.
''' </summary>
Public Class LasReader

    Private ReadOnly stream As IO.FileStream
    Private ReadOnly reader As IO.BinaryReader
    Private ReadOnly recordLength As Integer
    ''' <summary>
    ''' Byte position of the red channel within each point record, or -1 for point formats without
    ''' colour.
    ''' </summary>
    Private ReadOnly colorOffset As Integer
    Private ReadOnly scale(2) As Double
    Private ReadOnly offset(2) As Double
    Private index As Long

    Public ReadOnly NumberOfPoints As Long
    Public ReadOnly MinX, MinY, MinZ, MaxX, MaxY, MaxZ As Double
    Public CurrentPoint As LasPoint

    Public Sub New(fileName As String)
        stream = New IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
        reader = New IO.BinaryReader(stream)
        ' The first four bytes must be the LAS signature; anything else stops construction before
        ' further header bytes are read.
        If New String(reader.ReadChars(4)) <> "LASF" Then Throw New IO.InvalidDataException(fileName)
        ' LAS header layout: byte 96 holds the offset of the first point record, and byte 104
        ' holds the point format, followed by the record length and the legacy 32-bit point count.
        stream.Position = 96
        Dim pointOffset As UInteger = reader.ReadUInt32()
        stream.Position = 104
        ' The mask keeps the low six bits, so the format number is read correctly even when the
        ' top two bits of that byte are set.
        Dim format As Integer = reader.ReadByte() And &H3F
        recordLength = reader.ReadUInt16()
        NumberOfPoints = reader.ReadUInt32()
        Select Case format
            ' Format 2 has 20 bytes before RGB; formats 3 and 5 add an 8-byte GPS time (28);
            ' formats 7, 8 and 10 have a 30-byte core.
            Case 2 : colorOffset = 20
            Case 3, 5 : colorOffset = 28
            Case 7, 8, 10 : colorOffset = 30
            Case Else : colorOffset = -1
        End Select
        ' Byte 131 starts the X, Y, Z scale factors. The offsets follow, then the bounds as
        ' max/min pairs, max first, in X, Y, Z order.
        stream.Position = 131
        For i As Integer = 0 To 2 : scale(i) = reader.ReadDouble() : Next
        For i As Integer = 0 To 2 : offset(i) = reader.ReadDouble() : Next
        MaxX = reader.ReadDouble() : MinX = reader.ReadDouble()
        MaxY = reader.ReadDouble() : MinY = reader.ReadDouble()
        MaxZ = reader.ReadDouble() : MinZ = reader.ReadDouble()
        ' A legacy count of 0 means the 64-bit count at byte 247 is read instead. That happens
        ' only when the file is at least 255 bytes long, so all eight bytes exist.
        If NumberOfPoints = 0 AndAlso stream.Length >= 255 Then
            stream.Position = 247
            NumberOfPoints = CLng(reader.ReadUInt64())
        End If
        stream.Position = pointOffset
    End Sub

    Public Function MoveToNextPoint() As Boolean
        ' Stops after the header count, or at a short final read. Either way CurrentPoint keeps
        ' the last complete point, and index grows only for full records.
        If index >= NumberOfPoints Then Return False
        Dim record() As Byte = reader.ReadBytes(recordLength)
        If record.Length < recordLength Then Return False
        index += 1
        Dim p As LasPoint
        ' Raw integers are scaled, then offset. For example, raw 12345 with scale 0.01 and offset
        ' 500000 gives 500123.45.
        p.X = BitConverter.ToInt32(record, 0) * scale(0) + offset(0)
        p.Y = BitConverter.ToInt32(record, 4) * scale(1) + offset(1)
        p.Z = BitConverter.ToInt32(record, 8) * scale(2) + offset(2)
        If colorOffset >= 0 Then
            ' Each 16-bit channel is divided by 65535, so 65535 gives 1.0; a file storing 8-bit
            ' values gives 255/65535 ≈ 0.0039.
            p.color = New Vector(BitConverter.ToUInt16(record, colorOffset) / 65535.0, BitConverter.ToUInt16(record, colorOffset + 2) / 65535.0, BitConverter.ToUInt16(record, colorOffset + 4) / 65535.0)
        Else
            ' Points without colour come out white.
            p.color = New Vector(1, 1, 1)
        End If
        CurrentPoint = p
        Return True
    End Function

    Public Sub Close()
        ' Closing the BinaryReader also closes the FileStream it wraps.
        reader.Close()
    End Sub
End Class

Public Structure LasPoint
    Public X As Double
    Public Y As Double
    Public Z As Double
    Public color As Vector
End Structure
