<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSgpClsBpTermin
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSgpClsBpTermin))
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.EntryBox = New System.Windows.Forms.TextBox()
        Me.ComboLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SelectionCombo = New C1.Win.C1List.C1Combo()
        Me.ButtonPanel = New jvZweiButtons()
        CType(Me.SelectionCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DatePicker
        '
        Me.DatePicker.CustomFormat = ""
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePicker.Location = New System.Drawing.Point(14, 40)
        Me.DatePicker.Name = "dtpDatum"
        Me.DatePicker.Size = New System.Drawing.Size(116, 21)
        Me.DatePicker.TabIndex = 1
        Me.DatePicker.Value = New Date(2021, 6, 30, 0, 0, 0, 0)
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Location = New System.Drawing.Point(14, 75)
        Me.HintLabel.Name = "Label3"
        Me.HintLabel.Size = New System.Drawing.Size(73, 15)
        Me.HintLabel.TabIndex = 4
        Me.HintLabel.Text = "Auswahltext"
        '
        'EntryBox
        '
        Me.EntryBox.Location = New System.Drawing.Point(14, 93)
        Me.EntryBox.Name = "txtAuswahl"
        Me.EntryBox.Size = New System.Drawing.Size(348, 21)
        Me.EntryBox.TabIndex = 5
        Me.HelpToolTip.SetToolTip(Me.EntryBox, "")
        '
        'ComboLabel
        '
        Me.ComboLabel.AutoSize = True
        Me.ComboLabel.Location = New System.Drawing.Point(191, 24)
        Me.ComboLabel.Name = "Label2"
        Me.ComboLabel.Size = New System.Drawing.Size(78, 15)
        Me.ComboLabel.TabIndex = 2
        Me.ComboLabel.Text = "Bearbeitungen"
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(14, 24)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(94, 15)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Bearbeitungsdatum"
        '
        'SelectionCombo
        '
        Me.SelectionCombo.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.SelectionCombo.AllowColMove = False
        Me.SelectionCombo.AllowColSelect = True
        Me.SelectionCombo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelectionCombo.AutoCompletion = True
        Me.SelectionCombo.AutoDropDown = True
        Me.SelectionCombo.AutoSelect = True
        Me.SelectionCombo.Caption = ""
        Me.SelectionCombo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.SelectionCombo.ColumnHeaders = False
        Me.SelectionCombo.DataMode = C1.Win.C1List.DataModeEnum.AddItem
        Me.SelectionCombo.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.SelectionCombo.EditorBackColor = System.Drawing.SystemColors.Window
        Me.SelectionCombo.EditorFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectionCombo.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.SelectionCombo.Images.Add(CType(resources.GetObject("C1CmbWerte1.Images"), System.Drawing.Image))
        Me.SelectionCombo.LimitToList = True
        Me.SelectionCombo.Location = New System.Drawing.Point(191, 40)
        Me.SelectionCombo.MatchEntry = C1.Win.C1List.MatchEntryEnum.Extended
        Me.SelectionCombo.MatchEntryTimeout = CType(1000, Long)
        Me.SelectionCombo.MaxDropDownItems = CType(20, Short)
        Me.SelectionCombo.MaxLength = 32767
        Me.SelectionCombo.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.SelectionCombo.Name = "C1CmbWerte1"
        Me.SelectionCombo.PropBag = resources.GetString("C1CmbWerte1.PropBag")
        Me.SelectionCombo.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.SelectionCombo.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.SelectionCombo.Size = New System.Drawing.Size(171, 21)
        Me.SelectionCombo.SuperBack = True
        Me.SelectionCombo.TabIndex = 3
        '
        'ButtonPanel
        '
        Me.ButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.HasChanged = False
        Me.ButtonPanel.Location = New System.Drawing.Point(13, 134)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanel.Name = "ctlDreiButtons"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.TabIndex = 6
        '
        'frmSgpClsBpTermin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(377, 175)
        Me.Controls.Add(Me.SelectionCombo)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ComboLabel)
        Me.Controls.Add(Me.EntryBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.DatePicker)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSgpClsBpTermin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Festlegung Bearbeitung"
        CType(Me.SelectionCombo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DatePicker As DateTimePicker
    Friend WithEvents ComboLabel As Label
    Friend WithEvents EntryBox As TextBox
    Friend WithEvents TitleLabel As Label
    Friend WithEvents HintLabel As Label
    Friend WithEvents ButtonPanel As jvZweiButtons
    Friend WithEvents HelpToolTip As ToolTip
    Friend WithEvents SelectionCombo As C1.Win.C1List.C1Combo
End Class
