<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSqlAppRegistrierung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSqlAppRegistrierung))
        Me.KdNumberBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.LzNumberBox = New System.Windows.Forms.TextBox()
        Me.ContextLabel = New System.Windows.Forms.Label()
        Me.CapsLockLabel = New System.Windows.Forms.Label()
        Me.CapsLockButton = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.F1Picture = New System.Windows.Forms.PictureBox()
        Me.FramePanel = New System.Windows.Forms.Panel()
        Me.FrameLabel = New System.Windows.Forms.Label()
        Me.LzLabel = New System.Windows.Forms.Label()
        Me.StatusPicture = New System.Windows.Forms.PictureBox()
        CType(Me.F1Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FramePanel.SuspendLayout()
        CType(Me.StatusPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KdNumberBox
        '
        Me.KdNumberBox.Location = New System.Drawing.Point(117, 52)
        Me.KdNumberBox.Name = "txtKdNr"
        Me.KdNumberBox.Size = New System.Drawing.Size(135, 21)
        Me.KdNumberBox.TabIndex = 2
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(11, 55)
        Me.NameLabel.Name = "lblName"
        Me.NameLabel.Size = New System.Drawing.Size(100, 15)
        Me.NameLabel.TabIndex = 1
        Me.NameLabel.Text = "Kunden-/Kontonr."
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(11, 16)
        Me.TitleLabel.Name = "lblTxtDbName"
        Me.TitleLabel.Size = New System.Drawing.Size(75, 15)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Kunden-Info"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(260, 215)
        Me.CancelButton.Name = "btnAbbruch"
        Me.CancelButton.Size = New System.Drawing.Size(135, 27)
        Me.CancelButton.TabIndex = 9
        Me.CancelButton.Text = "Abbruch"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Enabled = False
        Me.OkButton.Location = New System.Drawing.Point(117, 215)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(135, 27)
        Me.OkButton.TabIndex = 8
        Me.OkButton.Text = "Ok"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'LzNumberBox
        '
        Me.LzNumberBox.Location = New System.Drawing.Point(117, 83)
        Me.LzNumberBox.Name = "txtLzNr"
        Me.LzNumberBox.Size = New System.Drawing.Size(135, 21)
        Me.LzNumberBox.TabIndex = 4
        '
        'ContextLabel
        '
        Me.ContextLabel.AutoSize = True
        Me.ContextLabel.BackColor = System.Drawing.Color.Transparent
        Me.ContextLabel.Location = New System.Drawing.Point(23, 27)
        Me.ContextLabel.Name = "lblKontext"
        Me.ContextLabel.Size = New System.Drawing.Size(53, 15)
        Me.ContextLabel.TabIndex = 1
        Me.ContextLabel.Text = "Kontext"
        '
        'CapsLockLabel
        '
        Me.CapsLockLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CapsLockLabel.AutoSize = True
        Me.CapsLockLabel.BackColor = System.Drawing.Color.Transparent
        Me.CapsLockLabel.Font = New System.Drawing.Font("Segoe UI", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CapsLockLabel.Location = New System.Drawing.Point(276, 91)
        Me.CapsLockLabel.Name = "lblCaps"
        Me.CapsLockLabel.Size = New System.Drawing.Size(122, 13)
        Me.CapsLockLabel.TabIndex = 7
        Me.CapsLockLabel.Text = "CAPITAL LOCK AKTIV"
        Me.CapsLockLabel.Visible = False
        '
        'CapsLockButton
        '
        Me.CapsLockButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CapsLockButton.Image = Global.Wegweiser.My.Resources.Resources.vzc
        Me.CapsLockButton.Location = New System.Drawing.Point(260, 90)
        Me.CapsLockButton.Name = "btnCaps"
        Me.CapsLockButton.Size = New System.Drawing.Size(17, 14)
        Me.CapsLockButton.TabIndex = 6
        Me.CapsLockButton.Text = "Ok"
        Me.CapsLockButton.UseVisualStyleBackColor = True
        Me.CapsLockButton.Visible = False
        '
        'F1Picture
        '
        Me.F1Picture.BackColor = System.Drawing.Color.Transparent
        Me.F1Picture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.F1Picture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.F1Picture.Location = New System.Drawing.Point(361, 10)
        Me.F1Picture.Margin = New System.Windows.Forms.Padding(6, 9, 2, 2)
        Me.F1Picture.Name = "picF1"
        Me.F1Picture.Size = New System.Drawing.Size(33, 24)
        Me.F1Picture.TabIndex = 64
        Me.F1Picture.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.F1Picture, "Anleitung anzeigen")
        Me.F1Picture.Visible = False
        '
        'FramePanel
        '
        Me.FramePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FramePanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FramePanel.Controls.Add(Me.FrameLabel)
        Me.FramePanel.Controls.Add(Me.ContextLabel)
        Me.FramePanel.Location = New System.Drawing.Point(11, 116)
        Me.FramePanel.Name = "Panel1"
        Me.FramePanel.Size = New System.Drawing.Size(385, 91)
        Me.FramePanel.TabIndex = 5
        '
        'FrameLabel
        '
        Me.FrameLabel.AutoSize = True
        Me.FrameLabel.BackColor = System.Drawing.Color.Transparent
        Me.FrameLabel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameLabel.Location = New System.Drawing.Point(7, 5)
        Me.FrameLabel.Name = "Label1"
        Me.FrameLabel.Size = New System.Drawing.Size(197, 15)
        Me.FrameLabel.TabIndex = 0
        Me.FrameLabel.Text = "Zugeordnete Lizenzinformationen..."
        '
        'LzLabel
        '
        Me.LzLabel.AutoSize = True
        Me.LzLabel.BackColor = System.Drawing.Color.Transparent
        Me.LzLabel.Location = New System.Drawing.Point(11, 86)
        Me.LzLabel.Name = "lblPW"
        Me.LzLabel.Size = New System.Drawing.Size(91, 15)
        Me.LzLabel.TabIndex = 3
        Me.LzLabel.Text = "Lizenzschlüssel"
        '
        'StatusPicture
        '
        Me.StatusPicture.BackColor = System.Drawing.Color.Transparent
        Me.StatusPicture.Location = New System.Drawing.Point(286, 14)
        Me.StatusPicture.Name = "pbxStatus"
        Me.StatusPicture.Size = New System.Drawing.Size(21, 19)
        Me.StatusPicture.TabIndex = 90
        Me.StatusPicture.TabStop = False
        '
        'frmSqlAppRegistrierung
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(409, 250)
        Me.Controls.Add(Me.StatusPicture)
        Me.Controls.Add(Me.LzNumberBox)
        Me.Controls.Add(Me.LzLabel)
        Me.Controls.Add(Me.FramePanel)
        Me.Controls.Add(Me.F1Picture)
        Me.Controls.Add(Me.CapsLockButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CapsLockLabel)
        Me.Controls.Add(Me.KdNumberBox)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSqlAppRegistrierung"
        Me.Text = "JVBase - Anwendungsschlüssel"
        Me.TopMost = True
        CType(Me.F1Picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FramePanel.ResumeLayout(False)
        Me.FramePanel.PerformLayout()
        CType(Me.StatusPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents KdNumberBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents LzNumberBox As System.Windows.Forms.TextBox
    Friend WithEvents ContextLabel As System.Windows.Forms.Label
    Friend WithEvents CapsLockLabel As System.Windows.Forms.Label
    Friend WithEvents CapsLockButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents F1Picture As System.Windows.Forms.PictureBox
    Friend WithEvents FramePanel As System.Windows.Forms.Panel
    Friend WithEvents FrameLabel As System.Windows.Forms.Label
    Friend WithEvents LzLabel As System.Windows.Forms.Label
    Friend WithEvents StatusPicture As System.Windows.Forms.PictureBox
End Class
