Partial Class frmSiGeAlternativTeil2

    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents JumpLeftButton As System.Windows.Forms.Button
    Friend WithEvents JumpRightButton As System.Windows.Forms.Button
    Friend WithEvents NavigateFirstButton As System.Windows.Forms.Button
    Friend WithEvents NavigateSecondButton As System.Windows.Forms.Button
    Friend WithEvents NavigateThirdButton As System.Windows.Forms.Button
    Friend WithEvents SkipDownButton As System.Windows.Forms.Button
    Friend WithEvents StepDownButton As System.Windows.Forms.Button
    Friend WithEvents StepLeftButton As System.Windows.Forms.Button
    Friend WithEvents StepRightButton As System.Windows.Forms.Button

End Class
