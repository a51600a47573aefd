''' <summary>
''' Holds a link between two PlanlamaNodes objects as public mutable fields, including IntPtr
''' handles, a Kesit string, Uzunluk, two Boolean flags and several Double values, with no behavior
''' of its own.
''' </summary>
Public Class PlanlamaOgHat
    Public ID As IntPtr
    Public BagliNode1 As PlanlamaNodes
    Public BagliNode2 As PlanlamaNodes
    Public Kesit As String
    Public Uzunluk As Double
    Public TM_ID As IntPtr
    Public FIDER_ID As IntPtr
    Public Enerjili As Boolean
    Public islemgordu As Boolean
    Public CbsHatID As Integer
    Public P As Double
    Public V As Double
    Public R As Double
    Public X As Double
    Public C As Double
    Public I As Double
    Public Loss As Double
End Class
