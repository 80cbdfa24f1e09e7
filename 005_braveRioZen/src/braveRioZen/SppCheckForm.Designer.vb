Namespace braveRioZen
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class SppCheckForm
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
    	'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    	<System.Diagnostics.DebuggerStepThrough()> _
    	Private Sub InitializeComponent()
    		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SppCheckForm))
    		Me.CloseButton = New System.Windows.Forms.Button()
    		Me.Ww12Group = New System.Windows.Forms.GroupBox()
    		Me.LastDwnTxtLabel = New System.Windows.Forms.Label()
    		Me.AutomodeLabel = New System.Windows.Forms.Label()
    		Me.LastDwnLabel = New System.Windows.Forms.Label()
    		Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
    		Me.UpdateButton = New System.Windows.Forms.Button()
    		Me.IntGroup = New System.Windows.Forms.GroupBox()
    		Me.IntLabel = New System.Windows.Forms.Label()
    		Me.NeverRadio = New System.Windows.Forms.RadioButton()
    		Me.SixMonthRadio = New System.Windows.Forms.RadioButton()
    		Me.ThreeMonthRadio = New System.Windows.Forms.RadioButton()
    		Me.OneMonthRadio = New System.Windows.Forms.RadioButton()
    		Me.OptionPanel = New System.Windows.Forms.Panel()
    		Me.TitleLabel = New System.Windows.Forms.Label()
    		Me.VurGroup = New System.Windows.Forms.GroupBox()
    		Me.VurLastDwnTxtLabel = New System.Windows.Forms.Label()
    		Me.VurLabel = New System.Windows.Forms.Label()
    		Me.AulGroup = New System.Windows.Forms.GroupBox()
    		Me.AulLastDwnTxtLabel = New System.Windows.Forms.Label()
    		Me.AulLabel = New System.Windows.Forms.Label()
    		Me.SymGroup = New System.Windows.Forms.GroupBox()
    		Me.SymLastDwnTxtLabel = New System.Windows.Forms.Label()
    		Me.SymLabel = New System.Windows.Forms.Label()
    		Me.SppButton = New System.Windows.Forms.Button()
    		Me.ExitButton = New System.Windows.Forms.Button()
    		Me.DsHinweisLink = New System.Windows.Forms.LinkLabel()
    		Me.Ww12Group.SuspendLayout()
    		CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
    		Me.IntGroup.SuspendLayout()
    		Me.VurGroup.SuspendLayout()
    		Me.AulGroup.SuspendLayout()
    		Me.SymGroup.SuspendLayout()
    		Me.SuspendLayout()
    		'
    		'CloseButton
    		'
    		Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    		Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
    		Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    		Me.CloseButton.Location = New System.Drawing.Point(418, 497)
    		Me.CloseButton.Name = "CloseButton"
    		Me.CloseButton.Size = New System.Drawing.Size(150, 26)
    		Me.CloseButton.TabIndex = 0
    		Me.CloseButton.Text = "Schließen"
    		Me.CloseButton.UseVisualStyleBackColor = True
    		'
    		'Ww12Group
    		'
    		Me.Ww12Group.BackColor = System.Drawing.Color.Transparent
    		Me.Ww12Group.Controls.Add(Me.LastDwnTxtLabel)
    		Me.Ww12Group.Controls.Add(Me.AutomodeLabel)
    		Me.Ww12Group.Controls.Add(Me.LastDwnLabel)
    		Me.Ww12Group.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
    		Me.Ww12Group.ForeColor = System.Drawing.SystemColors.ControlText
    		Me.Ww12Group.Location = New System.Drawing.Point(11, 160)
    		Me.Ww12Group.Name = "Ww12Group"
    		Me.Ww12Group.Size = New System.Drawing.Size(555, 72)
    		Me.Ww12Group.TabIndex = 132
    		Me.Ww12Group.TabStop = False
    		Me.Ww12Group.Text = "Ausgabetermin nach Ausgabe CD "
    		'
    		'LastDwnTxtLabel
    		'
    		Me.LastDwnTxtLabel.AutoSize = True
    		Me.LastDwnTxtLabel.BackColor = System.Drawing.Color.Transparent
    		Me.LastDwnTxtLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
    		Me.LastDwnTxtLabel.ForeColor = System.Drawing.Color.Black
    		Me.LastDwnTxtLabel.Location = New System.Drawing.Point(175, 27)
    		Me.LastDwnTxtLabel.Name = "LastDwnTxtLabel"
    		Me.LastDwnTxtLabel.Size = New System.Drawing.Size(215, 16)
    		Me.LastDwnTxtLabel.TabIndex = 123
    		Me.LastDwnTxtLabel.Text = "-"
    		'
    		'AutomodeLabel
    		'
    		Me.AutomodeLabel.AutoSize = True
    		Me.AutomodeLabel.BackColor = System.Drawing.Color.Transparent
    		Me.AutomodeLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
    		Me.AutomodeLabel.ForeColor = System.Drawing.Color.Black
    		Me.AutomodeLabel.Location = New System.Drawing.Point(12, 48)
    		Me.AutomodeLabel.Name = "AutomodeLabel"
    		Me.AutomodeLabel.Size = New System.Drawing.Size(458, 14)
    		Me.AutomodeLabel.TabIndex = 129
    		Me.AutomodeLabel.Text = "Termin nach welchem ein aktuelles Programm wieder angefordert werden kann"
    		'
    		'LastDwnLabel
    		'
    		Me.LastDwnLabel.AutoSize = True
    		Me.LastDwnLabel.BackColor = System.Drawing.Color.Transparent
    		Me.LastDwnLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    		Me.LastDwnLabel.ForeColor = System.Drawing.Color.Black
    		Me.LastDwnLabel.Location = New System.Drawing.Point(38, 27)
    		Me.LastDwnLabel.Name = "LastDwnLabel"
    		Me.LastDwnLabel.Size = New System.Drawing.Size(159, 16)
    		Me.LastDwnLabel.TabIndex = 109
    		Me.LastDwnLabel.Text = "Letzter Ausgabetermin:"
    		'
    		'LogoPictureBox
    		'
    		Me.LogoPictureBox.BackColor = System.Drawing.Color.Transparent
    		Me.LogoPictureBox.Image = CType(resources.GetObject("BildRab10.Image"), System.Drawing.Image)
    		Me.LogoPictureBox.Location = New System.Drawing.Point(437, 12)
    		Me.LogoPictureBox.Name = "LogoPictureBox"
    		Me.LogoPictureBox.Size = New System.Drawing.Size(22, 24)
    		Me.LogoPictureBox.TabIndex = 118
    		Me.LogoPictureBox.TabStop = False
    		'
    		'UpdateButton
    		'
    		Me.UpdateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    		Me.UpdateButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    		Me.UpdateButton.Location = New System.Drawing.Point(11, 479)
    		Me.UpdateButton.Name = "UpdateButton"
    		Me.UpdateButton.Size = New System.Drawing.Size(150, 23)
    		Me.UpdateButton.TabIndex = 131
    		Me.UpdateButton.Text = "Updateprüfung"
    		Me.UpdateButton.UseVisualStyleBackColor = True
    		Me.UpdateButton.Visible = False
    		'
    		'IntGroup
    		'
    		Me.IntGroup.BackColor = System.Drawing.Color.Transparent
    		Me.IntGroup.Controls.Add(Me.IntLabel)
    		Me.IntGroup.Controls.Add(Me.NeverRadio)
    		Me.IntGroup.Controls.Add(Me.SixMonthRadio)
    		Me.IntGroup.Controls.Add(Me.ThreeMonthRadio)
    		Me.IntGroup.Controls.Add(Me.OneMonthRadio)
    		Me.IntGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
    		Me.IntGroup.Location = New System.Drawing.Point(11, 55)
    		Me.IntGroup.Name = "IntGroup"
    		Me.IntGroup.Size = New System.Drawing.Size(555, 94)
    		Me.IntGroup.TabIndex = 127
    		Me.IntGroup.TabStop = False
    		Me.IntGroup.Text = "Update-Intervall"
    		'
    		'IntLabel
    		'
    		Me.IntLabel.AutoSize = True
    		Me.IntLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    		Me.IntLabel.Location = New System.Drawing.Point(9, 29)
    		Me.IntLabel.Name = "IntLabel"
    		Me.IntLabel.Size = New System.Drawing.Size(211, 16)
    		Me.IntLabel.TabIndex = 111
    		Me.IntLabel.Text = "Programm wird angefordert alle:"
    		'
    		'NeverRadio
    		'
    		Me.NeverRadio.AutoSize = True
    		Me.NeverRadio.Checked = True
    		Me.NeverRadio.Location = New System.Drawing.Point(425, 66)
    		Me.NeverRadio.Name = "NeverRadio"
    		Me.NeverRadio.Size = New System.Drawing.Size(82, 20)
    		Me.NeverRadio.TabIndex = 107
    		Me.NeverRadio.TabStop = True
    		Me.NeverRadio.Text = "niemals"
    		Me.NeverRadio.UseVisualStyleBackColor = True
    		'
    		'SixMonthRadio
    		'
    		Me.SixMonthRadio.AutoSize = True
    		Me.SixMonthRadio.Checked = False
    		Me.SixMonthRadio.Location = New System.Drawing.Point(289, 66)
    		Me.SixMonthRadio.Name = "SixMonthRadio"
    		Me.SixMonthRadio.Size = New System.Drawing.Size(84, 20)
    		Me.SixMonthRadio.TabIndex = 2
    		Me.SixMonthRadio.TabStop = True
    		Me.SixMonthRadio.Text = "6 Monate"
    		Me.SixMonthRadio.UseVisualStyleBackColor = True
    		'
    		'ThreeMonthRadio
    		'
    		Me.ThreeMonthRadio.AutoSize = True
    		Me.ThreeMonthRadio.Location = New System.Drawing.Point(154, 66)
    		Me.ThreeMonthRadio.Name = "ThreeMonthRadio"
    		Me.ThreeMonthRadio.Size = New System.Drawing.Size(84, 20)
    		Me.ThreeMonthRadio.TabIndex = 1
    		Me.ThreeMonthRadio.Text = "3 Monate"
    		Me.ThreeMonthRadio.UseVisualStyleBackColor = True
    		'
    		'OneMonthRadio
    		'
    		Me.OneMonthRadio.AutoSize = True
    		Me.OneMonthRadio.Location = New System.Drawing.Point(22, 66)
    		Me.OneMonthRadio.Name = "OneMonthRadio"
    		Me.OneMonthRadio.Size = New System.Drawing.Size(76, 20)
    		Me.OneMonthRadio.TabIndex = 0
    		Me.OneMonthRadio.Text = "1 Monat"
    		Me.OneMonthRadio.UseVisualStyleBackColor = True
    		'
    		'OptionPanel
    		'
    		Me.OptionPanel.BackColor = System.Drawing.Color.Transparent
    		Me.OptionPanel.Location = New System.Drawing.Point(463, 6)
    		Me.OptionPanel.Name = "OptionPanel"
    		Me.OptionPanel.Size = New System.Drawing.Size(79, 43)
    		Me.OptionPanel.TabIndex = 126
    		'
    		'TitleLabel
    		'
    		Me.TitleLabel.AutoSize = True
    		Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
    		Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
    		Me.TitleLabel.Location = New System.Drawing.Point(12, 9)
    		Me.TitleLabel.Name = "TitleLabel"
    		Me.TitleLabel.Size = New System.Drawing.Size(335, 21)
    		Me.TitleLabel.TabIndex = 125
    		Me.TitleLabel.Text = "BraveRio-APP Titel CD-Nr + Erscheinungsdatum"
    		'
    		'VurGroup
    		'
    		Me.VurGroup.BackColor = System.Drawing.Color.Transparent
    		Me.VurGroup.Controls.Add(Me.VurLastDwnTxtLabel)
    		Me.VurGroup.Controls.Add(Me.VurLabel)
    		Me.VurGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
    		Me.VurGroup.Location = New System.Drawing.Point(11, 238)
    		Me.VurGroup.Name = "VurGroup"
    		Me.VurGroup.Size = New System.Drawing.Size(555, 65)
    		Me.VurGroup.TabIndex = 133
    		Me.VurGroup.TabStop = False
    		Me.VurGroup.Text = "Ausgabetermin nach Verordnung "
    		'
    		'VurLastDwnTxtLabel
    		'
    		Me.VurLastDwnTxtLabel.AutoSize = True
    		Me.VurLastDwnTxtLabel.BackColor = System.Drawing.Color.Transparent
    		Me.VurLastDwnTxtLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
    		Me.VurLastDwnTxtLabel.ForeColor = System.Drawing.Color.Black
    		Me.VurLastDwnTxtLabel.Location = New System.Drawing.Point(175, 27)
    		Me.VurLastDwnTxtLabel.Name = "VurLastDwnTxtLabel"
    		Me.VurLastDwnTxtLabel.Size = New System.Drawing.Size(215, 16)
    		Me.VurLastDwnTxtLabel.TabIndex = 123
    		Me.VurLastDwnTxtLabel.Text = "-"
    		'
    		'VurLabel
    		'
    		Me.VurLabel.AutoSize = True
    		Me.VurLabel.BackColor = System.Drawing.Color.Transparent
    		Me.VurLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    		Me.VurLabel.ForeColor = System.Drawing.Color.Black
    		Me.VurLabel.Location = New System.Drawing.Point(38, 27)
    		Me.VurLabel.Name = "VurLabel"
    		Me.VurLabel.Size = New System.Drawing.Size(159, 16)
    		Me.VurLabel.TabIndex = 109
    		Me.VurLabel.Text = "Letzter Ausgabetermin:"
    		'
    		'AulGroup
    		'
    		Me.AulGroup.BackColor = System.Drawing.Color.Transparent
    		Me.AulGroup.Controls.Add(Me.AulLastDwnTxtLabel)
    		Me.AulGroup.Controls.Add(Me.AulLabel)
    		Me.AulGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
    		Me.AulGroup.Location = New System.Drawing.Point(12, 386)
    		Me.AulGroup.Name = "AulGroup"
    		Me.AulGroup.Size = New System.Drawing.Size(555, 65)
    		Me.AulGroup.TabIndex = 133
    		Me.AulGroup.TabStop = False
    		Me.AulGroup.Text = "Ausgabetermin  "
    		'
    		'AulLastDwnTxtLabel
    		'
    		Me.AulLastDwnTxtLabel.AutoSize = True
    		Me.AulLastDwnTxtLabel.BackColor = System.Drawing.Color.Transparent
    		Me.AulLastDwnTxtLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
    		Me.AulLastDwnTxtLabel.ForeColor = System.Drawing.Color.Black
    		Me.AulLastDwnTxtLabel.Location = New System.Drawing.Point(175, 27)
    		Me.AulLastDwnTxtLabel.Name = "AulLastDwnTxtLabel"
    		Me.AulLastDwnTxtLabel.Size = New System.Drawing.Size(215, 16)
    		Me.AulLastDwnTxtLabel.TabIndex = 123
    		Me.AulLastDwnTxtLabel.Text = "-"
    		'
    		'AulLabel
    		'
    		Me.AulLabel.AutoSize = True
    		Me.AulLabel.BackColor = System.Drawing.Color.Transparent
    		Me.AulLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    		Me.AulLabel.ForeColor = System.Drawing.Color.Black
    		Me.AulLabel.Location = New System.Drawing.Point(38, 27)
    		Me.AulLabel.Name = "AulLabel"
    		Me.AulLabel.Size = New System.Drawing.Size(159, 16)
    		Me.AulLabel.TabIndex = 109
    		Me.AulLabel.Text = "Letzter Ausgabetermin:"
    		'
    		'SymGroup
    		'
    		Me.SymGroup.BackColor = System.Drawing.Color.Transparent
    		Me.SymGroup.Controls.Add(Me.SymLastDwnTxtLabel)
    		Me.SymGroup.Controls.Add(Me.SymLabel)
    		Me.SymGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
    		Me.SymGroup.Location = New System.Drawing.Point(11, 315)
    		Me.SymGroup.Name = "SymGroup"
    		Me.SymGroup.Size = New System.Drawing.Size(555, 65)
    		Me.SymGroup.TabIndex = 133
    		Me.SymGroup.TabStop = False
    		Me.SymGroup.Text = "Symbolausgabe  "
    		'
    		'SymLastDwnTxtLabel
    		'
    		Me.SymLastDwnTxtLabel.AutoSize = True
    		Me.SymLastDwnTxtLabel.BackColor = System.Drawing.Color.Transparent
    		Me.SymLastDwnTxtLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
    		Me.SymLastDwnTxtLabel.ForeColor = System.Drawing.Color.Black
    		Me.SymLastDwnTxtLabel.Location = New System.Drawing.Point(175, 27)
    		Me.SymLastDwnTxtLabel.Name = "SymLastDwnTxtLabel"
    		Me.SymLastDwnTxtLabel.Size = New System.Drawing.Size(215, 16)
    		Me.SymLastDwnTxtLabel.TabIndex = 123
    		Me.SymLastDwnTxtLabel.Text = "-"
    		'
    		'SymLabel
    		'
    		Me.SymLabel.AutoSize = True
    		Me.SymLabel.BackColor = System.Drawing.Color.Transparent
    		Me.SymLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    		Me.SymLabel.ForeColor = System.Drawing.Color.Black
    		Me.SymLabel.Location = New System.Drawing.Point(38, 27)
    		Me.SymLabel.Name = "SymLabel"
    		Me.SymLabel.Size = New System.Drawing.Size(159, 16)
    		Me.SymLabel.TabIndex = 109
    		Me.SymLabel.Text = "Letzter Ausgabetermin:"
    		'
    		'SppButton
    		'
    		Me.SppButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    		Me.SppButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    		Me.SppButton.Location = New System.Drawing.Point(106, 497)
    		Me.SppButton.Name = "SppButton"
    		Me.SppButton.Size = New System.Drawing.Size(150, 26)
    		Me.SppButton.TabIndex = 134
    		Me.SppButton.Text = "SPP"
    		Me.SppButton.UseVisualStyleBackColor = True
    		'
    		'ExitButton
    		'
    		Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    		Me.ExitButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
    		Me.ExitButton.Location = New System.Drawing.Point(262, 497)
    		Me.ExitButton.Name = "ExitButton"
    		Me.ExitButton.Size = New System.Drawing.Size(150, 26)
    		Me.ExitButton.TabIndex = 135
    		Me.ExitButton.Text = "Beenden"
    		Me.ExitButton.UseVisualStyleBackColor = True
    		'
    		'DsHinweisLink
    		'
    		Me.DsHinweisLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    		Me.DsHinweisLink.AutoSize = True
    		Me.DsHinweisLink.BackColor = System.Drawing.Color.Transparent
    		Me.DsHinweisLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.DsHinweisLink.Location = New System.Drawing.Point(435, 454)
    		Me.DsHinweisLink.Name = "DsHinweisLink"
    		Me.DsHinweisLink.Size = New System.Drawing.Size(130, 16)
    		Me.DsHinweisLink.TabIndex = 136
    		Me.DsHinweisLink.TabStop = True
    		Me.DsHinweisLink.Text = "Datenschutzhinweis"
    		'
    		'SppCheckForm
    		'
    		Me.AcceptButton = Me.CloseButton
    		Me.AutoScaleDimensions = New System.Drawing.SizeF(106.0!, 106.0!)
    		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    		Me.CancelButton = Me.ExitButton
    		Me.ClientSize = New System.Drawing.Size(578, 540)
    		Me.ControlBox = False
    		Me.Controls.Add(Me.DsHinweisLink)
    		Me.Controls.Add(Me.ExitButton)
    		Me.Controls.Add(Me.SppButton)
    		Me.Controls.Add(Me.SymGroup)
    		Me.Controls.Add(Me.AulGroup)
    		Me.Controls.Add(Me.VurGroup)
    		Me.Controls.Add(Me.Ww12Group)
    		Me.Controls.Add(Me.LogoPictureBox)
    		Me.Controls.Add(Me.UpdateButton)
    		Me.Controls.Add(Me.IntGroup)
    		Me.Controls.Add(Me.TitleLabel)
    		Me.Controls.Add(Me.CloseButton)
    		Me.Controls.Add(Me.OptionPanel)
    		Me.DoubleBuffered = True
    		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.150944!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    		Me.KeyPreview = True
    		Me.MaximizeBox = False
    		Me.MaximumSize = New System.Drawing.Size(594, 581)
    		Me.MinimizeBox = False
    		Me.MinimumSize = New System.Drawing.Size(594, 581)
    		Me.Name = "SppCheckForm"
    		Me.ShowIcon = False
    		Me.Text = "Updatezeit"
    		Me.Ww12Group.ResumeLayout(False)
    		Me.Ww12Group.PerformLayout()
    		CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
    		Me.IntGroup.ResumeLayout(False)
    		Me.IntGroup.PerformLayout()
    		Me.VurGroup.ResumeLayout(False)
    		Me.VurGroup.PerformLayout()
    		Me.AulGroup.ResumeLayout(False)
    		Me.AulGroup.PerformLayout()
    		Me.SymGroup.ResumeLayout(False)
    		Me.SymGroup.PerformLayout()
    		Me.ResumeLayout(False)
    		Me.PerformLayout()

    	End Sub
    	Friend WithEvents CloseButton As System.Windows.Forms.Button
    	Friend WithEvents Ww12Group As System.Windows.Forms.GroupBox
    	Friend WithEvents LastDwnTxtLabel As System.Windows.Forms.Label
    	Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    	Friend WithEvents LastDwnLabel As System.Windows.Forms.Label
    	Friend WithEvents AutomodeLabel As System.Windows.Forms.Label
    	Friend WithEvents UpdateButton As System.Windows.Forms.Button
    	Friend WithEvents IntGroup As System.Windows.Forms.GroupBox
    	Friend WithEvents IntLabel As System.Windows.Forms.Label
    	Friend WithEvents NeverRadio As System.Windows.Forms.RadioButton
    	Friend WithEvents SixMonthRadio As System.Windows.Forms.RadioButton
    	Friend WithEvents ThreeMonthRadio As System.Windows.Forms.RadioButton
    	Friend WithEvents OneMonthRadio As System.Windows.Forms.RadioButton
    	Friend WithEvents OptionPanel As System.Windows.Forms.Panel
    	Friend WithEvents TitleLabel As System.Windows.Forms.Label
    	Friend WithEvents VurGroup As System.Windows.Forms.GroupBox
    	Friend WithEvents VurLastDwnTxtLabel As System.Windows.Forms.Label
    	Friend WithEvents VurLabel As System.Windows.Forms.Label
    	Friend WithEvents AulGroup As System.Windows.Forms.GroupBox
    	Friend WithEvents AulLastDwnTxtLabel As System.Windows.Forms.Label
    	Friend WithEvents AulLabel As System.Windows.Forms.Label
    	Friend WithEvents SymGroup As System.Windows.Forms.GroupBox
    	Friend WithEvents SymLastDwnTxtLabel As System.Windows.Forms.Label
    	Friend WithEvents SymLabel As System.Windows.Forms.Label
    	Friend WithEvents SppButton As System.Windows.Forms.Button
    	Friend WithEvents ExitButton As System.Windows.Forms.Button
    	Friend WithEvents DsHinweisLink As System.Windows.Forms.LinkLabel
    End Class
End Namespace
