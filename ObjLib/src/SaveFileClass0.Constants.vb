Partial Public Class SaveFileClass0

    ''' <summary>
    ''' Ver1DimensionStyle.LeaderArrow holds the ID of the arrow block; these are the IDs that
    ''' DimentionModule.CreateDimArrows gives the four arrow blocks.
    ''' </summary>
    Public Enum Ver1DimensionArrowStyle
        Dot = -34009004
        Slash = -34009003
        Oblique = -34009002
        Arrow = -34009001
    End Enum

    ' The three line types open_linetypes adds to a drawing that brings only one.
    Private Const cizgitipi_text As String = "cizgitipi_text"
    Private Const cizgitipi_centerDotted As String = "cizgitipi_centerDotted"
    Private Const cizgitipi_carpi As String = "cizgitipi_carpi"

End Class
