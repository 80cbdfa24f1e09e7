Partial Class frmWwDebug
    Inherits System.Windows.Forms.Form

    Friend WithEvents DebugButton01 As System.Windows.Forms.Button
    Friend WithEvents DebugButton02 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup01 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton03 As System.Windows.Forms.Button
    Friend WithEvents DebugButton04 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup02 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton05 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup03 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton06 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup04 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton07 As System.Windows.Forms.Button
    Friend WithEvents DebugButton08 As System.Windows.Forms.Button
    Friend WithEvents DebugButton09 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup05 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton10 As System.Windows.Forms.Button
    Friend WithEvents DebugButton11 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup06 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton12 As System.Windows.Forms.Button
    Friend WithEvents DebugButton13 As System.Windows.Forms.Button
    Friend WithEvents DebugButton14 As System.Windows.Forms.Button
    Friend WithEvents DebugButton15 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup07 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugGroup08 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugGroup09 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton16 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup10 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton17 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup11 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton18 As System.Windows.Forms.Button
    Friend WithEvents DebugButton19 As System.Windows.Forms.Button
    Friend WithEvents DebugGroup12 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugButton20 As System.Windows.Forms.Button
    Friend WithEvents DebugButton21 As System.Windows.Forms.Button
    Friend WithEvents DebugButton22 As System.Windows.Forms.Button
    Friend WithEvents DebugButton23 As System.Windows.Forms.Button
    Friend WithEvents DebugButton24 As System.Windows.Forms.Button
    Friend WithEvents DebugButton25 As System.Windows.Forms.Button
End Class
