' My.Settings: the font the inspection type window (frmArbeitsmittelpruefung) binds to its own Font.
Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial, 9pt")> _
        Public Property lblFont() As System.Drawing.Font
            Get
                Return CType(Me("lblFont"), System.Drawing.Font)
            End Get
            Set(value As System.Drawing.Font)
                Me("lblFont") = value
            End Set
        End Property

    End Class
End Namespace
