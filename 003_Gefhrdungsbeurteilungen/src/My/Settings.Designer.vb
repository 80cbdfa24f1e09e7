Option Strict On
Option Explicit On

' The user settings 003 reads and writes: the positions and size of its windows (read through
' GefGlobales.pfcCenterFrm by the window's Name) and whether the module notice is shown.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Größe des Gefährdungsfensters: -1 x -1 maximiert, Breite 0 keine gespeicherte Größe.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property frmGefährdungsfensterSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmGefährdungsfensterSize"), Global.System.Drawing.Size)
            End Get
            Set(ByVal value As Global.System.Drawing.Size)
                Me("frmGefährdungsfensterSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property frmGefährdungsfenster() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmGefährdungsfenster"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("frmGefährdungsfenster") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property GefBUAnwenderEditor() As Global.System.Drawing.Point
            Get
                Return CType(Me("GefBUAnwenderEditor"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("GefBUAnwenderEditor") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property frmAusgabeFilter() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmAusgabeFilter"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("frmAusgabeFilter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>
        Public Property frmModuleDrucken() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmModuleDrucken"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("frmModuleDrucken") = value
            End Set
        End Property

        ''' <summary>Hinweis auf geänderte Module beim Öffnen des Gefährdungsfensters zeigen.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property gShowModChanged() As Boolean
            Get
                Return CType(Me("gShowModChanged"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("gShowModChanged") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.Gefährdungsbeurteilungen.My.MySettings
            Get
                Return Global.Gefährdungsbeurteilungen.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
