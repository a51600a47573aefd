' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class ThirdDocVariables
    ''' <summary>
    ''' Each value is its member's name, not the character the name suggests: BackSlashStr yields
    ''' the twelve letters BackSlashStr, not a backslash, so a path joined with it holds that word.
    ''' </summary>
    Public Shared ReadOnly Property BackSlashStr As String = "BackSlashStr"
    Public Shared ReadOnly Property DimentionDesingstr As String = "DimentionDesingstr"
    Public Shared ReadOnly Property DWG2DXFDefaultPathStr As String = "DWG2DXFDefaultPathStr"
    Public Shared ReadOnly Property DWG2DXFEXEStr As String = "DWG2DXFEXEStr"
    Public Shared ReadOnly Property DWG2DXFRegValueStr As String = "DWG2DXFRegValueStr"
    Public Shared ReadOnly Property DWGStr As String = "DWGStr"
    Public Shared ReadOnly Property DXFStr As String = "DXFStr"
    Public Shared ReadOnly Property LayerDesignstr As String = "LayerDesignstr"
    Public Shared ReadOnly Property LineTypeDesignstr As String = "LineTypeDesignstr"
    Public Shared ReadOnly Property ReplaceAcadVersionStr As String = "ReplaceAcadVersionStr"
    Public Shared ReadOnly Property SembolStr As String = "SembolStr"
    ''' <summary>
    ''' Likewise SpaceStr is the eight-character text SpaceStr; joining "a" and "b" around it gives
    ''' aSpaceStrb, not "a b".
    ''' </summary>
    Public Shared ReadOnly Property SpaceStr As String = "SpaceStr"
    ''' <summary>
    ''' The three Temp keys share the prefix Temp, so a StartsWith("Temp") test matches all three of
    ''' them.
    ''' </summary>
    Public Shared ReadOnly Property TempCopiedFileStr As String = "TempCopiedFileStr"
    Public Shared ReadOnly Property TempFileToTranStr As String = "TempFileToTranStr"
    Public Shared ReadOnly Property TempFolderStr As String = "TempFolderStr"
End Class
