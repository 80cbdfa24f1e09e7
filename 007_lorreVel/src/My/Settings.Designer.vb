Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The library's user settings (My.Settings), with the names and types the code reads. The values
    ''' are kept per user by the settings provider; Save writes them.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>The screen scale factor; 1 is 100 %.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property gScale() As Single
            Get
                Return CType(Me("gScale"), Single)
            End Get
            Set(ByVal value As Single)
                Me("gScale") = value
            End Set
        End Property

        ''' <summary>True in a beta build: shorter waits, and the help destination goes to the clipboard.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property gCnstBeta() As Boolean
            Get
                Return CType(Me("gCnstBeta"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("gCnstBeta") = value
            End Set
        End Property

        ''' <summary>The program's registry key (the program sets it at start).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property gCnstRegKey() As String
            Get
                Return CType(Me("gCnstRegKey"), String)
            End Get
            Set(ByVal value As String)
                Me("gCnstRegKey") = value
            End Set
        End Property

        ''' <summary>True for the demo version, which never starts the viewer. It stays True until the licence part clears it.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property gCnstJvDmoVrs() As Boolean
            Get
                Return CType(Me("gCnstJvDmoVrs"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("gCnstJvDmoVrs") = value
            End Set
        End Property

        ''' <summary>True clears the licence values read from braverio.ini once.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property gSqlIniEraseValues() As Boolean
            Get
                Return CType(Me("gSqlIniEraseValues"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("gSqlIniEraseValues") = value
            End Set
        End Property

        ''' <summary>True clears the SQL values read from the exe.config.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property gSqlExeConfigEraseValues() As Boolean
            Get
                Return CType(Me("gSqlExeConfigEraseValues"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("gSqlExeConfigEraseValues") = value
            End Set
        End Property

        ''' <summary>True accepts any viewer version.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property gToGoVers() As Boolean
            Get
                Return CType(Me("gToGoVers"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("gToGoVers") = value
            End Set
        End Property

        ''' <summary>True opens dialogs centred on their parent.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property globCenterParent() As Boolean
            Get
                Return CType(Me("globCenterParent"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("globCenterParent") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.lorreVel.My.MySettings
            Get
                Return Global.lorreVel.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
