' Stand-in for SharpKml's KmzFile, which no package registry serves. Only the members that the program
' calls are here: a KMZ file is a zip archive, read through System.IO.Compression.ZipArchive.
Imports System.IO
Imports System.IO.Compression

Namespace SharpKml.Engine

    ''' <summary>
    ''' A KMZ archive opened from a stream. The stream must stay open while files are read.
    ''' </summary>
    Public NotInheritable Class KmzFile
        Implements IDisposable

        Private _zip As ZipArchive

        Private Sub New(ByVal zip As ZipArchive)
            _zip = zip
        End Sub

        ''' <summary>
        ''' Opens the archive in the stream; the caller keeps ownership of the stream.
        ''' </summary>
        Public Shared Function Open(ByVal stream As Stream) As KmzFile
            If stream Is Nothing Then Throw New ArgumentNullException(NameOf(stream))
            Return New KmzFile(New ZipArchive(stream, ZipArchiveMode.Read, True))
        End Function

        ''' <summary>
        ''' The paths of the files in the archive, as stored in it (folders are left out).
        ''' </summary>
        Public ReadOnly Property Files As IEnumerable(Of String)
            Get
                CheckOpen()
                Return _zip.Entries.Where(Function(e) e.Name <> "").Select(Function(e) e.FullName).ToList()
            End Get
        End Property

        ''' <summary>
        ''' The bytes of the file stored under that path, or Nothing when the archive holds none.
        ''' </summary>
        Public Function ReadFile(ByVal path As String) As Byte()
            CheckOpen()
            Dim entry As ZipArchiveEntry = _zip.GetEntry(path)
            If entry Is Nothing Then Return Nothing
            Using s As Stream = entry.Open(), ms As New MemoryStream()
                s.CopyTo(ms)
                Return ms.ToArray()
            End Using
        End Function

        Private Sub CheckOpen()
            If _zip Is Nothing Then Throw New ObjectDisposedException(NameOf(KmzFile))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _zip IsNot Nothing Then
                _zip.Dispose()
                _zip = Nothing
            End If
        End Sub
    End Class

End Namespace
