' My.Settings: the size of the check-up window, which frmAmvUntersuchung's designer binds to the setting of its name.
Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("758, 603")> _
        Public Property frmAmvUntersuchung() As System.Drawing.Size
            Get
                Return CType(Me("frmAmvUntersuchung"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmAmvUntersuchung") = value
            End Set
        End Property

    End Class
End Namespace
