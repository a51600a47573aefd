''' <summary>
''' Describes one loaded image: its System.Drawing.Image, name and id, plus map-tile fields (zoom,
''' pixel coordinates, tile size, provider, type, EPSG code) and ECW data.
''' </summary>
Public Structure InstalledImageStructure
    Dim imageName As String
    Dim image As System.Drawing.Image
    Dim ID As Integer
    Dim MapImage As Boolean
    Dim zoom As Integer
    Dim PixelCoordX As Long
    Dim PixelCoordY As Long
    Dim TileWidth As Integer
    Dim TileHeight As Integer
    Dim MapProvider As Integer
    Dim MapType As Integer
    Dim Ecw_aux As IntPtr
    Dim Ecw_info As NCSFileViewFileInfo
    Dim epsgcode As Integer
End Structure
