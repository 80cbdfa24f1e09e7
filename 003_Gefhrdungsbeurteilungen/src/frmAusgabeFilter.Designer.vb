<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusgabeFilter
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
        Me.InstructionLabel = New System.Windows.Forms.Label()
        Me.FilterLabel = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SubcontractorComboBox = New System.Windows.Forms.ComboBox()
        Me.EmployeeComboBox = New System.Windows.Forms.ComboBox()
        Me.AssignmentLabel = New System.Windows.Forms.Label()
        Me.rbKomplett = New System.Windows.Forms.RadioButton()
        Me.rbSubunternehmer = New System.Windows.Forms.RadioButton()
        Me.rbMitarbeiter = New System.Windows.Forms.RadioButton()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.RiskAssessmentCheckBox = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ShortRgwRadioButton = New System.Windows.Forms.RadioButton()
        Me.RgwGroupBox = New System.Windows.Forms.GroupBox()
        Me.RgwNoneRadioButton = New System.Windows.Forms.RadioButton()
        Me.RgwLongRadioButton = New System.Windows.Forms.RadioButton()
        Me.HandlerComboBox = New System.Windows.Forms.ComboBox()
        Me.HandlerGroupBox = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RgwGroupBox.SuspendLayout()
        Me.HandlerGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'InstructionLabel
        '
        Me.InstructionLabel.AutoSize = True
        Me.InstructionLabel.BackColor = System.Drawing.Color.Transparent
        Me.InstructionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InstructionLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InstructionLabel.Location = New System.Drawing.Point(14, 35)
        Me.InstructionLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.InstructionLabel.Name = "lblAnweisung"
        Me.InstructionLabel.Size = New System.Drawing.Size(0, 14)
        Me.InstructionLabel.TabIndex = 73
        Me.InstructionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FilterLabel
        '
        Me.FilterLabel.AutoSize = True
        Me.FilterLabel.BackColor = System.Drawing.Color.Transparent
        Me.FilterLabel.ForeColor = System.Drawing.Color.Navy
        Me.FilterLabel.Location = New System.Drawing.Point(11, 14)
        Me.FilterLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.FilterLabel.Name = "lblFiltern"
        Me.FilterLabel.Size = New System.Drawing.Size(41, 15)
        Me.FilterLabel.TabIndex = 74
        Me.FilterLabel.Text = "Filter "
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.SubcontractorComboBox)
        Me.GroupBox1.Controls.Add(Me.EmployeeComboBox)
        Me.GroupBox1.Controls.Add(Me.AssignmentLabel)
        Me.GroupBox1.Controls.Add(Me.rbKomplett)
        Me.GroupBox1.Controls.Add(Me.rbSubunternehmer)
        Me.GroupBox1.Controls.Add(Me.rbMitarbeiter)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(13, 62)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(392, 160)
        Me.GroupBox1.TabIndex = 75
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Risikobeurteilung, Organisationseinheit der Firma"
        '
        'SubcontractorComboBox
        '
        Me.SubcontractorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SubcontractorComboBox.Enabled = False
        Me.SubcontractorComboBox.FormattingEnabled = True
        Me.SubcontractorComboBox.Location = New System.Drawing.Point(144, 112)
        Me.SubcontractorComboBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SubcontractorComboBox.Name = "cmbNachunternehmer"
        Me.SubcontractorComboBox.Size = New System.Drawing.Size(229, 23)
        Me.SubcontractorComboBox.TabIndex = 77
        '
        'EmployeeComboBox
        '
        Me.EmployeeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EmployeeComboBox.Enabled = False
        Me.EmployeeComboBox.FormattingEnabled = True
        Me.EmployeeComboBox.Location = New System.Drawing.Point(144, 78)
        Me.EmployeeComboBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.EmployeeComboBox.Name = "cmbMitarbeiter"
        Me.EmployeeComboBox.Size = New System.Drawing.Size(229, 23)
        Me.EmployeeComboBox.TabIndex = 76
        '
        'AssignmentLabel
        '
        Me.AssignmentLabel.AutoSize = True
        Me.AssignmentLabel.BackColor = System.Drawing.Color.Transparent
        Me.AssignmentLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AssignmentLabel.Location = New System.Drawing.Point(13, 56)
        Me.AssignmentLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.AssignmentLabel.Name = "Label3"
        Me.AssignmentLabel.Size = New System.Drawing.Size(242, 15)
        Me.AssignmentLabel.TabIndex = 75
        Me.AssignmentLabel.Text = "Für folgende Museumsmitarbeiter auswählen:"
        Me.AssignmentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbKomplett
        '
        Me.rbKomplett.AutoSize = True
        Me.rbKomplett.Checked = True
        Me.rbKomplett.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rbKomplett.Location = New System.Drawing.Point(17, 27)
        Me.rbKomplett.Margin = New System.Windows.Forms.Padding(2)
        Me.rbKomplett.Name = "rbKomplett"
        Me.rbKomplett.Size = New System.Drawing.Size(216, 19)
        Me.rbKomplett.TabIndex = 10
        Me.rbKomplett.TabStop = True
        Me.rbKomplett.Text = "Komplette Gefährdungsbeurteilung"
        Me.rbKomplett.UseVisualStyleBackColor = True
        '
        'rbSubunternehmer
        '
        Me.rbSubunternehmer.AutoSize = True
        Me.rbSubunternehmer.BackColor = System.Drawing.Color.Transparent
        Me.rbSubunternehmer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rbSubunternehmer.Location = New System.Drawing.Point(17, 114)
        Me.rbSubunternehmer.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSubunternehmer.Name = "rbSubunternehmer"
        Me.rbSubunternehmer.Size = New System.Drawing.Size(125, 19)
        Me.rbSubunternehmer.TabIndex = 30
        Me.rbSubunternehmer.Text = "Nachunternehmer"
        Me.rbSubunternehmer.UseVisualStyleBackColor = False
        '
        'rbMitarbeiter
        '
        Me.rbMitarbeiter.AutoSize = True
        Me.rbMitarbeiter.BackColor = System.Drawing.Color.Transparent
        Me.rbMitarbeiter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rbMitarbeiter.Location = New System.Drawing.Point(17, 80)
        Me.rbMitarbeiter.Margin = New System.Windows.Forms.Padding(2)
        Me.rbMitarbeiter.Name = "rbMitarbeiter"
        Me.rbMitarbeiter.Size = New System.Drawing.Size(82, 19)
        Me.rbMitarbeiter.TabIndex = 20
        Me.rbMitarbeiter.Text = "Mitarbeiter"
        Me.rbMitarbeiter.UseVisualStyleBackColor = False
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(418, 297)
        Me.NextButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NextButton.Name = "btnWeiter"
        Me.NextButton.Size = New System.Drawing.Size(150, 35)
        Me.NextButton.TabIndex = 76
        Me.NextButton.Text = "Weiter"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(418, 254)
        Me.CancelButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CancelButton.Name = "btnAbruch"
        Me.CancelButton.Size = New System.Drawing.Size(150, 35)
        Me.CancelButton.TabIndex = 77
        Me.CancelButton.Text = "Abruch"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'RiskAssessmentCheckBox
        '
        Me.RiskAssessmentCheckBox.AutoSize = True
        Me.RiskAssessmentCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.RiskAssessmentCheckBox.Checked = True
        Me.RiskAssessmentCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RiskAssessmentCheckBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RiskAssessmentCheckBox.Location = New System.Drawing.Point(13, 306)
        Me.RiskAssessmentCheckBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RiskAssessmentCheckBox.Name = "chkRisikoBewertung"
        Me.RiskAssessmentCheckBox.Size = New System.Drawing.Size(315, 19)
        Me.RiskAssessmentCheckBox.TabIndex = 78
        Me.RiskAssessmentCheckBox.Text = "Risikobewertung auf Megaseiten hinter die Risikomatrix legen"
        Me.RiskAssessmentCheckBox.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = Global.Gefährdungsbeurteilungen.My.Resources.Resources.bdh
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(456, -8)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 60)
        Me.PictureBox1.TabIndex = 1032
        Me.PictureBox1.TabStop = False
        '
        'ShortRgwRadioButton
        '
        Me.ShortRgwRadioButton.AutoSize = True
        Me.ShortRgwRadioButton.Checked = True
        Me.ShortRgwRadioButton.Location = New System.Drawing.Point(17, 19)
        Me.ShortRgwRadioButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ShortRgwRadioButton.Name = "rbRgwShort"
        Me.ShortRgwRadioButton.Size = New System.Drawing.Size(121, 19)
        Me.ShortRgwRadioButton.TabIndex = 1034
        Me.ShortRgwRadioButton.TabStop = True
        Me.ShortRgwRadioButton.Text = "FF7F50 1 seitig."
        Me.ShortRgwRadioButton.UseVisualStyleBackColor = True
        '
        'RgwGroupBox
        '
        Me.RgwGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.RgwGroupBox.Controls.Add(Me.RgwNoneRadioButton)
        Me.RgwGroupBox.Controls.Add(Me.RgwLongRadioButton)
        Me.RgwGroupBox.Controls.Add(Me.ShortRgwRadioButton)
        Me.RgwGroupBox.Location = New System.Drawing.Point(14, 228)
        Me.RgwGroupBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RgwGroupBox.Name = "GroupBox2"
        Me.RgwGroupBox.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RgwGroupBox.Size = New System.Drawing.Size(392, 44)
        Me.RgwGroupBox.TabIndex = 1035
        Me.RgwGroupBox.TabStop = False
        Me.RgwGroupBox.Text = "Maßnahmen kennzeichnen"
        '
        'RgwNoneRadioButton
        '
        Me.RgwNoneRadioButton.AutoSize = True
        Me.RgwNoneRadioButton.Location = New System.Drawing.Point(296, 19)
        Me.RgwNoneRadioButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RgwNoneRadioButton.Name = "rbRgwNone"
        Me.RgwNoneRadioButton.Size = New System.Drawing.Size(72, 19)
        Me.RgwNoneRadioButton.TabIndex = 1036
        Me.RgwNoneRadioButton.Text = "Keine"
        Me.RgwNoneRadioButton.UseVisualStyleBackColor = True
        '
        'RgwLongRadioButton
        '
        Me.RgwLongRadioButton.AutoSize = True
        Me.RgwLongRadioButton.Location = New System.Drawing.Point(172, 19)
        Me.RgwLongRadioButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RgwLongRadioButton.Name = "rbRgwLong"
        Me.RgwLongRadioButton.Size = New System.Drawing.Size(84, 19)
        Me.RgwLongRadioButton.TabIndex = 1035
        Me.RgwLongRadioButton.TabStop = True
        Me.RgwLongRadioButton.Text = "2-3 Seiten"
        Me.RgwLongRadioButton.UseVisualStyleBackColor = True
        '
        'HandlerComboBox
        '
        Me.HandlerComboBox.FormattingEnabled = True
        Me.HandlerComboBox.Location = New System.Drawing.Point(8, 21)
        Me.HandlerComboBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HandlerComboBox.Name = "cmbBearbeiter"
        Me.HandlerComboBox.Size = New System.Drawing.Size(134, 23)
        Me.HandlerComboBox.TabIndex = 1037
        '
        'HandlerGroupBox
        '
        Me.HandlerGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.HandlerGroupBox.Controls.Add(Me.HandlerComboBox)
        Me.HandlerGroupBox.Location = New System.Drawing.Point(418, 62)
        Me.HandlerGroupBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HandlerGroupBox.Name = "GroupBox3"
        Me.HandlerGroupBox.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.HandlerGroupBox.Size = New System.Drawing.Size(150, 52)
        Me.HandlerGroupBox.TabIndex = 1038
        Me.HandlerGroupBox.TabStop = False
        Me.HandlerGroupBox.Text = "Bearbeiter"
        '
        'frmAusgabeFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(580, 347)
        Me.Controls.Add(Me.HandlerGroupBox)
        Me.Controls.Add(Me.RgwGroupBox)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.RiskAssessmentCheckBox)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.InstructionLabel)
        Me.Controls.Add(Me.FilterLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAusgabeFilter"
        Me.Text = "Ausgabefilter bestimmen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RgwGroupBox.ResumeLayout(False)
        Me.RgwGroupBox.PerformLayout()
        Me.HandlerGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents InstructionLabel As System.Windows.Forms.Label
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents AssignmentLabel As System.Windows.Forms.Label
    Public WithEvents rbKomplett As System.Windows.Forms.RadioButton
    Public WithEvents rbSubunternehmer As System.Windows.Forms.RadioButton
    Public WithEvents rbMitarbeiter As System.Windows.Forms.RadioButton
    Friend WithEvents NextButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents RiskAssessmentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EmployeeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SubcontractorComboBox As System.Windows.Forms.ComboBox
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ShortRgwRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RgwGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RgwNoneRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RgwLongRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents HandlerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HandlerGroupBox As System.Windows.Forms.GroupBox
End Class
