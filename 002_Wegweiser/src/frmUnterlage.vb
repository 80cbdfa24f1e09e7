Partial Public Class frmUnterlage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that event handlers in this class can attach to these controls with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents UnderlayButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Friend fields can be reached from any code in the same assembly, not only from this form.
    ''' Because they are WithEvents, assigning a different control to one of them moves its
    ''' Handles-clause handlers from the old control to the new one, and setting one to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents AboutLabel2 As System.Windows.Forms.Label
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents NewRowButton As System.Windows.Forms.Button
    Friend WithEvents DeleteRowButton As System.Windows.Forms.Button
    ''' <summary>
    ''' One ToolTip component serves many controls, and each control's tip text is registered on
    ''' this single instance through SetToolTip.
    ''' </summary>
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents CatalogGroup As System.Windows.Forms.GroupBox
    Friend WithEvents DocumentsButton As System.Windows.Forms.Button
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents CatalogComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CatalogListBox As System.Windows.Forms.ListBox
    Friend WithEvents ButtonPanel As jvZweiButtons
    Friend WithEvents DesignButton As System.Windows.Forms.Button
    Friend WithEvents AdjustButton As System.Windows.Forms.Button
    Friend WithEvents FreeTextLabel As System.Windows.Forms.Label
    Friend WithEvents FreeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeaderGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FreeTextGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TitleLabel As TitleLabelControl
    Friend WithEvents ConstructionSiteLabel As System.Windows.Forms.Label
    Friend WithEvents AboutLabel1 As System.Windows.Forms.Label
    Friend WithEvents HelpPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents RemarksTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CameraPictureBox As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' NextColumnGrid and CurrentColumnGrid are separate grids, so each keeps its own Columns
    ''' collection, rows and selection.
    ''' </summary>
    Friend WithEvents NextColumnGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CurrentColumnGrid As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' A column object can sit in only one grid's Columns collection at a time, so these four
    ''' columns cannot be shared between the two grids; adding one to a second grid throws.
    ''' </summary>
    Friend WithEvents FirstColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SecondColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ThirdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FourthColumn As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' The window draws its own background by handing the paint arguments and the two fields above
    ''' to the shared routine.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' This runs on every repaint of the form, and both trailing arguments are fixed at zero
        ' each time.
        Call lorreVel.modShared.sbBckCol(Me, e, _leftWidth, _paintY, 0, 0)
    End Sub

End Class
