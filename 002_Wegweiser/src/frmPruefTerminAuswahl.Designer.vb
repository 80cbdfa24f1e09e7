<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPruefTerminAuswahl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPruefTerminAuswahl))
        Me.GroupBoxStatus = New System.Windows.Forms.GroupBox()
        Me.RadioAll = New System.Windows.Forms.RadioButton()
        Me.RadioCompleted = New System.Windows.Forms.RadioButton()
        Me.RadioOpen = New System.Windows.Forms.RadioButton()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.GroupBoxDates = New System.Windows.Forms.GroupBox()
        Me.ToDate = New lorreVel.jvDatum()
        Me.FromDate = New lorreVel.jvDatum()
        Me.LabelTo = New System.Windows.Forms.Label()
        Me.LabelFrom = New System.Windows.Forms.Label()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.DesignButton = New System.Windows.Forms.Button()
        Me.PreviewPanel = New System.Windows.Forms.Panel()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.GroupBoxStatus.SuspendLayout()
        Me.GroupBoxDates.SuspendLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBoxStatus.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxStatus.Controls.Add(Me.RadioAll)
        Me.GroupBoxStatus.Controls.Add(Me.RadioCompleted)
        Me.GroupBoxStatus.Controls.Add(Me.RadioOpen)
        Me.GroupBoxStatus.Location = New System.Drawing.Point(14, 63)
        Me.GroupBoxStatus.Name = "GroupBox1"
        Me.GroupBoxStatus.Size = New System.Drawing.Size(210, 107)
        Me.GroupBoxStatus.TabIndex = 3
        Me.GroupBoxStatus.TabStop = False
        Me.GroupBoxStatus.Text = "Auswertung erstellen"
        '
        'rbAlle
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.Location = New System.Drawing.Point(24, 73)
        Me.RadioAll.Name = "rbAlle"
        Me.RadioAll.Size = New System.Drawing.Size(45, 19)
        Me.RadioAll.TabIndex = 2
        Me.RadioAll.TabStop = True
        Me.RadioAll.Text = "Alle"
        Me.RadioAll.UseVisualStyleBackColor = True
        '
        'rbDurchgef
        '
        Me.RadioCompleted.AutoSize = True
        Me.RadioCompleted.Location = New System.Drawing.Point(24, 47)
        Me.RadioCompleted.Name = "rbDurchgef"
        Me.RadioCompleted.Size = New System.Drawing.Size(94, 19)
        Me.RadioCompleted.TabIndex = 1
        Me.RadioCompleted.TabStop = True
        Me.RadioCompleted.Text = "Durchgeführt"
        Me.RadioCompleted.UseVisualStyleBackColor = True
        '
        'rbOffen
        '
        Me.RadioOpen.AutoSize = True
        Me.RadioOpen.Location = New System.Drawing.Point(24, 21)
        Me.RadioOpen.Name = "rbOffen"
        Me.RadioOpen.Size = New System.Drawing.Size(52, 19)
        Me.RadioOpen.TabIndex = 0
        Me.RadioOpen.TabStop = True
        Me.RadioOpen.Text = "Offen"
        Me.RadioOpen.UseVisualStyleBackColor = True
        '
        'lblTtl2
        '
        Me.SubtitleLabel.AutoSize = True
        Me.SubtitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.SubtitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubtitleLabel.Location = New System.Drawing.Point(10, 17)
        Me.SubtitleLabel.Name = "lblTtl2"
        Me.SubtitleLabel.Size = New System.Drawing.Size(138, 16)
        Me.SubtitleLabel.TabIndex = 0
        Me.SubtitleLabel.Text = "Daten-Auswahl"
        '
        'GroupBox2
        '
        Me.GroupBoxDates.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxDates.Controls.Add(Me.ToDate)
        Me.GroupBoxDates.Controls.Add(Me.FromDate)
        Me.GroupBoxDates.Controls.Add(Me.LabelTo)
        Me.GroupBoxDates.Controls.Add(Me.LabelFrom)
        Me.GroupBoxDates.Location = New System.Drawing.Point(237, 63)
        Me.GroupBoxDates.Name = "GroupBox2"
        Me.GroupBoxDates.Size = New System.Drawing.Size(211, 107)
        Me.GroupBoxDates.TabIndex = 4
        Me.GroupBoxDates.TabStop = False
        Me.GroupBoxDates.Text = "Zeitraum:"
        '
        'jedBis
        '
        Me.ToDate.AnderesDatum = Nothing
        Me.ToDate.AutoSize = True
        Me.ToDate.BackColor = System.Drawing.Color.Transparent
        Me.ToDate.Davor = False
        Me.ToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToDate.IstAufgeklappt = False
        Me.ToDate.jvFormat = Nothing
        Me.ToDate.Location = New System.Drawing.Point(71, 72)
        Me.ToDate.Margin = New System.Windows.Forms.Padding(0)
        Me.ToDate.Name = "jedBis"
        Me.ToDate.Size = New System.Drawing.Size(112, 21)
        Me.ToDate.TabIndex = 5
        '
        'jedVon
        '
        Me.FromDate.AnderesDatum = Nothing
        Me.FromDate.AutoSize = True
        Me.FromDate.BackColor = System.Drawing.Color.Transparent
        Me.FromDate.Davor = False
        Me.FromDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FromDate.IstAufgeklappt = False
        Me.FromDate.jvFormat = Nothing
        Me.FromDate.Location = New System.Drawing.Point(71, 46)
        Me.FromDate.Margin = New System.Windows.Forms.Padding(0)
        Me.FromDate.Name = "jedVon"
        Me.FromDate.Size = New System.Drawing.Size(112, 21)
        Me.FromDate.TabIndex = 4
        '
        'Label3
        '
        Me.LabelTo.AutoSize = True
        Me.LabelTo.Location = New System.Drawing.Point(27, 75)
        Me.LabelTo.Name = "Label3"
        Me.LabelTo.Size = New System.Drawing.Size(24, 15)
        Me.LabelTo.TabIndex = 2
        Me.LabelTo.Text = "bis:"
        '
        'Label2
        '
        Me.LabelFrom.AutoSize = True
        Me.LabelFrom.Location = New System.Drawing.Point(27, 49)
        Me.LabelFrom.Name = "Label2"
        Me.LabelFrom.Size = New System.Drawing.Size(26, 15)
        Me.LabelFrom.TabIndex = 0
        Me.LabelFrom.Text = "von:"
        '
        'btnAbbruch
        '
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AbortButton.Location = New System.Drawing.Point(275, 187)
        Me.AbortButton.Name = "btnAbbruch"
        Me.AbortButton.Size = New System.Drawing.Size(175, 32)
        Me.AbortButton.TabIndex = 6
        Me.AbortButton.Text = "A&bbruch"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'btnDruck
        '
        Me.PrintButton.Location = New System.Drawing.Point(93, 187)
        Me.PrintButton.Name = "btnDruck"
        Me.PrintButton.Size = New System.Drawing.Size(175, 32)
        Me.PrintButton.TabIndex = 5
        Me.PrintButton.Text = "&Anzeigen"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'btndesign
        '
        Me.DesignButton.Location = New System.Drawing.Point(238, 20)
        Me.DesignButton.Name = "btndesign"
        Me.DesignButton.Size = New System.Drawing.Size(30, 25)
        Me.DesignButton.TabIndex = 1
        Me.DesignButton.Text = "d"
        Me.DesignButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.PreviewPanel.BackColor = System.Drawing.Color.Transparent
        Me.PreviewPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PreviewPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.PreviewPanel.Location = New System.Drawing.Point(356, 2)
        Me.PreviewPanel.Name = "Panel1"
        Me.PreviewPanel.Size = New System.Drawing.Size(105, 55)
        Me.PreviewPanel.TabIndex = 2
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(323, 17)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 66
        Me.picF1.TabStop = False
        '
        'frmPruefTerminAuswahl
        '
        Me.AcceptButton = Me.PrintButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.AbortButton
        Me.ClientSize = New System.Drawing.Size(462, 232)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.PreviewPanel)
        Me.Controls.Add(Me.DesignButton)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.GroupBoxDates)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.GroupBoxStatus)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmPruefTerminAuswahl", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmPruefTerminAuswahl
        Me.Name = "frmPruefTerminAuswahl"
        Me.Text = "Termin-Auswertung"
        Me.GroupBoxStatus.ResumeLayout(False)
        Me.GroupBoxStatus.PerformLayout()
        Me.GroupBoxDates.ResumeLayout(False)
        Me.GroupBoxDates.PerformLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBoxStatus As GroupBox
    Friend WithEvents SubtitleLabel As Label
    Friend WithEvents GroupBoxDates As GroupBox
    Friend WithEvents RadioAll As RadioButton
    Friend WithEvents RadioCompleted As RadioButton
    Friend WithEvents RadioOpen As RadioButton
    Friend WithEvents LabelTo As Label
    Friend WithEvents LabelFrom As Label
    Friend WithEvents AbortButton As Button
    Friend WithEvents PrintButton As Button
    Friend WithEvents DesignButton As Button
    Friend WithEvents PreviewPanel As Panel
    Friend WithEvents ToDate As lorreVel.jvDatum
    Friend WithEvents FromDate As lorreVel.jvDatum
    Protected Friend WithEvents picF1 As PictureBox
End Class
