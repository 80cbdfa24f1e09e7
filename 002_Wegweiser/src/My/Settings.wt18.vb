' My.Settings: the window positions the SiGePlan module and inspection dialogs store on closing.
Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeModulEin() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeModulEin"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeModulEin") = value
            End Set
        End Property

    End Class
End Namespace
