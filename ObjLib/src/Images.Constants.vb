Partial Public Class Images

    ''' <summary>Marks a property slot GetProperties fills for the property grid but SetProperties leaves alone.</summary>
    Private Const AtaNull As String = "AtaNull"

    ' Map tiles (UpdateMapImage): the settings section and keys of each map provider, their
    ' default addresses and layer names, and the server names shown when a request fails.
    ' A tile address of provider 0 is zoom/x/y.jpg.
    Private Const ZString As String = "/"
    Private Const JpegString As String = ".jpg"
    Private Const GoogleMapsString As String = "GoogleMapsString"
    Private Const LabelString As String = "LabelString"
    Private Const LabelUrlString As String = "LabelUrlString"
    Private Const LabelUrl As String = "LabelUrl"
    Private Const LabelTypeString As String = "LabelTypeString"
    Private Const UrlString As String = "UrlString"
    Private Const YahooMapUrl As String = "YahooMapUrl"
    Private Const YahooRoadString As String = "YahooRoadString"
    Private Const YahooAerialString As String = "YahooAerialString"
    Private Const YahooHybridString As String = "YahooHybridString"
    Private Const VirtualEarthName As String = "VirtualEarthName"
    Private Const VeUrl As String = "VeUrl"
    Private Const VeLabelUrl As String = "VeLabelUrl"
    Private Const VeRoad As String = "VeRoad"
    Private Const VeAerial As String = "VeAerial"
    Private Const VEHybrid As String = "VEHybrid"
    Private Const WmsLabelName As String = "WmsLabelName"
    Private Const WmsUrlName As String = "WmsUrlName"
    Private Const WmsLabelUrl As String = "WmsLabelUrl"
    Private Const WmsDRG As String = "WmsDRG"
    Private Const WmsDOP As String = "WmsDOP"
    Private Const WmsDGM As String = "WmsDGM"
    Private Const WmsDRGColor As String = "WmsDRGColor"
    Private Const GoogleServerString As String = "GoogleServerString"
    Private Const YahooServerString As String = "YahooServerString"
    Private Const VeServerString As String = "VeServerString"
    Private Const WmsServerString As String = "WmsServerString"

End Class
