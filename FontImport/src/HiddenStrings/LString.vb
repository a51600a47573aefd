' Placeholder for a hidden-string table whose data is missing: each member returns its own name as a key.
Namespace FontImport
    ''' <summary>
    ''' Every property here is Shared ReadOnly with an initializer, so it is set once when the class
    ''' is first used and nothing can reassign it afterwards. NotInheritable keeps other classes
    ''' from deriving from this one.
    ''' </summary>
    Public NotInheritable Class LString
        Public Shared ReadOnly Property FontImport_AddFont As String = "FontImport_AddFont"
        Public Shared ReadOnly Property FontImport_Button2_Text As String = "FontImport_Button2_Text"
        ''' <summary>
        ''' FontImport_ButtonAply_Text and FontImport_ButtonApply_Text on the next line are separate
        ''' members with different values, so a caller gets whichever key it names.
        ''' </summary>
        Public Shared ReadOnly Property FontImport_ButtonAply_Text As String = "FontImport_ButtonAply_Text"
        Public Shared ReadOnly Property FontImport_ButtonApply_Text As String = "FontImport_ButtonApply_Text"
        Public Shared ReadOnly Property FontImport_ButtonDelete_Text As String = "FontImport_ButtonDelete_Text"
        Public Shared ReadOnly Property FontImport_ButtonNew_Text As String = "FontImport_ButtonNew_Text"
        Public Shared ReadOnly Property FontImport_ButtonSetCurrent_Text As String = "FontImport_ButtonSetCurrent_Text"
        Public Shared ReadOnly Property FontImport_Category_Change_Apply_Message As String = "FontImport_Category_Change_Apply_Message"
        Public Shared ReadOnly Property FontImport_FontImport_FontImport_Text As String = "FontImport_FontImport_FontImport_Text"
        Public Shared ReadOnly Property FontImport_groupBox1_Text As String = "FontImport_groupBox1_Text"
        ''' <summary>
        ''' The value matches the member name character for character, including its non-ASCII
        ''' letters.
        ''' </summary>
        Public Shared ReadOnly Property FontImport_kopyalandı As String = "FontImport_kopyalandı"
        Public Shared ReadOnly Property FontImport_Label7_Text As String = "FontImport_Label7_Text"
        Public Shared ReadOnly Property FontImport_LabelFontc_Text As String = "FontImport_LabelFontc_Text"
        Public Shared ReadOnly Property FontImport_LabelFontName_Text As String = "FontImport_LabelFontName_Text"
        Public Shared ReadOnly Property FontImport_lblCurrentTextStyle_Text As String = "FontImport_lblCurrentTextStyle_Text"
        Public Shared ReadOnly Property FontImport_MyFontImpor_ As String = "FontImport_MyFontImpor_"
        Public Shared ReadOnly Property FontImport_MyFontImpor_Font_zaten_yüklü_olduğu_görülmüştür As String = "FontImport_MyFontImpor_Font_zaten_yüklü_olduğu_görülmüştür"
        Public Shared ReadOnly Property FontImport_NewInput As String = "FontImport_NewInput"
        Public Shared ReadOnly Property FontImport_Style As String = "FontImport_Style"
        Public Shared ReadOnly Property FontImport_yüklendi_Fontunuz_Font_Dizinine As String = "FontImport_yüklendi_Fontunuz_Font_Dizinine"
        ''' <summary>
        ''' This is the only member without the FontImport_ prefix, so its value does not start with
        ''' that prefix.
        ''' </summary>
        Public Shared ReadOnly Property Global_String As String = "Global_String"
    End Class
End Namespace
