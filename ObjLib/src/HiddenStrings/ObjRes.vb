' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Public NotInheritable Class ObjRes
    ''' <summary>
    ''' Each shared read-only value is set once by its initializer and equals its member name, so
    ''' renaming a member without its string changes the key callers get.
    ''' </summary>
    Public Shared ReadOnly Property kI_34 As String = "kI_34"
    Public Shared ReadOnly Property KISALTMA_OR As String = "KISALTMA_OR"
    Public Shared ReadOnly Property m_yovm As String = "m_yovm"
    ''' <summary>
    ''' The OBJ_ numbers skip 60 to 75, 80 and 82, so these keys cannot be built in a loop over a
    ''' range.
    ''' </summary>
    Public Shared ReadOnly Property OBJ_59 As String = "OBJ_59"
    Public Shared ReadOnly Property OBJ_76 As String = "OBJ_76"
    Public Shared ReadOnly Property OBJ_77 As String = "OBJ_77"
    Public Shared ReadOnly Property OBJ_78 As String = "OBJ_78"
    Public Shared ReadOnly Property OBJ_79 As String = "OBJ_79"
    Public Shared ReadOnly Property OBJ_81 As String = "OBJ_81"
    Public Shared ReadOnly Property OBJ_83 As String = "OBJ_83"
    Public Shared ReadOnly Property OBJ_84 As String = "OBJ_84"
    Public Shared ReadOnly Property OBJ_85 As String = "OBJ_85"
    Public Shared ReadOnly Property R_RailPinCiftli As String = "R_RailPinCiftli"
    Public Shared ReadOnly Property TESISDURUMU_31 As String = "TESISDURUMU_31"
    Public Shared ReadOnly Property TESISDURUMU_33 As String = "TESISDURUMU_33"
    Public Shared ReadOnly Property wOBJ_027 As String = "wOBJ_027"
End Class
