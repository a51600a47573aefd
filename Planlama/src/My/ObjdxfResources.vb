Namespace zenrotor.objdxf.My

    ' Placeholder holder: the text behind these names is not in the repository. Each name
    ' returns its own name as a key (the hidden-string placeholder rule).
    Friend Module Resources
        Friend Const MSGBOX_051 As String = "MSGBOX_051"
        Friend Const My_Resources_001 As String = "My_Resources_001"
        Friend Const My_Resources_002 As String = "My_Resources_002"
        Friend Const My_Resources_088 As String = "My_Resources_088"
        Friend Const My_Resources_089 As String = "My_Resources_089"
        Friend Const My_Resources_090 As String = "My_Resources_090"
        Friend Const My_Resources_003 As String = "My_Resources_003"
    End Module
End Namespace
