Namespace My

    ''' <summary>
    ''' Addresses of the outside services that the web map names in its code. They point at the local
    ''' stand-in (stubs/MapServer); TalnoDex.exe.config can point them elsewhere.
    ''' </summary>
    Partial Friend NotInheritable Class AppSettings

        ''' <summary>The route service (Map_get_Route_google); the query follows it.</summary>
        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("http://127.0.0.1:18093/maps/api/directions/xml?")>
        Public ReadOnly Property DirectionsUrl As String
            Get
                Return CType(Me("DirectionsUrl"), String)
            End Get
        End Property

        ''' <summary>The elevation list service (map_get_elevation, providers other than the named ones).</summary>
        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("http://127.0.0.1:18093/REST/v1/Elevation/List")>
        Public ReadOnly Property ElevationListUrl As String
            Get
                Return CType(Me("ElevationListUrl"), String)
            End Get
        End Property

    End Class

End Namespace
