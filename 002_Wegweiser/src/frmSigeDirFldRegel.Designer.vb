<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSigeDirFldRegel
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

    Friend WithEvents RuleList As System.Windows.Forms.ListBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents HelpPicture As System.Windows.Forms.PictureBox
    Friend WithEvents TipProvider As System.Windows.Forms.ToolTip
    Friend WithEvents AllCombo As System.Windows.Forms.ComboBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSigeDirFldRegel))
        Me.RuleList = New System.Windows.Forms.ListBox()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.HelpPicture = New System.Windows.Forms.PictureBox()
        Me.TipProvider = New System.Windows.Forms.ToolTip(Me.components)
        Me.AllCombo = New System.Windows.Forms.ComboBox()
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RuleList
        '
        Me.RuleList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RuleList.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline)
        Me.RuleList.ForeColor = System.Drawing.Color.MediumBlue
        Me.RuleList.FormattingEnabled = True
        Me.RuleList.ItemHeight = 15
        Me.RuleList.Location = New System.Drawing.Point(13, 40)
        Me.RuleList.Name = "lstWerte"
        Me.RuleList.Size = New System.Drawing.Size(420, 154)
        Me.RuleList.TabIndex = 0
        '
        'DeleteButton
        '
        Me.DeleteButton.Image = My.Resources.Resources.vyd
        Me.DeleteButton.Location = New System.Drawing.Point(406, 12)
        Me.DeleteButton.Name = "btnDel"
        Me.DeleteButton.Size = New System.Drawing.Size(28, 25)
        Me.DeleteButton.TabIndex = 2
        Me.TipProvider.SetToolTip(Me.DeleteButton, "Wert löschen")
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.Location = New System.Drawing.Point(260, 198)
        Me.CloseButton.Name = "btnClose"
        Me.CloseButton.Size = New System.Drawing.Size(175, 34)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "Schließen"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TipProvider.SetToolTip(Me.CloseButton, "Dialog schließen")
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'HelpPicture
        '
        Me.HelpPicture.BackColor = System.Drawing.Color.Transparent
        Me.HelpPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpPicture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HelpPicture.Location = New System.Drawing.Point(13, 205)
        Me.HelpPicture.Name = "picF1"
        Me.HelpPicture.Size = New System.Drawing.Size(33, 26)
        Me.HelpPicture.TabIndex = 79
        Me.HelpPicture.TabStop = False
        '
        'AllCombo
        '
        Me.AllCombo.Location = New System.Drawing.Point(13, 13)
        Me.AllCombo.Name = "ComboAlle"
        Me.AllCombo.Size = New System.Drawing.Size(394, 23)
        Me.AllCombo.TabIndex = 1
        '
        'frmSigeDirFldRegel
        '
        Me.AcceptButton = Me.CloseButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(448, 240)
        Me.Controls.Add(Me.AllCombo)
        Me.Controls.Add(Me.HelpPicture)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.RuleList)
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSigeDirFldRegel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Regelwerk ""Direktvergabe""-Schutzbedarfsfeststellung"
        CType(Me.HelpPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
