<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAMS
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAMS))
        Me.BtnAmsSeldarioInfo = New System.Windows.Forms.Button
        Me.BtnInqaBauenInfo = New System.Windows.Forms.Button
        Me.BtnTelririxInfo = New System.Windows.Forms.Button
        Me.BtnOhsas18001Info = New System.Windows.Forms.Button
        Me.BtnAmsSeldarioImInternet = New System.Windows.Forms.Button
        Me.BtnInqaBauenImInternet = New System.Windows.Forms.Button
        Me.BtnTelririxImInternet = New System.Windows.Forms.Button
        Me.BtnOhsasImInternet = New System.Windows.Forms.Button
        Me.BtnClose = New System.Windows.Forms.Button
        Me.LblOhsas = New System.Windows.Forms.Label
        Me.GroupBoxOne = New System.Windows.Forms.GroupBox
        Me.BtnAmsDoku = New System.Windows.Forms.Button
        Me.PanelThree = New System.Windows.Forms.Panel
        Me.GroupBoxTwo = New System.Windows.Forms.GroupBox
        Me.PictureBoxFour = New System.Windows.Forms.PictureBox
        Me.GroupBoxThree = New System.Windows.Forms.GroupBox
        Me.BtnPrfbgnErst = New System.Windows.Forms.Button
        Me.PictureBoxThree = New System.Windows.Forms.PictureBox
        Me.GroupBoxFour = New System.Windows.Forms.GroupBox
        Me.ToolTipOne = New System.Windows.Forms.ToolTip(Me.components)
        Me.CameraPicture = New System.Windows.Forms.PictureBox
        Me.PanelTwo = New System.Windows.Forms.Panel
        Me.PicF1 = New System.Windows.Forms.PictureBox
        Me.TitleLabel = New Wegweiser.TitleLabelControl
        Me.GroupBoxOne.SuspendLayout()
        Me.GroupBoxTwo.SuspendLayout()
        CType(Me.PictureBoxFour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxThree.SuspendLayout()
        CType(Me.PictureBoxThree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxFour.SuspendLayout()
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnAmsSeldarioInfo
        '
        Me.BtnAmsSeldarioInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAmsSeldarioInfo.Location = New System.Drawing.Point(398, 74)
        Me.BtnAmsSeldarioInfo.Name = "btnAMSBAUInfo"
        Me.BtnAmsSeldarioInfo.Size = New System.Drawing.Size(150, 30)
        Me.BtnAmsSeldarioInfo.TabIndex = 3
        Me.BtnAmsSeldarioInfo.Text = "Manual"
        Me.BtnAmsSeldarioInfo.UseVisualStyleBackColor = True
        '
        'BtnInqaBauenInfo
        '
        Me.BtnInqaBauenInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BtnInqaBauenInfo.Location = New System.Drawing.Point(386, 26)
        Me.BtnInqaBauenInfo.Name = "btnINQABauenInfo"
        Me.BtnInqaBauenInfo.Size = New System.Drawing.Size(150, 30)
        Me.BtnInqaBauenInfo.TabIndex = 0
        Me.BtnInqaBauenInfo.Text = "Manual"
        Me.BtnInqaBauenInfo.UseVisualStyleBackColor = True
        '
        'BtnTelririxInfo
        '
        Me.BtnTelririxInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BtnTelririxInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnTelririxInfo.Location = New System.Drawing.Point(386, 22)
        Me.BtnTelririxInfo.Name = "btnTELRIRIXInfo"
        Me.BtnTelririxInfo.Size = New System.Drawing.Size(150, 30)
        Me.BtnTelririxInfo.TabIndex = 0
        Me.BtnTelririxInfo.Text = "Manual"
        Me.BtnTelririxInfo.UseVisualStyleBackColor = True
        '
        'BtnOhsas18001Info
        '
        Me.BtnOhsas18001Info.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOhsas18001Info.Location = New System.Drawing.Point(386, 26)
        Me.BtnOhsas18001Info.Name = "btnOHSAS18001Info"
        Me.BtnOhsas18001Info.Size = New System.Drawing.Size(150, 30)
        Me.BtnOhsas18001Info.TabIndex = 9
        Me.BtnOhsas18001Info.Text = "Manual"
        Me.BtnOhsas18001Info.UseVisualStyleBackColor = True
        '
        'BtnAmsSeldarioImInternet
        '
        Me.BtnAmsSeldarioImInternet.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAmsSeldarioImInternet.Location = New System.Drawing.Point(386, 62)
        Me.BtnAmsSeldarioImInternet.Name = "btnAMSBAUimInternet"
        Me.BtnAmsSeldarioImInternet.Size = New System.Drawing.Size(150, 30)
        Me.BtnAmsSeldarioImInternet.TabIndex = 4
        Me.BtnAmsSeldarioImInternet.Text = "Filme im &Internet  "
        Me.BtnAmsSeldarioImInternet.UseVisualStyleBackColor = True
        '
        'BtnInqaBauenImInternet
        '
        Me.BtnInqaBauenImInternet.BackColor = System.Drawing.SystemColors.Control
        Me.BtnInqaBauenImInternet.Location = New System.Drawing.Point(386, 62)
        Me.BtnInqaBauenImInternet.Name = "btnINQABauenImInternet"
        Me.BtnInqaBauenImInternet.Size = New System.Drawing.Size(150, 30)
        Me.BtnInqaBauenImInternet.TabIndex = 1
        Me.BtnInqaBauenImInternet.Text = "Manual im &Internet"
        Me.BtnInqaBauenImInternet.UseVisualStyleBackColor = True
        '
        'BtnTelririxImInternet
        '
        Me.BtnTelririxImInternet.BackColor = System.Drawing.SystemColors.Control
        Me.BtnTelririxImInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnTelririxImInternet.Location = New System.Drawing.Point(386, 57)
        Me.BtnTelririxImInternet.Name = "btnSCCimInternet"
        Me.BtnTelririxImInternet.Size = New System.Drawing.Size(150, 30)
        Me.BtnTelririxImInternet.TabIndex = 1
        Me.BtnTelririxImInternet.Text = "Filme im Intern&et  "
        Me.BtnTelririxImInternet.UseVisualStyleBackColor = True
        '
        'BtnOhsasImInternet
        '
        Me.BtnOhsasImInternet.BackColor = System.Drawing.SystemColors.Control
        Me.BtnOhsasImInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnOhsasImInternet.Location = New System.Drawing.Point(386, 62)
        Me.BtnOhsasImInternet.Name = "btnOHSASimInternet"
        Me.BtnOhsasImInternet.Size = New System.Drawing.Size(150, 30)
        Me.BtnOhsasImInternet.TabIndex = 10
        Me.BtnOhsasImInternet.Text = "Filme im Intern&et  "
        Me.BtnOhsasImInternet.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnClose.Location = New System.Drawing.Point(411, 309)
        Me.BtnClose.Name = "btnClose"
        Me.BtnClose.Size = New System.Drawing.Size(150, 30)
        Me.BtnClose.TabIndex = 11
        Me.BtnClose.Text = "S&chließen"
        Me.BtnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'LblOhsas
        '
        Me.LblOhsas.AutoSize = True
        Me.LblOhsas.BackColor = System.Drawing.Color.White
        Me.LblOhsas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblOhsas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOhsas.Location = New System.Drawing.Point(14, 26)
        Me.LblOhsas.Name = "lblOHSAS"
        Me.LblOhsas.Size = New System.Drawing.Size(172, 62)
        Me.LblOhsas.TabIndex = 8
        Me.LblOhsas.Text = "Labeln"
        Me.LblOhsas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxOne
        '
        Me.GroupBoxOne.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxOne.Controls.Add(Me.BtnAmsDoku)
        Me.GroupBoxOne.Controls.Add(Me.PanelThree)
        Me.GroupBoxOne.Controls.Add(Me.BtnAmsSeldarioImInternet)
        Me.GroupBoxOne.Location = New System.Drawing.Point(12, 48)
        Me.GroupBoxOne.Name = "GroupBox1"
        Me.GroupBoxOne.Size = New System.Drawing.Size(549, 138)
        Me.GroupBoxOne.TabIndex = 2
        Me.GroupBoxOne.TabStop = False
        Me.GroupBoxOne.Text = "ams SELDARIO"
        '
        'BtnAmsDoku
        '
        Me.BtnAmsDoku.BackColor = System.Drawing.SystemColors.Control
        Me.BtnAmsDoku.Location = New System.Drawing.Point(386, 98)
        Me.BtnAmsDoku.Name = "btnAmsDoku"
        Me.BtnAmsDoku.Size = New System.Drawing.Size(150, 30)
        Me.BtnAmsDoku.TabIndex = 92
        Me.BtnAmsDoku.Text = "Praxishilfen "
        Me.ToolTipOne.SetToolTip(Me.BtnAmsDoku, "Taschen aufreißer und andere Praxishilfen")
        Me.BtnAmsDoku.UseVisualStyleBackColor = True
        '
        'PanelThree
        '
        Me.PanelThree.BackColor = System.Drawing.Color.Transparent
        Me.PanelThree.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.PanelThree.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PanelThree.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelThree.Location = New System.Drawing.Point(9, 20)
        Me.PanelThree.Name = "Panel3"
        Me.PanelThree.Size = New System.Drawing.Size(95, 82)
        Me.PanelThree.TabIndex = 0
        '
        'GroupBoxTwo
        '
        Me.GroupBoxTwo.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxTwo.Controls.Add(Me.PictureBoxFour)
        Me.GroupBoxTwo.Controls.Add(Me.BtnInqaBauenInfo)
        Me.GroupBoxTwo.Controls.Add(Me.BtnInqaBauenImInternet)
        Me.GroupBoxTwo.Location = New System.Drawing.Point(12, 192)
        Me.GroupBoxTwo.Name = "GroupBox2"
        Me.GroupBoxTwo.Size = New System.Drawing.Size(549, 111)
        Me.GroupBoxTwo.TabIndex = 5
        Me.GroupBoxTwo.TabStop = False
        Me.GroupBoxTwo.Text = "Inq A Bauen"
        '
        'PictureBoxFour
        '
        Me.PictureBoxFour.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxFour.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBoxFour.InitialImage = CType(resources.GetObject("PictureBox4.InitialImage"), System.Drawing.Image)
        Me.PictureBoxFour.Location = New System.Drawing.Point(9, 32)
        Me.PictureBoxFour.Name = "PictureBox4"
        Me.PictureBoxFour.Size = New System.Drawing.Size(177, 65)
        Me.PictureBoxFour.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxFour.TabIndex = 18
        Me.PictureBoxFour.TabStop = False
        '
        'GroupBoxThree
        '
        Me.GroupBoxThree.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxThree.Controls.Add(Me.BtnPrfbgnErst)
        Me.GroupBoxThree.Controls.Add(Me.PictureBoxThree)
        Me.GroupBoxThree.Controls.Add(Me.BtnTelririxInfo)
        Me.GroupBoxThree.Controls.Add(Me.BtnTelririxImInternet)
        Me.GroupBoxThree.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBoxThree.Location = New System.Drawing.Point(12, 429)
        Me.GroupBoxThree.Name = "GroupBox3"
        Me.GroupBoxThree.Size = New System.Drawing.Size(549, 138)
        Me.GroupBoxThree.TabIndex = 6
        Me.GroupBoxThree.TabStop = False
        Me.GroupBoxThree.Text = "Inq A Bauen"
        Me.GroupBoxThree.Visible = False
        '
        'BtnPrfbgnErst
        '
        Me.BtnPrfbgnErst.BackColor = System.Drawing.SystemColors.Control
        Me.BtnPrfbgnErst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.BtnPrfbgnErst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnPrfbgnErst.Location = New System.Drawing.Point(386, 92)
        Me.BtnPrfbgnErst.Name = "btnPrfbgnErst"
        Me.BtnPrfbgnErst.Size = New System.Drawing.Size(150, 30)
        Me.BtnPrfbgnErst.TabIndex = 2
        Me.BtnPrfbgnErst.Text = "Überzeugen"
        Me.ToolTipOne.SetToolTip(Me.BtnPrfbgnErst, "Überzeugen und beraten mit  ams SELDARIO Überzeugen")
        Me.BtnPrfbgnErst.UseVisualStyleBackColor = True
        '
        'PictureBoxThree
        '
        Me.PictureBoxThree.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxThree.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBoxThree.InitialImage = CType(resources.GetObject("PictureBox3.InitialImage"), System.Drawing.Image)
        Me.PictureBoxThree.Location = New System.Drawing.Point(9, 42)
        Me.PictureBoxThree.Name = "PictureBox3"
        Me.PictureBoxThree.Size = New System.Drawing.Size(177, 70)
        Me.PictureBoxThree.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxThree.TabIndex = 18
        Me.PictureBoxThree.TabStop = False
        '
        'GroupBoxFour
        '
        Me.GroupBoxFour.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxFour.Controls.Add(Me.LblOhsas)
        Me.GroupBoxFour.Controls.Add(Me.BtnOhsas18001Info)
        Me.GroupBoxFour.Controls.Add(Me.BtnOhsasImInternet)
        Me.GroupBoxFour.Location = New System.Drawing.Point(12, 312)
        Me.GroupBoxFour.Name = "GroupBox4"
        Me.GroupBoxFour.Size = New System.Drawing.Size(549, 111)
        Me.GroupBoxFour.TabIndex = 7
        Me.GroupBoxFour.TabStop = False
        Me.GroupBoxFour.Text = "OHSAS 18001"
        Me.GroupBoxFour.Visible = False
        '
        'CameraPicture
        '
        Me.CameraPicture.BackColor = System.Drawing.Color.Transparent
        Me.CameraPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPicture.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
        Me.CameraPicture.Location = New System.Drawing.Point(414, 12)
        Me.CameraPicture.Name = "picCam"
        Me.CameraPicture.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPicture.Size = New System.Drawing.Size(28, 22)
        Me.CameraPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPicture.TabIndex = 91
        Me.CameraPicture.TabStop = False
        Me.ToolTipOne.SetToolTip(Me.CameraPicture, "Informationen zu ams SELDARIO zeigen")
        Me.CameraPicture.Visible = False
        '
        'PanelTwo
        '
        Me.PanelTwo.BackColor = System.Drawing.Color.Transparent
        Me.PanelTwo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PanelTwo.Location = New System.Drawing.Point(473, 0)
        Me.PanelTwo.Name = "Panel2"
        Me.PanelTwo.Size = New System.Drawing.Size(100, 50)
        Me.PanelTwo.TabIndex = 1
        '
        'PicF1
        '
        Me.PicF1.BackColor = System.Drawing.Color.Transparent
        Me.PicF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.PicF1.Location = New System.Drawing.Point(448, 12)
        Me.PicF1.Name = "picF1"
        Me.PicF1.Size = New System.Drawing.Size(28, 22)
        Me.PicF1.TabIndex = 90
        Me.PicF1.TabStop = False
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Location = New System.Drawing.Point(13, 9)
        Me.TitleLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.TitleLabel.Name = "JvLblTtl1"
        Me.TitleLabel.Size = New System.Drawing.Size(57, 24)
        Me.TitleLabel.TabIndex = 0
        '
        'frmAMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(574, 351)
        Me.Controls.Add(Me.PicF1)
        Me.Controls.Add(Me.GroupBoxFour)
        Me.Controls.Add(Me.CameraPicture)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.GroupBoxThree)
        Me.Controls.Add(Me.PanelTwo)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnAmsSeldarioInfo)
        Me.Controls.Add(Me.GroupBoxTwo)
        Me.Controls.Add(Me.GroupBoxOne)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmAMS", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmAMS
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAMS"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "ams SELDARIO - ams OHSAS 18001 - Qualifizierung  -  ams Infothek"
        Me.GroupBoxOne.ResumeLayout(False)
        Me.GroupBoxTwo.ResumeLayout(False)
        CType(Me.PictureBoxFour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxThree.ResumeLayout(False)
        CType(Me.PictureBoxThree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxFour.ResumeLayout(False)
        Me.GroupBoxFour.PerformLayout()
        CType(Me.CameraPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnAmsSeldarioInfo As System.Windows.Forms.Button
    Friend WithEvents BtnInqaBauenInfo As System.Windows.Forms.Button
    Friend WithEvents BtnTelririxInfo As System.Windows.Forms.Button
    Friend WithEvents BtnOhsas18001Info As System.Windows.Forms.Button
    Friend WithEvents BtnAmsSeldarioImInternet As System.Windows.Forms.Button
    Friend WithEvents BtnInqaBauenImInternet As System.Windows.Forms.Button
    Friend WithEvents BtnTelririxImInternet As System.Windows.Forms.Button
    Friend WithEvents BtnOhsasImInternet As System.Windows.Forms.Button
    Friend WithEvents PictureBoxThree As System.Windows.Forms.PictureBox
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents LblOhsas As System.Windows.Forms.Label
    Friend WithEvents GroupBoxOne As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxTwo As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxThree As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxFour As System.Windows.Forms.GroupBox
    Friend WithEvents BtnPrfbgnErst As System.Windows.Forms.Button
    Friend WithEvents ToolTipOne As System.Windows.Forms.ToolTip
    Friend WithEvents PanelTwo As System.Windows.Forms.Panel
    Friend WithEvents PicF1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxFour As System.Windows.Forms.PictureBox
    Friend WithEvents PanelThree As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As Wegweiser.TitleLabelControl
    Friend WithEvents CameraPicture As System.Windows.Forms.PictureBox
    Friend WithEvents BtnAmsDoku As System.Windows.Forms.Button
End Class
