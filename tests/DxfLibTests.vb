''' <summary>
''' Checks that DecodeMtext drops format codes, turns \P into a newline, reads a \S stack as 1/2 and
''' keeps escaped braces as literal braces.
''' </summary>
Public Class DxfLibTests
    <Fact>
    Public Sub DecodeMtext_DropsFormattingKeepsStackedTextAndBreaksLines()
        Dim reader As New DxfLib.DxfMain()
        Assert.Equal("Hello" & Environment.NewLine & "World 1/2 {x}", reader.DecodeMtext("{\fArial|b1;Hello}\PWorld \S1/2; \{x\}"))
    End Sub
End Class
