Namespace Properties

    ''' <summary>
    ''' The FIRemote start-up choices of the Advanced tab, kept per user between runs.
    ''' </summary>
    Friend NotInheritable Class Settings
        Inherits System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the one shared instance so that reads and writes from several threads
        ''' are serialized, and Default always hands out that same instance.
        ''' </summary>
        Private Shared mDefault As Settings = CType(System.Configuration.ApplicationSettingsBase.Synchronized(New Settings()), Settings)

        Public Shared ReadOnly Property [Default]() As Settings
            Get
                Return mDefault
            End Get
        End Property

        ''' <summary>
        ''' User scoped, with a default of 0, so each user's value stays 0 until it is set and saved
        ''' with Save; after that, later runs load the saved value. The indexer key must equal the
        ''' property name, which ApplicationSettingsBase uses as the setting's name, or access
        ''' throws.
        ''' </summary>
        <System.Configuration.UserScopedSetting(), System.Configuration.DefaultSettingValue("0")>
        Public Property StartupFIRemoteGUIInterfaceType() As Integer
            Get
                ' The indexer returns the stored value as Object, and CType unboxes it to Integer.
                Return CType(Me("StartupFIRemoteGUIInterfaceType"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("StartupFIRemoteGUIInterfaceType") = value
            End Set
        End Property

        <System.Configuration.UserScopedSetting(), System.Configuration.DefaultSettingValue("0")>
        Public Property StartupFIRemoteGUIState() As Integer
            Get
                Return CType(Me("StartupFIRemoteGUIState"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("StartupFIRemoteGUIState") = value
            End Set
        End Property

        <System.Configuration.UserScopedSetting(), System.Configuration.DefaultSettingValue("0")>
        Public Property StartupFIRemoteGUIWindowState() As Integer
            Get
                Return CType(Me("StartupFIRemoteGUIWindowState"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("StartupFIRemoteGUIWindowState") = value
            End Set
        End Property

    End Class
End Namespace
