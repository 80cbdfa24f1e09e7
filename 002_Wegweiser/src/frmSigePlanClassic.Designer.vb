Partial Class frmSigePlanClassic
    Inherits System.Windows.Forms.Form

    Friend WithEvents PlanTree As System.Windows.Forms.TreeView
    Friend WithEvents PlanTitleLabel As System.Windows.Forms.Label
    Friend WithEvents PlanDateLabel As System.Windows.Forms.Label
    Friend WithEvents PlanNumberLabel As System.Windows.Forms.Label
    Friend WithEvents PlanStatusLabel As System.Windows.Forms.Label
    Friend WithEvents PlanOwnerLabel As System.Windows.Forms.Label
    Friend WithEvents PlanNoteLabel As System.Windows.Forms.Label
    Friend WithEvents PlanCodeLabel As System.Windows.Forms.Label
    Friend WithEvents PlanRegionLabel As System.Windows.Forms.Label
    Friend WithEvents PlanIconList As System.Windows.Forms.ImageList
    Friend WithEvents PlanStateIconList As System.Windows.Forms.ImageList
    Friend WithEvents PlanToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents PlanDetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PlanItemList As System.Windows.Forms.ListBox
    Friend WithEvents PlanItemCountLabel As System.Windows.Forms.Label
    Friend WithEvents PlanFeatureChecks As System.Windows.Forms.CheckedListBox
    Friend WithEvents PlanOptionChecks As System.Windows.Forms.CheckedListBox
    Friend WithEvents PlanSearchLabel As System.Windows.Forms.Label
    Friend WithEvents PlanFilterLabel As System.Windows.Forms.Label
    Friend WithEvents PlanSaveButton As System.Windows.Forms.Button
    Friend WithEvents PlanCancelButton As System.Windows.Forms.Button
    Friend WithEvents PlanTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PlanActiveCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PlanVisibleCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PlanHintLabel As System.Windows.Forms.Label
    Friend WithEvents PlanModeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PlanAltModeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents PlanAddButton As System.Windows.Forms.Button
    Friend WithEvents PlanRemoveButton As System.Windows.Forms.Button
    Friend WithEvents PlanMoveUpButton As System.Windows.Forms.Button
    Friend WithEvents PlanMoveDownButton As System.Windows.Forms.Button
    Friend WithEvents PlanRegionCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PlanPeriodCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PlanTotalLabel As System.Windows.Forms.Label
    Friend WithEvents PlanSubtotalLabel As System.Windows.Forms.Label
    Friend WithEvents PlanFooterLabel As System.Windows.Forms.Label
    Friend WithEvents PlanWarningLabel As System.Windows.Forms.Label
End Class
