<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMblVorgang
    Inherits frmParGrand

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMblVorgang))
        Me.ButtonBar = New jvZweiButtons()
        Me.UrlLabel = New System.Windows.Forms.Label()
        Me.UrlBox = New System.Windows.Forms.TextBox()
        Me.PlanNameLabel = New System.Windows.Forms.Label()
        Me.PlanNameBox = New System.Windows.Forms.TextBox()
        Me.DurationLabel = New System.Windows.Forms.Label()
        Me.DurationBox = New System.Windows.Forms.TextBox()
        Me.JvCboNavII1 = New jvCboNavII()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StatusBox = New System.Windows.Forms.TextBox()
        Me.UidLabel = New System.Windows.Forms.Label()
        Me.UidBox = New System.Windows.Forms.TextBox()
        Me.SetbackButton = New System.Windows.Forms.Button()
        Me.CustomerNameLabel = New System.Windows.Forms.Label()
        Me.CustomerNameBox = New System.Windows.Forms.TextBox()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(756, 0)
        Me.Panel1.Size = New System.Drawing.Size(175, 96)
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(12, 17)
        Me.JvLblTtl1.Size = New System.Drawing.Size(82, 29)
        Me.JvLblTtl1.TabIndex = 2
        '
        'picF1
        '
        Me.picF1.Location = New System.Drawing.Point(437, 14)
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        '
        'ButtonBar
        '
        Me.ButtonBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonBar.AutoSize = True
        Me.ButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonBar.BackColor = System.Drawing.Color.Transparent
        Me.ButtonBar.HasChanged = False
        Me.ButtonBar.Location = New System.Drawing.Point(174, 294)
        Me.ButtonBar.Margin = New System.Windows.Forms.Padding(3, 3, 8, 3)
        Me.ButtonBar.Name = "ctlDreiButtons"
        Me.ButtonBar.Size = New System.Drawing.Size(353, 32)
        Me.ButtonBar.TabIndex = 16
        '
        'UrlLabel
        '
        Me.UrlLabel.AutoSize = True
        Me.UrlLabel.BackColor = System.Drawing.Color.Transparent
        Me.UrlLabel.Location = New System.Drawing.Point(13, 116)
        Me.UrlLabel.Name = "Label3"
        Me.UrlLabel.Size = New System.Drawing.Size(89, 15)
        Me.UrlLabel.TabIndex = 5
        Me.UrlLabel.Text = "zu erreichende URL"
        '
        'UrlBox
        '
        Me.UrlBox.Location = New System.Drawing.Point(13, 132)
        Me.UrlBox.Name = "txtUrl"
        Me.UrlBox.ReadOnly = True
        Me.UrlBox.Size = New System.Drawing.Size(514, 21)
        Me.UrlBox.TabIndex = 6
        '
        'PlanNameLabel
        '
        Me.PlanNameLabel.AutoSize = True
        Me.PlanNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.PlanNameLabel.Location = New System.Drawing.Point(13, 74)
        Me.PlanNameLabel.Name = "Label1"
        Me.PlanNameLabel.Size = New System.Drawing.Size(199, 15)
        Me.PlanNameLabel.TabIndex = 3
        Me.PlanNameLabel.Text = "Maßnahmenname (wie auf dem CD)"
        '
        'PlanNameBox
        '
        Me.PlanNameBox.Location = New System.Drawing.Point(13, 90)
        Me.PlanNameBox.Name = "txtPlanName"
        Me.PlanNameBox.ReadOnly = True
        Me.PlanNameBox.Size = New System.Drawing.Size(348, 21)
        Me.PlanNameBox.TabIndex = 4
        '
        'DurationLabel
        '
        Me.DurationLabel.AutoSize = True
        Me.DurationLabel.BackColor = System.Drawing.Color.Transparent
        Me.DurationLabel.Location = New System.Drawing.Point(13, 284)
        Me.DurationLabel.Name = "Label2"
        Me.DurationLabel.Size = New System.Drawing.Size(99, 15)
        Me.DurationLabel.TabIndex = 14
        Me.DurationLabel.Text = "Laufzeit in Tagen"
        '
        'DurationBox
        '
        Me.DurationBox.Location = New System.Drawing.Point(13, 301)
        Me.DurationBox.Name = "Laufzeit"
        Me.DurationBox.ReadOnly = True
        Me.DurationBox.Size = New System.Drawing.Size(94, 21)
        Me.DurationBox.TabIndex = 15
        '
        'JvCboNavII1
        '
        Me.JvCboNavII1.AutoSize = True
        Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1.Location = New System.Drawing.Point(13, 13)
        Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1.Name = "JvCboNavII1"
        Me.JvCboNavII1.Size = New System.Drawing.Size(350, 28)
        Me.JvCboNavII1.TabIndex = 1
        Me.JvCboNavII1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(13, 242)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 15)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Laufzeitstatus"
        '
        'StatusBox
        '
        Me.StatusBox.Location = New System.Drawing.Point(13, 258)
        Me.StatusBox.Name = "txtVrgStatusID"
        Me.StatusBox.ReadOnly = True
        Me.StatusBox.Size = New System.Drawing.Size(348, 21)
        Me.StatusBox.TabIndex = 12
        '
        'UidLabel
        '
        Me.UidLabel.AutoSize = True
        Me.UidLabel.BackColor = System.Drawing.Color.Transparent
        Me.UidLabel.Location = New System.Drawing.Point(13, 200)
        Me.UidLabel.Name = "Label5"
        Me.UidLabel.Size = New System.Drawing.Size(160, 15)
        Me.UidLabel.TabIndex = 9
        Me.UidLabel.Text = "benutzerbezogene Nummer"
        '
        'UidBox
        '
        Me.UidBox.Location = New System.Drawing.Point(13, 216)
        Me.UidBox.Name = "txtUid"
        Me.UidBox.ReadOnly = True
        Me.UidBox.Size = New System.Drawing.Size(348, 21)
        Me.UidBox.TabIndex = 10
        '
        'SetbackButton
        '
        Me.SetbackButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SetbackButton.Location = New System.Drawing.Point(369, 258)
        Me.SetbackButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SetbackButton.Name = "btnSetback"
        Me.SetbackButton.Size = New System.Drawing.Size(159, 22)
        Me.SetbackButton.TabIndex = 13
        Me.SetbackButton.Text = "Maßnahme entfernen"
        Me.SetbackButton.UseVisualStyleBackColor = True
        Me.SetbackButton.Visible = False
        '
        'CustomerNameLabel
        '
        Me.CustomerNameLabel.AutoSize = True
        Me.CustomerNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.CustomerNameLabel.Location = New System.Drawing.Point(13, 157)
        Me.CustomerNameLabel.Name = "Label6"
        Me.CustomerNameLabel.Size = New System.Drawing.Size(157, 15)
        Me.CustomerNameLabel.TabIndex = 7
        Me.CustomerNameLabel.Text = "kunden- od. städtebezogene"
        '
        'CustomerNameBox
        '
        Me.CustomerNameBox.Location = New System.Drawing.Point(13, 174)
        Me.CustomerNameBox.Name = "txtCstName"
        Me.CustomerNameBox.ReadOnly = True
        Me.CustomerNameBox.Size = New System.Drawing.Size(348, 21)
        Me.CustomerNameBox.TabIndex = 8
        '
        'frmMblVorgang
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(545, 340)
        Me.Controls.Add(Me.CustomerNameLabel)
        Me.Controls.Add(Me.CustomerNameBox)
        Me.Controls.Add(Me.SetbackButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.StatusBox)
        Me.Controls.Add(Me.UidLabel)
        Me.Controls.Add(Me.UidBox)
        Me.Controls.Add(Me.JvCboNavII1)
        Me.Controls.Add(Me.DurationLabel)
        Me.Controls.Add(Me.DurationBox)
        Me.Controls.Add(Me.PlanNameLabel)
        Me.Controls.Add(Me.PlanNameBox)
        Me.Controls.Add(Me.UrlLabel)
        Me.Controls.Add(Me.UrlBox)
        Me.Controls.Add(Me.ButtonBar)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(561, 379)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(561, 379)
        Me.Name = "frmMblVorgang"
        Me.ShowInTaskbar = False
        Me.Text = "Vorgang"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.ButtonBar, 0)
        Me.Controls.SetChildIndex(Me.UrlBox, 0)
        Me.Controls.SetChildIndex(Me.UrlLabel, 0)
        Me.Controls.SetChildIndex(Me.PlanNameBox, 0)
        Me.Controls.SetChildIndex(Me.PlanNameLabel, 0)
        Me.Controls.SetChildIndex(Me.DurationBox, 0)
        Me.Controls.SetChildIndex(Me.DurationLabel, 0)
        Me.Controls.SetChildIndex(Me.JvCboNavII1, 0)
        Me.Controls.SetChildIndex(Me.UidBox, 0)
        Me.Controls.SetChildIndex(Me.UidLabel, 0)
        Me.Controls.SetChildIndex(Me.StatusBox, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.SetbackButton, 0)
        Me.Controls.SetChildIndex(Me.CustomerNameBox, 0)
        Me.Controls.SetChildIndex(Me.CustomerNameLabel, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonBar As jvZweiButtons
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents UrlBox As System.Windows.Forms.TextBox
    Friend WithEvents PlanNameLabel As System.Windows.Forms.Label
    Friend WithEvents PlanNameBox As System.Windows.Forms.TextBox
    Friend WithEvents DurationLabel As System.Windows.Forms.Label
    Friend WithEvents DurationBox As System.Windows.Forms.TextBox
    Public WithEvents JvCboNavII1 As jvCboNavII
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents StatusBox As System.Windows.Forms.TextBox
    Friend WithEvents UidLabel As System.Windows.Forms.Label
    Friend WithEvents UidBox As System.Windows.Forms.TextBox
    Friend WithEvents SetbackButton As System.Windows.Forms.Button
    Friend WithEvents CustomerNameLabel As Label
    Friend WithEvents CustomerNameBox As TextBox
End Class
