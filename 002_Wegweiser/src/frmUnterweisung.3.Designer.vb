Partial Class frmUnterweisung
    Inherits System.Windows.Forms.Form

    ' Names the code uses for controls of the designer (InitializeCodeControls joins them to those
    ' controls) and for controls the designer does not create (InitializeCodeControls creates them).
    Friend WithEvents ClearTeacherButton As System.Windows.Forms.Button
    Friend WithEvents ClearSecondComboButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents InfoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SpellChecker2 As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents TextContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddAssignmentButton As System.Windows.Forms.Button
    Friend WithEvents RemoveAssignmentButton As System.Windows.Forms.Button
    Friend WithEvents AssignButton As System.Windows.Forms.Button
    Friend WithEvents EditAssignmentButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents AcknowledgeButton As System.Windows.Forms.Button

End Class
