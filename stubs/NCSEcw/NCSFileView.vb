' Stand-in for the ECW/NCS image SDK's file view calls, which no package provides. Only the calls that
' the program makes are here. No ECW/JPEG 2000 decoder is available, so every open reports failure
' (a positive error code, which the callers test for) and no view handle is made.
Imports System.Runtime.InteropServices

Namespace ObjLib

    ''' <summary>
    ''' File information of an opened view: raster size, band count, cell size, origin and the
    ''' datum and projection names. Never filled by this stand-in, since no file opens.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure NCSFileViewFileInfo
        Public nSizeX As UInteger
        Public nSizeY As UInteger
        Public nBands As UShort
        Public fCellIncrementX As Double
        Public fCellIncrementY As Double
        Public fOriginX As Double
        Public fOriginY As Double
        <MarshalAs(UnmanagedType.LPStr)> Public szDatum As String
        <MarshalAs(UnmanagedType.LPStr)> Public szProjection As String
    End Structure

    ''' <summary>
    ''' The SDK's file view calls. Each returns 0 on success and a positive error code otherwise.
    ''' </summary>
    Public NotInheritable Class NCSFileView

        ''' <summary>The error code returned for every call that needs an open view.</summary>
        Public Const FileOpenFailed As Integer = 1

        Private Sub New()
        End Sub

        Public Shared Sub init()
        End Sub

        Public Shared Sub shutdown()
        End Sub

        ''' <summary>
        ''' Always fails: no decoder is available. The handle is left at IntPtr.Zero.
        ''' </summary>
        Public Shared Function open(ByVal fileName As String, ByRef view As IntPtr, ByVal callback As IntPtr) As Integer
            view = IntPtr.Zero
            Return FileOpenFailed
        End Function

        Public Shared Function getFileInfo(ByVal view As IntPtr, ByRef fileInfo As IntPtr) As Integer
            fileInfo = IntPtr.Zero
            Return FileOpenFailed
        End Function

        Public Shared Function read(ByVal view As IntPtr, ByVal nBands As UInteger, ByVal bandList As UInteger(), ByVal topX As Integer, ByVal leftY As Integer, ByVal bottomX As Integer, ByVal rightY As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
            Return FileOpenFailed
        End Function

        Public Shared Function getLineRGB(ByVal view As IntPtr, ByVal line As IntPtr) As Integer
            Return FileOpenFailed
        End Function

        Public Shared Function close(ByVal view As IntPtr, ByVal freeCachedFile As Boolean) As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Leaves the code unset: no datum/projection table comes with this stand-in.
        ''' </summary>
        Public Shared Function getEPSGCode(ByVal datum As String, ByVal projection As String, ByRef epsgCode As Integer) As Integer
            Return FileOpenFailed
        End Function
    End Class

End Namespace
