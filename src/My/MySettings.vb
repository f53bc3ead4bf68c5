Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>The database of the program.</summary>
        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("Host=localhost;Username=sytavan;Password=sytavan;Database=sytavan")>
        Public ReadOnly Property ConnectionString() As String
            Get
                ' The indexer reads the application-scoped value from the configuration and falls
                ' back to the DefaultSettingValue when none is given; as an application setting it
                ' has no setter, so the connection is fixed for the whole run.
                Return CType(Me("ConnectionString"), String)
            End Get
        End Property

        ''' <summary>The company the program opens on.</summary>
        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("DEMO")>
        Public ReadOnly Property Ditta() As String
            Get
                ' CType only converts the stored object, so a configured company name comes back
                ' exactly as written, with no trimming or case change.
                Return CType(Me("Ditta"), String)
            End Get
        End Property

        ''' <summary>The operator's name; empty for the name of the user logged in.</summary>
        <Global.System.Configuration.ApplicationScopedSetting(),
         Global.System.Configuration.DefaultSettingValue("")>
        Public ReadOnly Property Operatore() As String
            Get
                Return CType(Me("Operatore"), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets callers write My.Settings instead of spelling out the module name.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.SytaVan.My.MySettings
            Get
                ' Every caller gets the one shared Default instance, so all code reads the same
                ' loaded values.
                Return Global.SytaVan.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
