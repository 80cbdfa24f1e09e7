' My.Settings: the window position of the plan-copy dialog (frmSigeKop stores it on closing).
Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeKop() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeKop"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeKop") = value
            End Set
        End Property

    End Class
End Namespace
