<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMblQrCode
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMblQrCode))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SelectionLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.QrPicture = New System.Windows.Forms.PictureBox()
        Me.ThumbnailPanel = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.UrlCaptionLabel = New System.Windows.Forms.Label()
        Me.UrlTextBox = New System.Windows.Forms.TextBox()
        Me.PrivacyLink = New System.Windows.Forms.LinkLabel()
        Me.UserTextBox = New System.Windows.Forms.TextBox()
        Me.UserCaptionLabel = New System.Windows.Forms.Label()
        Me.KeyTextBox = New System.Windows.Forms.TextBox()
        Me.KeyCaptionLabel = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.InfoLink = New System.Windows.Forms.LinkLabel()
        Me.DismissButton = New System.Windows.Forms.Button()
        Me.Tips = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.QrPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Panel1.Location = New System.Drawing.Point(8, 7)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(256, 235)
        Me.Panel1.TabIndex = 4
        Me.Tips.SetToolTip(Me.Panel1, "Ihr Schlüsselcode für GALDETRO Wegweiser Mobile.")
        '
        'SelectionLabel
        '
        Me.SelectionLabel.AutoSize = True
        Me.SelectionLabel.BackColor = System.Drawing.Color.Transparent
        Me.SelectionLabel.Location = New System.Drawing.Point(14, 199)
        Me.SelectionLabel.Name = "SelectionLabel"
        Me.SelectionLabel.Size = New System.Drawing.Size(249, 45)
        Me.SelectionLabel.TabIndex = 5
        Me.SelectionLabel.Text = resources.GetString("SelectionLabel.Text")
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(12, 14)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(168, 16)
        Me.TitleLabel.TabIndex = 6
        Me.TitleLabel.Text = "Anmeldedaten übertragen"
        '
        'QrPicture
        '
        Me.QrPicture.BackColor = System.Drawing.Color.Transparent
        Me.QrPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.QrPicture.Image = CType(resources.GetObject("QrPicture.Image"), System.Drawing.Image)
        Me.QrPicture.Location = New System.Drawing.Point(460, 16)
        Me.QrPicture.Name = "QrPicture"
        Me.QrPicture.Size = New System.Drawing.Size(33, 24)
        Me.QrPicture.TabIndex = 79
        Me.QrPicture.TabStop = False
        '
        'ThumbnailPanel
        '
        Me.ThumbnailPanel.BackColor = System.Drawing.Color.Transparent
        Me.ThumbnailPanel.Location = New System.Drawing.Point(511, -5)
        Me.ThumbnailPanel.Name = "ThumbnailPanel"
        Me.ThumbnailPanel.Size = New System.Drawing.Size(105, 59)
        Me.ThumbnailPanel.TabIndex = 80
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Panel3.Location = New System.Drawing.Point(331, 76)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(279, 257)
        Me.Panel3.TabIndex = 5
        '
        'ConfirmButton
        '
        Me.ConfirmButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ConfirmButton.Location = New System.Drawing.Point(331, 352)
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Size = New System.Drawing.Size(140, 29)
        Me.ConfirmButton.TabIndex = 83
        Me.ConfirmButton.Text = "Abbrechen"
        Me.Tips.SetToolTip(Me.ConfirmButton, "Das Fenster wird geschlossen ohne weitere Aktionen zu unternehmen.")
        Me.ConfirmButton.UseVisualStyleBackColor = True
        '
        'UrlCaptionLabel
        '
        Me.UrlCaptionLabel.AutoSize = True
        Me.UrlCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.UrlCaptionLabel.Location = New System.Drawing.Point(14, 61)
        Me.UrlCaptionLabel.Name = "UrlCaptionLabel"
        Me.UrlCaptionLabel.Size = New System.Drawing.Size(32, 15)
        Me.UrlCaptionLabel.TabIndex = 84
        Me.UrlCaptionLabel.Text = "URL:"
        '
        'UrlTextBox
        '
        Me.UrlTextBox.Location = New System.Drawing.Point(14, 79)
        Me.UrlTextBox.Name = "UrlTextBox"
        Me.UrlTextBox.ReadOnly = True
        Me.UrlTextBox.Size = New System.Drawing.Size(296, 21)
        Me.UrlTextBox.TabIndex = 85
        '
        'PrivacyLink
        '
        Me.PrivacyLink.AutoSize = True
        Me.PrivacyLink.BackColor = System.Drawing.Color.Transparent
        Me.PrivacyLink.Location = New System.Drawing.Point(328, 16)
        Me.PrivacyLink.Name = "PrivacyLink"
        Me.PrivacyLink.Size = New System.Drawing.Size(121, 15)
        Me.PrivacyLink.TabIndex = 86
        Me.PrivacyLink.TabStop = True
        Me.PrivacyLink.Text = "Live-Version anzeigen"
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(14, 125)
        Me.UserTextBox.Name = "UserTextBox"
        Me.UserTextBox.ReadOnly = True
        Me.UserTextBox.Size = New System.Drawing.Size(296, 21)
        Me.UserTextBox.TabIndex = 88
        '
        'UserCaptionLabel
        '
        Me.UserCaptionLabel.AutoSize = True
        Me.UserCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.UserCaptionLabel.Location = New System.Drawing.Point(14, 107)
        Me.UserCaptionLabel.Name = "UserCaptionLabel"
        Me.UserCaptionLabel.Size = New System.Drawing.Size(83, 15)
        Me.UserCaptionLabel.TabIndex = 87
        Me.UserCaptionLabel.Text = "Benutzername"
        '
        'KeyTextBox
        '
        Me.KeyTextBox.Location = New System.Drawing.Point(14, 171)
        Me.KeyTextBox.Name = "KeyTextBox"
        Me.KeyTextBox.ReadOnly = True
        Me.KeyTextBox.Size = New System.Drawing.Size(296, 21)
        Me.KeyTextBox.TabIndex = 90
        '
        'KeyCaptionLabel
        '
        Me.KeyCaptionLabel.AutoSize = True
        Me.KeyCaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.KeyCaptionLabel.Location = New System.Drawing.Point(14, 153)
        Me.KeyCaptionLabel.Name = "KeyCaptionLabel"
        Me.KeyCaptionLabel.Size = New System.Drawing.Size(123, 15)
        Me.KeyCaptionLabel.TabIndex = 89
        Me.KeyCaptionLabel.Text = "Mobilgerätekennung"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 276)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(276, 105)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "Bevor Sie die Anmeldedaten übertragen können, müssen die Entgegennahme sowie die " &
    "Verarbeitung Ihrer personenbezogenen Daten, die zur Nutzung der App erforderlich" &
    " sind, bestätigt werden."
        '
        'InfoLink
        '
        Me.InfoLink.AutoSize = True
        Me.InfoLink.BackColor = System.Drawing.Color.Transparent
        Me.InfoLink.Location = New System.Drawing.Point(14, 253)
        Me.InfoLink.Name = "InfoLink"
        Me.InfoLink.Size = New System.Drawing.Size(216, 15)
        Me.InfoLink.TabIndex = 92
        Me.InfoLink.TabStop = True
        Me.InfoLink.Text = "Datenschutzhinweise zur Nutzung der App"
        '
        'DismissButton
        '
        Me.DismissButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.DismissButton.Location = New System.Drawing.Point(478, 352)
        Me.DismissButton.Name = "DismissButton"
        Me.DismissButton.Size = New System.Drawing.Size(140, 29)
        Me.DismissButton.TabIndex = 93
        Me.DismissButton.Text = "Verbinden"
        Me.Tips.SetToolTip(Me.DismissButton, "Bestätigt die Entgegennahme und Verarbeitung Ihrer personenbezogenen Daten und üb" &
        "ertragen im Anschluss die Daten auf Ihre Kamera App.")
        Me.DismissButton.UseVisualStyleBackColor = True
        '
        'frmMblQrCode
        '
        Me.AcceptButton = Me.ConfirmButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.ConfirmButton
        Me.ClientSize = New System.Drawing.Size(626, 394)
        Me.Controls.Add(Me.DismissButton)
        Me.Controls.Add(Me.InfoLink)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.KeyTextBox)
        Me.Controls.Add(Me.KeyCaptionLabel)
        Me.Controls.Add(Me.UserTextBox)
        Me.Controls.Add(Me.UserCaptionLabel)
        Me.Controls.Add(Me.PrivacyLink)
        Me.Controls.Add(Me.UrlTextBox)
        Me.Controls.Add(Me.UrlCaptionLabel)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ThumbnailPanel)
        Me.Controls.Add(Me.QrPicture)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.SelectionLabel)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMblQrCode"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Verbinden Sie Ihre persönliche Kamera-App"
        CType(Me.QrPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents SelectionLabel As System.Windows.Forms.Label
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents QrPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ThumbnailPanel As System.Windows.Forms.Panel
    Public WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend WithEvents UrlCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents UrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrivacyLink As System.Windows.Forms.LinkLabel
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents KeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KeyCaptionLabel As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents InfoLink As System.Windows.Forms.LinkLabel
    Friend WithEvents DismissButton As System.Windows.Forms.Button
    Friend WithEvents Tips As System.Windows.Forms.ToolTip
End Class
