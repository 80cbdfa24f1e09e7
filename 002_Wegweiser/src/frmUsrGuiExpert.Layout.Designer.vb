Partial Class frmUsrGuiExpert
    Inherits frmParGrand

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsrGuiExpert))
        Me.OptionRadio1 = New System.Windows.Forms.RadioButton()
        Me.OptionGroup1 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio2 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio3 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio4 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel1 = New System.Windows.Forms.Label()
        Me.OptionGroup2 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio5 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio6 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio7 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel2 = New System.Windows.Forms.Label()
        Me.OptionGroup3 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio8 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio9 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio10 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel3 = New System.Windows.Forms.Label()
        Me.OptionGroup4 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio11 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio12 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio13 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel4 = New System.Windows.Forms.Label()
        Me.OptionRadio14 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio15 = New System.Windows.Forms.RadioButton()
        Me.OptionGroup5 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio16 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio17 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio18 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel5 = New System.Windows.Forms.Label()
        Me.OptionGroup6 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio19 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio20 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio21 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel6 = New System.Windows.Forms.Label()
        Me.OptionGroup7 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio22 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio23 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio24 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel7 = New System.Windows.Forms.Label()
        Me.OptionGroup8 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio25 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio26 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio27 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel8 = New System.Windows.Forms.Label()
        Me.OptionGroup9 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio28 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio29 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio30 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel9 = New System.Windows.Forms.Label()
        Me.OptionCheck1 = New System.Windows.Forms.CheckBox()
        Me.OptionCheck2 = New System.Windows.Forms.CheckBox()
        Me.OptionCheck3 = New System.Windows.Forms.CheckBox()
        Me.OptionGroup10 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio31 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio32 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio33 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel10 = New System.Windows.Forms.Label()
        Me.OptionGroup11 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio34 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio35 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio36 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel11 = New System.Windows.Forms.Label()
        Me.OptionGroup12 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio37 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio38 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio39 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel12 = New System.Windows.Forms.Label()
        Me.OptionGroup13 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio40 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio41 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio42 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel13 = New System.Windows.Forms.Label()
        Me.OptionGroup14 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio43 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio44 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio45 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel14 = New System.Windows.Forms.Label()
        Me.OptionGroup15 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio46 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio47 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio48 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel15 = New System.Windows.Forms.Label()
        Me.OptionGroup16 = New System.Windows.Forms.GroupBox()
        Me.OptionRadio49 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio50 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio51 = New System.Windows.Forms.RadioButton()
        Me.OptionLabel16 = New System.Windows.Forms.Label()
        Me.SourceGroup = New System.Windows.Forms.GroupBox()
        Me.SourceFileRadio = New System.Windows.Forms.RadioButton()
        Me.SourceUrlRadio = New System.Windows.Forms.RadioButton()
        Me.SourceBrowseRadio = New System.Windows.Forms.RadioButton()
        Me.SourceLabel = New System.Windows.Forms.Label()
        Me.TargetGroup = New System.Windows.Forms.GroupBox()
        Me.TargetFileRadio = New System.Windows.Forms.RadioButton()
        Me.TargetUrlRadio = New System.Windows.Forms.RadioButton()
        Me.TargetBrowseRadio = New System.Windows.Forms.RadioButton()
        Me.TargetLabel = New System.Windows.Forms.Label()
        Me.TargetHintLabel = New System.Windows.Forms.Label()
        Me.TargetNoteLabel = New System.Windows.Forms.Label()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.FirstNextButton = New System.Windows.Forms.Button()
        Me.FirstBackButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SecondNextButton = New System.Windows.Forms.Button()
        Me.SecondBackButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.ThirdNextButton = New System.Windows.Forms.Button()
        Me.ThirdBackButton = New System.Windows.Forms.Button()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.FourthNextButton = New System.Windows.Forms.Button()
        Me.FourthBackButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.FirstTabPage = New System.Windows.Forms.TabPage()
        Me.PreviewLabel = New System.Windows.Forms.Label()
        Me.ProgressLabel = New System.Windows.Forms.Label()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.SecondTabLabel = New System.Windows.Forms.Label()
        Me.SecondTabPage = New System.Windows.Forms.TabPage()
        Me.ApplyLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.ThirdTabLabel = New System.Windows.Forms.Label()
        Me.ThirdTabPage = New System.Windows.Forms.TabPage()
        Me.CancelLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.ThirdHintLabel = New System.Windows.Forms.Label()
        Me.FourthTabPage = New System.Windows.Forms.TabPage()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.WizardTabs = New System.Windows.Forms.TabControl()
        Me.HelpTabPage = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ExitLabel = New System.Windows.Forms.Label()
        Me.ResultLabel = New System.Windows.Forms.Label()
        Me.ClosingLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ButtonPanel = New jvZweiButtons()
        Me.SgpAlVisButton = New System.Windows.Forms.Button()
        Me.SgpClVisButton = New System.Windows.Forms.Button()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionGroup1.SuspendLayout()
        Me.OptionGroup2.SuspendLayout()
        Me.OptionGroup3.SuspendLayout()
        Me.OptionGroup4.SuspendLayout()
        Me.OptionGroup5.SuspendLayout()
        Me.OptionGroup6.SuspendLayout()
        Me.OptionGroup7.SuspendLayout()
        Me.OptionGroup8.SuspendLayout()
        Me.OptionGroup9.SuspendLayout()
        Me.OptionGroup10.SuspendLayout()
        Me.OptionGroup11.SuspendLayout()
        Me.OptionGroup12.SuspendLayout()
        Me.OptionGroup13.SuspendLayout()
        Me.OptionGroup14.SuspendLayout()
        Me.OptionGroup15.SuspendLayout()
        Me.OptionGroup16.SuspendLayout()
        Me.SourceGroup.SuspendLayout()
        Me.TargetGroup.SuspendLayout()
        Me.FirstTabPage.SuspendLayout()
        Me.SecondTabPage.SuspendLayout()
        Me.ThirdTabPage.SuspendLayout()
        Me.FourthTabPage.SuspendLayout()
        Me.WizardTabs.SuspendLayout()
        Me.HelpTabPage.SuspendLayout()
        Me.SuspendLayout()
        'Panel1
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(475, 0)
        Me.Panel1.Size = New System.Drawing.Size(120, 60)
        'JvLblTtl1
        Me.JvLblTtl1.Location = New System.Drawing.Point(14, 18)
        Me.JvLblTtl1.Size = New System.Drawing.Size(71, 28)
        Me.JvLblTtl1.Visible = True
        'picF1
        Me.picF1.Location = New System.Drawing.Point(436, 15)
        Me.picF1.Size = New System.Drawing.Size(38, 26)
        'OptionRadio1
        Me.OptionRadio1.AutoCheck = False
        Me.OptionRadio1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionRadio1.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionRadio1.Location = New System.Drawing.Point(87, 0)
        Me.OptionRadio1.Name = "OptionRadio1"
        Me.OptionRadio1.Size = New System.Drawing.Size(67, 31)
        Me.OptionRadio1.TabIndex = 5
        Me.OptionRadio1.TabStop = True
        Me.OptionRadio1.Text = "P"
        Me.OptionRadio1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.OptionRadio1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.OptionRadio1.UseVisualStyleBackColor = False
        'OptionGroup1
        Me.OptionGroup1.Controls.Add(Me.OptionRadio2)
        Me.OptionGroup1.Controls.Add(Me.OptionRadio3)
        Me.OptionGroup1.Controls.Add(Me.OptionRadio4)
        Me.OptionGroup1.Controls.Add(Me.OptionLabel1)
        Me.OptionGroup1.Location = New System.Drawing.Point(6, 53)
        Me.OptionGroup1.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup1.Name = "OptionGroup1"
        Me.OptionGroup1.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup1.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup1.TabIndex = 2
        Me.OptionGroup1.TabStop = False
        'OptionRadio2
        Me.OptionRadio2.AutoSize = True
        Me.OptionRadio2.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio2.Name = "OptionRadio2"
        Me.OptionRadio2.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio2.TabIndex = 3
        Me.OptionRadio2.TabStop = True
        Me.OptionRadio2.UseVisualStyleBackColor = True
        'OptionRadio3
        Me.OptionRadio3.AutoSize = True
        Me.OptionRadio3.Location = New System.Drawing.Point(188, 7)
        Me.OptionRadio3.Name = "OptionRadio3"
        Me.OptionRadio3.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio3.TabIndex = 2
        Me.OptionRadio3.TabStop = True
        Me.OptionRadio3.UseVisualStyleBackColor = True
        'OptionRadio4
        Me.OptionRadio4.AutoSize = True
        Me.OptionRadio4.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio4.Name = "OptionRadio4"
        Me.OptionRadio4.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio4.TabIndex = 1
        Me.OptionRadio4.TabStop = True
        Me.OptionRadio4.UseVisualStyleBackColor = True
        'OptionLabel1
        Me.OptionLabel1.AutoSize = True
        Me.OptionLabel1.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel1.Name = "OptionLabel1"
        Me.OptionLabel1.Size = New System.Drawing.Size(94, 13)
        Me.OptionLabel1.TabIndex = 0
        Me.OptionLabel1.Text = "Prävention"
        'OptionGroup2
        Me.OptionGroup2.Controls.Add(Me.OptionRadio5)
        Me.OptionGroup2.Controls.Add(Me.OptionRadio6)
        Me.OptionGroup2.Controls.Add(Me.OptionRadio7)
        Me.OptionGroup2.Controls.Add(Me.OptionLabel2)
        Me.OptionGroup2.Location = New System.Drawing.Point(6, 71)
        Me.OptionGroup2.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup2.Name = "OptionGroup2"
        Me.OptionGroup2.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup2.Size = New System.Drawing.Size(308, 25)
        Me.OptionGroup2.TabIndex = 3
        Me.OptionGroup2.TabStop = False
        'OptionRadio5
        Me.OptionRadio5.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio5.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio5.Name = "OptionRadio5"
        Me.OptionRadio5.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio5.TabIndex = 3
        Me.OptionRadio5.TabStop = True
        Me.OptionRadio5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio5.UseVisualStyleBackColor = False
        'OptionRadio6
        Me.OptionRadio6.Location = New System.Drawing.Point(188, 7)
        Me.OptionRadio6.Name = "OptionRadio6"
        Me.OptionRadio6.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio6.TabIndex = 2
        Me.OptionRadio6.TabStop = True
        Me.OptionRadio6.UseVisualStyleBackColor = True
        'OptionRadio7
        Me.OptionRadio7.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio7.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio7.Name = "OptionRadio7"
        Me.OptionRadio7.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio7.TabIndex = 1
        Me.OptionRadio7.TabStop = True
        Me.OptionRadio7.UseVisualStyleBackColor = True
        'OptionLabel2
        Me.OptionLabel2.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel2.Name = "OptionLabel2"
        Me.OptionLabel2.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel2.TabIndex = 0
        Me.OptionLabel2.Text = "G"
        'OptionGroup3
        Me.OptionGroup3.Controls.Add(Me.OptionRadio8)
        Me.OptionGroup3.Controls.Add(Me.OptionRadio9)
        Me.OptionGroup3.Controls.Add(Me.OptionRadio10)
        Me.OptionGroup3.Controls.Add(Me.OptionLabel3)
        Me.OptionGroup3.Location = New System.Drawing.Point(6, 89)
        Me.OptionGroup3.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup3.Name = "OptionGroup3"
        Me.OptionGroup3.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup3.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup3.TabIndex = 8
        Me.OptionGroup3.TabStop = False
        'OptionRadio8
        Me.OptionRadio8.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio8.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio8.Name = "OptionRadio8"
        Me.OptionRadio8.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio8.TabIndex = 3
        Me.OptionRadio8.TabStop = True
        Me.OptionRadio8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio8.UseVisualStyleBackColor = False
        'OptionRadio9
        Me.OptionRadio9.Location = New System.Drawing.Point(187, 8)
        Me.OptionRadio9.Name = "OptionRadio9"
        Me.OptionRadio9.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio9.TabIndex = 2
        Me.OptionRadio9.TabStop = True
        Me.OptionRadio9.UseVisualStyleBackColor = True
        'OptionRadio10
        Me.OptionRadio10.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio10.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio10.Name = "OptionRadio10"
        Me.OptionRadio10.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio10.TabIndex = 1
        Me.OptionRadio10.TabStop = True
        Me.OptionRadio10.UseVisualStyleBackColor = True
        'OptionLabel3
        Me.OptionLabel3.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel3.Name = "OptionLabel3"
        Me.OptionLabel3.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel3.TabIndex = 0
        Me.OptionLabel3.Text = "V"
        'OptionGroup4
        Me.OptionGroup4.Controls.Add(Me.OptionRadio11)
        Me.OptionGroup4.Controls.Add(Me.OptionRadio12)
        Me.OptionGroup4.Controls.Add(Me.OptionRadio13)
        Me.OptionGroup4.Controls.Add(Me.OptionLabel4)
        Me.OptionGroup4.Location = New System.Drawing.Point(6, 107)
        Me.OptionGroup4.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup4.Name = "OptionGroup4"
        Me.OptionGroup4.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup4.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup4.TabIndex = 9
        Me.OptionGroup4.TabStop = False
        'OptionRadio11
        Me.OptionRadio11.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio11.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio11.Name = "OptionRadio11"
        Me.OptionRadio11.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio11.TabIndex = 3
        Me.OptionRadio11.TabStop = True
        Me.OptionRadio11.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio11.UseVisualStyleBackColor = False
        'OptionRadio12
        Me.OptionRadio12.Location = New System.Drawing.Point(187, 8)
        Me.OptionRadio12.Name = "OptionRadio12"
        Me.OptionRadio12.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio12.TabIndex = 2
        Me.OptionRadio12.TabStop = True
        Me.OptionRadio12.UseVisualStyleBackColor = True
        'OptionRadio13
        Me.OptionRadio13.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio13.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio13.Name = "OptionRadio13"
        Me.OptionRadio13.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio13.TabIndex = 1
        Me.OptionRadio13.TabStop = True
        Me.OptionRadio13.UseVisualStyleBackColor = True
        'OptionLabel4
        Me.OptionLabel4.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel4.Name = "OptionLabel4"
        Me.OptionLabel4.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel4.TabIndex = 0
        Me.OptionLabel4.Text = "K"
        'OptionRadio14
        Me.OptionRadio14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionRadio14.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionRadio14.Location = New System.Drawing.Point(247, 0)
        Me.OptionRadio14.Name = "OptionRadio14"
        Me.OptionRadio14.Size = New System.Drawing.Size(65, 31)
        Me.OptionRadio14.TabIndex = 7
        Me.OptionRadio14.Text = "XXX"
        Me.OptionRadio14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OptionRadio14.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.OptionRadio14.UseVisualStyleBackColor = False
        'OptionRadio15
        Me.OptionRadio15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionRadio15.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionRadio15.Location = New System.Drawing.Point(168, 0)
        Me.OptionRadio15.Name = "OptionRadio15"
        Me.OptionRadio15.Size = New System.Drawing.Size(65, 31)
        Me.OptionRadio15.TabIndex = 6
        Me.OptionRadio15.Text = "Monate"
        Me.OptionRadio15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OptionRadio15.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.OptionRadio15.UseVisualStyleBackColor = False
        'OptionGroup5
        Me.OptionGroup5.Controls.Add(Me.OptionRadio16)
        Me.OptionGroup5.Controls.Add(Me.OptionRadio17)
        Me.OptionGroup5.Controls.Add(Me.OptionRadio18)
        Me.OptionGroup5.Controls.Add(Me.OptionLabel5)
        Me.OptionGroup5.Location = New System.Drawing.Point(6, 34)
        Me.OptionGroup5.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionGroup5.Name = "OptionGroup5"
        Me.OptionGroup5.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup5.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup5.TabIndex = 1
        Me.OptionGroup5.TabStop = False
        'OptionRadio16
        Me.OptionRadio16.AutoSize = True
        Me.OptionRadio16.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio16.Name = "OptionRadio16"
        Me.OptionRadio16.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio16.TabIndex = 3
        Me.OptionRadio16.TabStop = True
        Me.OptionRadio16.UseVisualStyleBackColor = True
        'OptionRadio17
        Me.OptionRadio17.AutoSize = True
        Me.OptionRadio17.Location = New System.Drawing.Point(188, 7)
        Me.OptionRadio17.Name = "OptionRadio17"
        Me.OptionRadio17.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio17.TabIndex = 2
        Me.OptionRadio17.TabStop = True
        Me.OptionRadio17.UseVisualStyleBackColor = True
        'OptionRadio18
        Me.OptionRadio18.AutoSize = True
        Me.OptionRadio18.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio18.Name = "OptionRadio18"
        Me.OptionRadio18.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio18.TabIndex = 1
        Me.OptionRadio18.TabStop = True
        Me.OptionRadio18.UseVisualStyleBackColor = True
        'OptionLabel5
        Me.OptionLabel5.AutoSize = True
        Me.OptionLabel5.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel5.Name = "OptionLabel5"
        Me.OptionLabel5.Size = New System.Drawing.Size(56, 13)
        Me.OptionLabel5.TabIndex = 0
        Me.OptionLabel5.Text = "Tätigkeit"
        'OptionGroup6
        Me.OptionGroup6.Controls.Add(Me.OptionRadio19)
        Me.OptionGroup6.Controls.Add(Me.OptionRadio20)
        Me.OptionGroup6.Controls.Add(Me.OptionRadio21)
        Me.OptionGroup6.Controls.Add(Me.OptionLabel6)
        Me.OptionGroup6.Location = New System.Drawing.Point(6, 125)
        Me.OptionGroup6.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup6.Name = "OptionGroup6"
        Me.OptionGroup6.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup6.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup6.TabIndex = 10
        Me.OptionGroup6.TabStop = False
        'OptionRadio19
        Me.OptionRadio19.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio19.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio19.Name = "OptionRadio19"
        Me.OptionRadio19.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio19.TabIndex = 3
        Me.OptionRadio19.TabStop = True
        Me.OptionRadio19.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio19.UseVisualStyleBackColor = False
        'OptionRadio20
        Me.OptionRadio20.Location = New System.Drawing.Point(187, 8)
        Me.OptionRadio20.Name = "OptionRadio20"
        Me.OptionRadio20.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio20.TabIndex = 2
        Me.OptionRadio20.TabStop = True
        Me.OptionRadio20.UseVisualStyleBackColor = True
        'OptionRadio21
        Me.OptionRadio21.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio21.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio21.Name = "OptionRadio21"
        Me.OptionRadio21.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio21.TabIndex = 1
        Me.OptionRadio21.TabStop = True
        Me.OptionRadio21.UseVisualStyleBackColor = True
        'OptionLabel6
        Me.OptionLabel6.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel6.Name = "OptionLabel6"
        Me.OptionLabel6.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel6.TabIndex = 0
        Me.OptionLabel6.Text = "N"
        'OptionGroup7
        Me.OptionGroup7.Controls.Add(Me.OptionRadio22)
        Me.OptionGroup7.Controls.Add(Me.OptionRadio23)
        Me.OptionGroup7.Controls.Add(Me.OptionRadio24)
        Me.OptionGroup7.Controls.Add(Me.OptionLabel7)
        Me.OptionGroup7.Location = New System.Drawing.Point(6, 143)
        Me.OptionGroup7.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup7.Name = "OptionGroup7"
        Me.OptionGroup7.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup7.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup7.TabIndex = 11
        Me.OptionGroup7.TabStop = False
        'OptionRadio22
        Me.OptionRadio22.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio22.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio22.Name = "OptionRadio22"
        Me.OptionRadio22.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio22.TabIndex = 3
        Me.OptionRadio22.TabStop = True
        Me.OptionRadio22.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio22.UseVisualStyleBackColor = False
        'OptionRadio23
        Me.OptionRadio23.Location = New System.Drawing.Point(187, 8)
        Me.OptionRadio23.Name = "OptionRadio23"
        Me.OptionRadio23.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio23.TabIndex = 2
        Me.OptionRadio23.TabStop = True
        Me.OptionRadio23.UseVisualStyleBackColor = True
        'OptionRadio24
        Me.OptionRadio24.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio24.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio24.Name = "OptionRadio24"
        Me.OptionRadio24.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio24.TabIndex = 1
        Me.OptionRadio24.TabStop = True
        Me.OptionRadio24.UseVisualStyleBackColor = True
        'OptionLabel7
        Me.OptionLabel7.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel7.Name = "OptionLabel7"
        Me.OptionLabel7.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel7.TabIndex = 0
        Me.OptionLabel7.Text = "sg"
        'OptionGroup8
        Me.OptionGroup8.Controls.Add(Me.OptionRadio25)
        Me.OptionGroup8.Controls.Add(Me.OptionRadio26)
        Me.OptionGroup8.Controls.Add(Me.OptionRadio27)
        Me.OptionGroup8.Controls.Add(Me.OptionLabel8)
        Me.OptionGroup8.Location = New System.Drawing.Point(6, 161)
        Me.OptionGroup8.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup8.Name = "OptionGroup8"
        Me.OptionGroup8.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup8.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup8.TabIndex = 12
        Me.OptionGroup8.TabStop = False
        'OptionRadio25
        Me.OptionRadio25.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio25.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio25.Name = "OptionRadio25"
        Me.OptionRadio25.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio25.TabIndex = 3
        Me.OptionRadio25.TabStop = True
        Me.OptionRadio25.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio25.UseVisualStyleBackColor = False
        'OptionRadio26
        Me.OptionRadio26.Location = New System.Drawing.Point(187, 8)
        Me.OptionRadio26.Name = "OptionRadio26"
        Me.OptionRadio26.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio26.TabIndex = 2
        Me.OptionRadio26.TabStop = True
        Me.OptionRadio26.UseVisualStyleBackColor = True
        'OptionRadio27
        Me.OptionRadio27.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio27.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio27.Name = "OptionRadio27"
        Me.OptionRadio27.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio27.TabIndex = 1
        Me.OptionRadio27.TabStop = True
        Me.OptionRadio27.UseVisualStyleBackColor = True
        'OptionLabel8
        Me.OptionLabel8.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel8.Name = "OptionLabel8"
        Me.OptionLabel8.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel8.TabIndex = 0
        Me.OptionLabel8.Text = "O"
        'OptionGroup9
        Me.OptionGroup9.Controls.Add(Me.OptionRadio28)
        Me.OptionGroup9.Controls.Add(Me.OptionRadio29)
        Me.OptionGroup9.Controls.Add(Me.OptionRadio30)
        Me.OptionGroup9.Controls.Add(Me.OptionLabel9)
        Me.OptionGroup9.Location = New System.Drawing.Point(6, 179)
        Me.OptionGroup9.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup9.Name = "OptionGroup9"
        Me.OptionGroup9.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup9.Size = New System.Drawing.Size(309, 25)
        Me.OptionGroup9.TabIndex = 13
        Me.OptionGroup9.TabStop = False
        'OptionRadio28
        Me.OptionRadio28.Location = New System.Drawing.Point(267, 7)
        Me.OptionRadio28.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio28.Name = "OptionRadio28"
        Me.OptionRadio28.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio28.TabIndex = 3
        Me.OptionRadio28.TabStop = True
        Me.OptionRadio28.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio28.UseVisualStyleBackColor = False
        'OptionRadio29
        Me.OptionRadio29.Location = New System.Drawing.Point(187, 8)
        Me.OptionRadio29.Name = "OptionRadio29"
        Me.OptionRadio29.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio29.TabIndex = 2
        Me.OptionRadio29.TabStop = True
        Me.OptionRadio29.UseVisualStyleBackColor = True
        'OptionRadio30
        Me.OptionRadio30.Location = New System.Drawing.Point(108, 7)
        Me.OptionRadio30.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio30.Name = "OptionRadio30"
        Me.OptionRadio30.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio30.TabIndex = 1
        Me.OptionRadio30.TabStop = True
        Me.OptionRadio30.UseVisualStyleBackColor = True
        'OptionLabel9
        Me.OptionLabel9.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel9.Name = "OptionLabel9"
        Me.OptionLabel9.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel9.TabIndex = 0
        Me.OptionLabel9.Text = "GV"
        'OptionCheck1
        Me.OptionCheck1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionCheck1.Location = New System.Drawing.Point(347, 15)
        Me.OptionCheck1.Name = "OptionCheck1"
        Me.OptionCheck1.Size = New System.Drawing.Size(65, 30)
        Me.OptionCheck1.TabIndex = 17
        Me.OptionCheck1.Text = "Gültig ab"
        Me.OptionCheck1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OptionCheck1.ThreeState = True
        Me.OptionCheck1.UseVisualStyleBackColor = True
        'OptionCheck2
        Me.OptionCheck2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionCheck2.Location = New System.Drawing.Point(410, 15)
        Me.OptionCheck2.Name = "OptionCheck2"
        Me.OptionCheck2.Size = New System.Drawing.Size(45, 30)
        Me.OptionCheck2.TabIndex = 16
        Me.OptionCheck2.Text = "Monate"
        Me.OptionCheck2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OptionCheck2.ThreeState = True
        Me.OptionCheck2.UseVisualStyleBackColor = True
        'OptionCheck3
        Me.OptionCheck3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OptionCheck3.Location = New System.Drawing.Point(455, 15)
        Me.OptionCheck3.Name = "OptionCheck3"
        Me.OptionCheck3.Size = New System.Drawing.Size(45, 30)
        Me.OptionCheck3.TabIndex = 15
        Me.OptionCheck3.Text = "XXX"
        Me.OptionCheck3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.OptionCheck3.ThreeState = True
        Me.OptionCheck3.UseVisualStyleBackColor = True
        'OptionGroup10
        Me.OptionGroup10.Controls.Add(Me.OptionRadio31)
        Me.OptionGroup10.Controls.Add(Me.OptionRadio32)
        Me.OptionGroup10.Controls.Add(Me.OptionRadio33)
        Me.OptionGroup10.Controls.Add(Me.OptionLabel10)
        Me.OptionGroup10.Location = New System.Drawing.Point(6, 51)
        Me.OptionGroup10.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionGroup10.Name = "OptionGroup10"
        Me.OptionGroup10.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup10.Size = New System.Drawing.Size(490, 25)
        Me.OptionGroup10.TabIndex = 1
        Me.OptionGroup10.TabStop = False
        'OptionRadio31
        Me.OptionRadio31.AutoSize = True
        Me.OptionRadio31.Location = New System.Drawing.Point(465, 7)
        Me.OptionRadio31.Name = "OptionRadio31"
        Me.OptionRadio31.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio31.TabIndex = 3
        Me.OptionRadio31.TabStop = True
        Me.OptionRadio31.UseVisualStyleBackColor = True
        'OptionRadio32
        Me.OptionRadio32.AutoSize = True
        Me.OptionRadio32.Location = New System.Drawing.Point(420, 7)
        Me.OptionRadio32.Name = "OptionRadio32"
        Me.OptionRadio32.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio32.TabIndex = 2
        Me.OptionRadio32.TabStop = True
        Me.OptionRadio32.UseVisualStyleBackColor = True
        'OptionRadio33
        Me.OptionRadio33.AutoSize = True
        Me.OptionRadio33.Location = New System.Drawing.Point(367, 7)
        Me.OptionRadio33.Name = "OptionRadio33"
        Me.OptionRadio33.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio33.TabIndex = 1
        Me.OptionRadio33.TabStop = True
        Me.OptionRadio33.UseVisualStyleBackColor = True
        'OptionLabel10
        Me.OptionLabel10.AutoSize = True
        Me.OptionLabel10.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel10.Name = "OptionLabel10"
        Me.OptionLabel10.Size = New System.Drawing.Size(56, 13)
        Me.OptionLabel10.TabIndex = 0
        Me.OptionLabel10.Text = "Tätigkeit"
        'OptionGroup11
        Me.OptionGroup11.Controls.Add(Me.OptionRadio34)
        Me.OptionGroup11.Controls.Add(Me.OptionRadio35)
        Me.OptionGroup11.Controls.Add(Me.OptionRadio36)
        Me.OptionGroup11.Controls.Add(Me.OptionLabel11)
        Me.OptionGroup11.Location = New System.Drawing.Point(6, 70)
        Me.OptionGroup11.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup11.Name = "OptionGroup11"
        Me.OptionGroup11.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup11.Size = New System.Drawing.Size(490, 25)
        Me.OptionGroup11.TabIndex = 2
        Me.OptionGroup11.TabStop = False
        'OptionRadio34
        Me.OptionRadio34.AutoSize = True
        Me.OptionRadio34.Location = New System.Drawing.Point(465, 7)
        Me.OptionRadio34.Name = "OptionRadio34"
        Me.OptionRadio34.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio34.TabIndex = 3
        Me.OptionRadio34.TabStop = True
        Me.OptionRadio34.UseVisualStyleBackColor = True
        'OptionRadio35
        Me.OptionRadio35.AutoSize = True
        Me.OptionRadio35.Location = New System.Drawing.Point(420, 7)
        Me.OptionRadio35.Name = "OptionRadio35"
        Me.OptionRadio35.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio35.TabIndex = 2
        Me.OptionRadio35.TabStop = True
        Me.OptionRadio35.UseVisualStyleBackColor = True
        'OptionRadio36
        Me.OptionRadio36.AutoSize = True
        Me.OptionRadio36.Location = New System.Drawing.Point(367, 7)
        Me.OptionRadio36.Name = "OptionRadio36"
        Me.OptionRadio36.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio36.TabIndex = 1
        Me.OptionRadio36.TabStop = True
        Me.OptionRadio36.UseVisualStyleBackColor = True
        'OptionLabel11
        Me.OptionLabel11.AutoSize = True
        Me.OptionLabel11.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel11.Name = "OptionLabel11"
        Me.OptionLabel11.Size = New System.Drawing.Size(94, 13)
        Me.OptionLabel11.TabIndex = 0
        Me.OptionLabel11.Text = "Prävention"
        'OptionGroup12
        Me.OptionGroup12.Controls.Add(Me.OptionRadio37)
        Me.OptionGroup12.Controls.Add(Me.OptionRadio38)
        Me.OptionGroup12.Controls.Add(Me.OptionRadio39)
        Me.OptionGroup12.Controls.Add(Me.OptionLabel12)
        Me.OptionGroup12.Location = New System.Drawing.Point(6, 89)
        Me.OptionGroup12.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup12.Name = "OptionGroup12"
        Me.OptionGroup12.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup12.Size = New System.Drawing.Size(490, 25)
        Me.OptionGroup12.TabIndex = 3
        Me.OptionGroup12.TabStop = False
        'OptionRadio37
        Me.OptionRadio37.Location = New System.Drawing.Point(465, 7)
        Me.OptionRadio37.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio37.Name = "OptionRadio37"
        Me.OptionRadio37.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio37.TabIndex = 3
        Me.OptionRadio37.TabStop = True
        Me.OptionRadio37.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio37.UseVisualStyleBackColor = False
        'OptionRadio38
        Me.OptionRadio38.Location = New System.Drawing.Point(420, 7)
        Me.OptionRadio38.Name = "OptionRadio38"
        Me.OptionRadio38.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio38.TabIndex = 2
        Me.OptionRadio38.TabStop = True
        Me.OptionRadio38.UseVisualStyleBackColor = True
        'OptionRadio39
        Me.OptionRadio39.Location = New System.Drawing.Point(367, 7)
        Me.OptionRadio39.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio39.Name = "OptionRadio39"
        Me.OptionRadio39.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio39.TabIndex = 1
        Me.OptionRadio39.TabStop = True
        Me.OptionRadio39.UseVisualStyleBackColor = True
        'OptionLabel12
        Me.OptionLabel12.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel12.Name = "OptionLabel12"
        Me.OptionLabel12.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel12.TabIndex = 0
        Me.OptionLabel12.Text = "G"
        'OptionGroup13
        Me.OptionGroup13.Controls.Add(Me.OptionRadio40)
        Me.OptionGroup13.Controls.Add(Me.OptionRadio41)
        Me.OptionGroup13.Controls.Add(Me.OptionRadio42)
        Me.OptionGroup13.Controls.Add(Me.OptionLabel13)
        Me.OptionGroup13.Location = New System.Drawing.Point(6, 108)
        Me.OptionGroup13.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup13.Name = "OptionGroup13"
        Me.OptionGroup13.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup13.Size = New System.Drawing.Size(490, 25)
        Me.OptionGroup13.TabIndex = 8
        Me.OptionGroup13.TabStop = False
        'OptionRadio40
        Me.OptionRadio40.Location = New System.Drawing.Point(465, 7)
        Me.OptionRadio40.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio40.Name = "OptionRadio40"
        Me.OptionRadio40.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio40.TabIndex = 3
        Me.OptionRadio40.TabStop = True
        Me.OptionRadio40.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio40.UseVisualStyleBackColor = False
        'OptionRadio41
        Me.OptionRadio41.Location = New System.Drawing.Point(420, 7)
        Me.OptionRadio41.Name = "OptionRadio41"
        Me.OptionRadio41.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio41.TabIndex = 2
        Me.OptionRadio41.TabStop = True
        Me.OptionRadio41.UseVisualStyleBackColor = True
        'OptionRadio42
        Me.OptionRadio42.Location = New System.Drawing.Point(367, 7)
        Me.OptionRadio42.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio42.Name = "OptionRadio42"
        Me.OptionRadio42.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio42.TabIndex = 1
        Me.OptionRadio42.TabStop = True
        Me.OptionRadio42.UseVisualStyleBackColor = True
        'OptionLabel13
        Me.OptionLabel13.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel13.Name = "OptionLabel13"
        Me.OptionLabel13.Size = New System.Drawing.Size(300, 14)
        Me.OptionLabel13.TabIndex = 0
        Me.OptionLabel13.Text = "Grund der Information"
        'OptionGroup14
        Me.OptionGroup14.Controls.Add(Me.OptionRadio43)
        Me.OptionGroup14.Controls.Add(Me.OptionRadio44)
        Me.OptionGroup14.Controls.Add(Me.OptionRadio45)
        Me.OptionGroup14.Controls.Add(Me.OptionLabel14)
        Me.OptionGroup14.Location = New System.Drawing.Point(6, 127)
        Me.OptionGroup14.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup14.Name = "OptionGroup14"
        Me.OptionGroup14.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup14.Size = New System.Drawing.Size(490, 25)
        Me.OptionGroup14.TabIndex = 9
        Me.OptionGroup14.TabStop = False
        'OptionRadio43
        Me.OptionRadio43.Location = New System.Drawing.Point(465, 7)
        Me.OptionRadio43.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio43.Name = "OptionRadio43"
        Me.OptionRadio43.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio43.TabIndex = 3
        Me.OptionRadio43.TabStop = True
        Me.OptionRadio43.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio43.UseVisualStyleBackColor = False
        'OptionRadio44
        Me.OptionRadio44.Location = New System.Drawing.Point(420, 8)
        Me.OptionRadio44.Name = "OptionRadio44"
        Me.OptionRadio44.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio44.TabIndex = 2
        Me.OptionRadio44.TabStop = True
        Me.OptionRadio44.UseVisualStyleBackColor = True
        'OptionRadio45
        Me.OptionRadio45.Location = New System.Drawing.Point(367, 7)
        Me.OptionRadio45.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio45.Name = "OptionRadio45"
        Me.OptionRadio45.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio45.TabIndex = 1
        Me.OptionRadio45.TabStop = True
        Me.OptionRadio45.UseVisualStyleBackColor = True
        'OptionLabel14
        Me.OptionLabel14.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel14.Name = "OptionLabel14"
        Me.OptionLabel14.Size = New System.Drawing.Size(100, 14)
        Me.OptionLabel14.TabIndex = 0
        Me.OptionLabel14.Text = "K"
        'OptionGroup15
        Me.OptionGroup15.Controls.Add(Me.OptionRadio46)
        Me.OptionGroup15.Controls.Add(Me.OptionRadio47)
        Me.OptionGroup15.Controls.Add(Me.OptionRadio48)
        Me.OptionGroup15.Controls.Add(Me.OptionLabel15)
        Me.OptionGroup15.Location = New System.Drawing.Point(6, 146)
        Me.OptionGroup15.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup15.Name = "OptionGroup15"
        Me.OptionGroup15.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup15.Size = New System.Drawing.Size(490, 25)
        Me.OptionGroup15.TabIndex = 10
        Me.OptionGroup15.TabStop = False
        'OptionRadio46
        Me.OptionRadio46.Location = New System.Drawing.Point(465, 7)
        Me.OptionRadio46.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio46.Name = "OptionRadio46"
        Me.OptionRadio46.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio46.TabIndex = 3
        Me.OptionRadio46.TabStop = True
        Me.OptionRadio46.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio46.UseVisualStyleBackColor = False
        'OptionRadio47
        Me.OptionRadio47.Location = New System.Drawing.Point(420, 8)
        Me.OptionRadio47.Name = "OptionRadio47"
        Me.OptionRadio47.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio47.TabIndex = 2
        Me.OptionRadio47.TabStop = True
        Me.OptionRadio47.UseVisualStyleBackColor = True
        'OptionRadio48
        Me.OptionRadio48.Location = New System.Drawing.Point(367, 7)
        Me.OptionRadio48.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio48.Name = "OptionRadio48"
        Me.OptionRadio48.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio48.TabIndex = 1
        Me.OptionRadio48.TabStop = True
        Me.OptionRadio48.UseVisualStyleBackColor = True
        'OptionLabel15
        Me.OptionLabel15.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel15.Name = "OptionLabel15"
        Me.OptionLabel15.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel15.TabIndex = 0
        Me.OptionLabel15.Text = "N"
        'OptionGroup16
        Me.OptionGroup16.Controls.Add(Me.OptionRadio49)
        Me.OptionGroup16.Controls.Add(Me.OptionRadio50)
        Me.OptionGroup16.Controls.Add(Me.OptionRadio51)
        Me.OptionGroup16.Controls.Add(Me.OptionLabel16)
        Me.OptionGroup16.Location = New System.Drawing.Point(6, 165)
        Me.OptionGroup16.Margin = New System.Windows.Forms.Padding(1)
        Me.OptionGroup16.Name = "OptionGroup16"
        Me.OptionGroup16.Padding = New System.Windows.Forms.Padding(0)
        Me.OptionGroup16.Size = New System.Drawing.Size(490, 25)
        Me.OptionGroup16.TabIndex = 11
        Me.OptionGroup16.TabStop = False
        'OptionRadio49
        Me.OptionRadio49.Location = New System.Drawing.Point(465, 7)
        Me.OptionRadio49.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio49.Name = "OptionRadio49"
        Me.OptionRadio49.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio49.TabIndex = 3
        Me.OptionRadio49.TabStop = True
        Me.OptionRadio49.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.OptionRadio49.UseVisualStyleBackColor = False
        'OptionRadio50
        Me.OptionRadio50.Location = New System.Drawing.Point(420, 7)
        Me.OptionRadio50.Name = "OptionRadio50"
        Me.OptionRadio50.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio50.TabIndex = 2
        Me.OptionRadio50.TabStop = True
        Me.OptionRadio50.UseVisualStyleBackColor = True
        'OptionRadio51
        Me.OptionRadio51.Location = New System.Drawing.Point(367, 7)
        Me.OptionRadio51.Margin = New System.Windows.Forms.Padding(0)
        Me.OptionRadio51.Name = "OptionRadio51"
        Me.OptionRadio51.Size = New System.Drawing.Size(14, 13)
        Me.OptionRadio51.TabIndex = 1
        Me.OptionRadio51.TabStop = True
        Me.OptionRadio51.UseVisualStyleBackColor = True
        'OptionLabel16
        Me.OptionLabel16.Location = New System.Drawing.Point(3, 7)
        Me.OptionLabel16.Name = "OptionLabel16"
        Me.OptionLabel16.Size = New System.Drawing.Size(95, 14)
        Me.OptionLabel16.TabIndex = 0
        Me.OptionLabel16.Text = "sg"
        'SourceGroup
        Me.SourceGroup.Controls.Add(Me.SourceFileRadio)
        Me.SourceGroup.Controls.Add(Me.SourceUrlRadio)
        Me.SourceGroup.Controls.Add(Me.SourceBrowseRadio)
        Me.SourceGroup.Controls.Add(Me.SourceLabel)
        Me.SourceGroup.Location = New System.Drawing.Point(6, 184)
        Me.SourceGroup.Margin = New System.Windows.Forms.Padding(1)
        Me.SourceGroup.Name = "SourceGroup"
        Me.SourceGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.SourceGroup.Size = New System.Drawing.Size(490, 25)
        Me.SourceGroup.TabIndex = 12
        Me.SourceGroup.TabStop = False
        'SourceFileRadio
        Me.SourceFileRadio.Location = New System.Drawing.Point(465, 7)
        Me.SourceFileRadio.Margin = New System.Windows.Forms.Padding(0)
        Me.SourceFileRadio.Name = "SourceFileRadio"
        Me.SourceFileRadio.Size = New System.Drawing.Size(14, 13)
        Me.SourceFileRadio.TabIndex = 3
        Me.SourceFileRadio.TabStop = True
        Me.SourceFileRadio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SourceFileRadio.UseVisualStyleBackColor = False
        'SourceUrlRadio
        Me.SourceUrlRadio.Location = New System.Drawing.Point(420, 7)
        Me.SourceUrlRadio.Name = "SourceUrlRadio"
        Me.SourceUrlRadio.Size = New System.Drawing.Size(14, 13)
        Me.SourceUrlRadio.TabIndex = 2
        Me.SourceUrlRadio.TabStop = True
        Me.SourceUrlRadio.UseVisualStyleBackColor = True
        'SourceBrowseRadio
        Me.SourceBrowseRadio.Location = New System.Drawing.Point(367, 7)
        Me.SourceBrowseRadio.Margin = New System.Windows.Forms.Padding(0)
        Me.SourceBrowseRadio.Name = "SourceBrowseRadio"
        Me.SourceBrowseRadio.Size = New System.Drawing.Size(14, 13)
        Me.SourceBrowseRadio.TabIndex = 1
        Me.SourceBrowseRadio.TabStop = True
        Me.SourceBrowseRadio.UseVisualStyleBackColor = True
        'SourceLabel
        Me.SourceLabel.Location = New System.Drawing.Point(3, 7)
        Me.SourceLabel.Name = "SourceLabel"
        Me.SourceLabel.Size = New System.Drawing.Size(95, 14)
        Me.SourceLabel.TabIndex = 0
        Me.SourceLabel.Text = "O"
        'TargetGroup
        Me.TargetGroup.Controls.Add(Me.TargetFileRadio)
        Me.TargetGroup.Controls.Add(Me.TargetUrlRadio)
        Me.TargetGroup.Controls.Add(Me.TargetBrowseRadio)
        Me.TargetGroup.Controls.Add(Me.TargetLabel)
        Me.TargetGroup.Location = New System.Drawing.Point(6, 203)
        Me.TargetGroup.Margin = New System.Windows.Forms.Padding(1)
        Me.TargetGroup.Name = "TargetGroup"
        Me.TargetGroup.Padding = New System.Windows.Forms.Padding(0)
        Me.TargetGroup.Size = New System.Drawing.Size(490, 25)
        Me.TargetGroup.TabIndex = 13
        Me.TargetGroup.TabStop = False
        'TargetFileRadio
        Me.TargetFileRadio.Location = New System.Drawing.Point(465, 7)
        Me.TargetFileRadio.Margin = New System.Windows.Forms.Padding(0)
        Me.TargetFileRadio.Name = "TargetFileRadio"
        Me.TargetFileRadio.Size = New System.Drawing.Size(14, 13)
        Me.TargetFileRadio.TabIndex = 3
        Me.TargetFileRadio.TabStop = True
        Me.TargetFileRadio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.TargetFileRadio.UseVisualStyleBackColor = False
        'TargetUrlRadio
        Me.TargetUrlRadio.Location = New System.Drawing.Point(420, 7)
        Me.TargetUrlRadio.Name = "TargetUrlRadio"
        Me.TargetUrlRadio.Size = New System.Drawing.Size(14, 13)
        Me.TargetUrlRadio.TabIndex = 2
        Me.TargetUrlRadio.TabStop = True
        Me.TargetUrlRadio.UseVisualStyleBackColor = True
        'TargetBrowseRadio
        Me.TargetBrowseRadio.Location = New System.Drawing.Point(367, 7)
        Me.TargetBrowseRadio.Margin = New System.Windows.Forms.Padding(0)
        Me.TargetBrowseRadio.Name = "TargetBrowseRadio"
        Me.TargetBrowseRadio.Size = New System.Drawing.Size(14, 13)
        Me.TargetBrowseRadio.TabIndex = 1
        Me.TargetBrowseRadio.TabStop = True
        Me.TargetBrowseRadio.UseVisualStyleBackColor = True
        'TargetLabel
        Me.TargetLabel.Location = New System.Drawing.Point(3, 7)
        Me.TargetLabel.Name = "TargetLabel"
        Me.TargetLabel.Size = New System.Drawing.Size(95, 14)
        Me.TargetLabel.TabIndex = 0
        Me.TargetLabel.Text = "GV"
        'TargetHintLabel
        Me.TargetHintLabel.AutoSize = True
        Me.TargetHintLabel.BackColor = System.Drawing.Color.Transparent
        Me.TargetHintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TargetHintLabel.Location = New System.Drawing.Point(14, 194)
        Me.TargetHintLabel.Name = "TargetHintLabel"
        Me.TargetHintLabel.Size = New System.Drawing.Size(215, 15)
        Me.TargetHintLabel.TabIndex = 12
        Me.TargetHintLabel.Text = "Nicht genutzte Filter (Punktuell)"
        'TargetNoteLabel
        Me.TargetNoteLabel.AutoSize = True
        Me.TargetNoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.TargetNoteLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TargetNoteLabel.Location = New System.Drawing.Point(14, 52)
        Me.TargetNoteLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TargetNoteLabel.Name = "TargetNoteLabel"
        Me.TargetNoteLabel.Size = New System.Drawing.Size(335, 15)
        Me.TargetNoteLabel.TabIndex = 14
        Me.TargetNoteLabel.Text = "Nicht genutzte Filter (Während/Außerhalb Angebotszeitraum)"
        Me.TargetNoteLabel.Visible = False
        'ApplyButton
        Me.ApplyButton.BackColor = System.Drawing.SystemColors.Control
        Me.ApplyButton.Location = New System.Drawing.Point(520, 32)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(29, 18)
        Me.ApplyButton.TabIndex = 72
        Me.ApplyButton.UseVisualStyleBackColor = True
        'FirstNextButton
        Me.FirstNextButton.BackColor = System.Drawing.SystemColors.Control
        Me.FirstNextButton.Location = New System.Drawing.Point(442, 32)
        Me.FirstNextButton.Name = "FirstNextButton"
        Me.FirstNextButton.Size = New System.Drawing.Size(29, 18)
        Me.FirstNextButton.TabIndex = 48
        Me.FirstNextButton.UseVisualStyleBackColor = True
        'FirstBackButton
        Me.FirstBackButton.BackColor = System.Drawing.SystemColors.Control
        Me.FirstBackButton.Location = New System.Drawing.Point(360, 32)
        Me.FirstBackButton.Name = "FirstBackButton"
        Me.FirstBackButton.Size = New System.Drawing.Size(29, 18)
        Me.FirstBackButton.TabIndex = 46
        Me.FirstBackButton.UseVisualStyleBackColor = True
        'CancelButton
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Location = New System.Drawing.Point(520, 32)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(29, 18)
        Me.CancelButton.TabIndex = 72
        Me.CancelButton.UseVisualStyleBackColor = True
        'SecondNextButton
        Me.SecondNextButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondNextButton.Location = New System.Drawing.Point(442, 32)
        Me.SecondNextButton.Name = "SecondNextButton"
        Me.SecondNextButton.Size = New System.Drawing.Size(29, 18)
        Me.SecondNextButton.TabIndex = 44
        Me.SecondNextButton.UseVisualStyleBackColor = True
        'SecondBackButton
        Me.SecondBackButton.BackColor = System.Drawing.SystemColors.Control
        Me.SecondBackButton.Location = New System.Drawing.Point(360, 32)
        Me.SecondBackButton.Name = "SecondBackButton"
        Me.SecondBackButton.Size = New System.Drawing.Size(29, 18)
        Me.SecondBackButton.TabIndex = 42
        Me.SecondBackButton.UseVisualStyleBackColor = True
        'HelpButton
        Me.HelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.HelpButton.Location = New System.Drawing.Point(520, 32)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(29, 18)
        Me.HelpButton.TabIndex = 72
        Me.HelpButton.UseVisualStyleBackColor = True
        'ThirdNextButton
        Me.ThirdNextButton.BackColor = System.Drawing.SystemColors.Control
        Me.ThirdNextButton.Location = New System.Drawing.Point(442, 32)
        Me.ThirdNextButton.Name = "ThirdNextButton"
        Me.ThirdNextButton.Size = New System.Drawing.Size(29, 18)
        Me.ThirdNextButton.TabIndex = 22
        Me.ThirdNextButton.UseVisualStyleBackColor = True
        'ThirdBackButton
        Me.ThirdBackButton.BackColor = System.Drawing.SystemColors.Control
        Me.ThirdBackButton.Location = New System.Drawing.Point(360, 32)
        Me.ThirdBackButton.Name = "ThirdBackButton"
        Me.ThirdBackButton.Size = New System.Drawing.Size(29, 18)
        Me.ThirdBackButton.TabIndex = 20
        Me.ThirdBackButton.UseVisualStyleBackColor = True
        'PreviewButton
        Me.PreviewButton.BackColor = System.Drawing.SystemColors.Control
        Me.PreviewButton.Location = New System.Drawing.Point(520, 32)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(29, 18)
        Me.PreviewButton.TabIndex = 70
        Me.PreviewButton.UseVisualStyleBackColor = True
        'FourthNextButton
        Me.FourthNextButton.BackColor = System.Drawing.SystemColors.Control
        Me.FourthNextButton.Location = New System.Drawing.Point(360, 32)
        Me.FourthNextButton.Name = "FourthNextButton"
        Me.FourthNextButton.Size = New System.Drawing.Size(29, 18)
        Me.FourthNextButton.TabIndex = 17
        Me.FourthNextButton.UseVisualStyleBackColor = True
        'FourthBackButton
        Me.FourthBackButton.BackColor = System.Drawing.SystemColors.Control
        Me.FourthBackButton.Location = New System.Drawing.Point(442, 32)
        Me.FourthBackButton.Name = "FourthBackButton"
        Me.FourthBackButton.Size = New System.Drawing.Size(29, 18)
        Me.FourthBackButton.TabIndex = 16
        Me.FourthBackButton.UseVisualStyleBackColor = True
        'ExitButton
        Me.ExitButton.BackColor = System.Drawing.SystemColors.Control
        Me.ExitButton.Location = New System.Drawing.Point(520, 32)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(29, 18)
        Me.ExitButton.TabIndex = 79
        Me.ExitButton.UseVisualStyleBackColor = True
        'OpenButton
        Me.OpenButton.BackColor = System.Drawing.SystemColors.Control
        Me.OpenButton.Location = New System.Drawing.Point(442, 32)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(29, 18)
        Me.OpenButton.TabIndex = 76
        Me.OpenButton.UseVisualStyleBackColor = True
        'CloseButton
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.Location = New System.Drawing.Point(360, 32)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(29, 18)
        Me.CloseButton.TabIndex = 75
        Me.CloseButton.UseVisualStyleBackColor = True
        'FirstTabPage
        Me.FirstTabPage.Controls.Add(Me.PreviewLabel)
        Me.FirstTabPage.Controls.Add(Me.ApplyButton)
        Me.FirstTabPage.Controls.Add(Me.ProgressLabel)
        Me.FirstTabPage.Controls.Add(Me.ErrorLabel)
        Me.FirstTabPage.Controls.Add(Me.FirstNextButton)
        Me.FirstTabPage.Controls.Add(Me.FirstBackButton)
        Me.FirstTabPage.Controls.Add(Me.SecondTabLabel)
        Me.FirstTabPage.Location = New System.Drawing.Point(4, 23)
        Me.FirstTabPage.Margin = New System.Windows.Forms.Padding(0)
        Me.FirstTabPage.Name = "FirstTabPage"
        Me.FirstTabPage.Size = New System.Drawing.Size(583, 307)
        Me.FirstTabPage.TabIndex = 3
        Me.FirstTabPage.Text = "Fremdfirmen"
        Me.FirstTabPage.UseVisualStyleBackColor = True
        'PreviewLabel
        Me.PreviewLabel.AutoSize = True
        Me.PreviewLabel.BackColor = System.Drawing.Color.Transparent
        Me.PreviewLabel.Location = New System.Drawing.Point(503, 17)
        Me.PreviewLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PreviewLabel.Name = "PreviewLabel"
        Me.PreviewLabel.Size = New System.Drawing.Size(59, 15)
        Me.PreviewLabel.TabIndex = 73
        Me.PreviewLabel.Text = "Von-Bis"
        'ProgressLabel
        Me.ProgressLabel.AutoSize = True
        Me.ProgressLabel.BackColor = System.Drawing.Color.Transparent
        Me.ProgressLabel.Location = New System.Drawing.Point(421, 17)
        Me.ProgressLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ProgressLabel.Name = "ProgressLabel"
        Me.ProgressLabel.Size = New System.Drawing.Size(65, 15)
        Me.ProgressLabel.TabIndex = 71
        Me.ProgressLabel.Text = "Gefährlich"
        'ErrorLabel
        Me.ErrorLabel.AutoSize = True
        Me.ErrorLabel.BackColor = System.Drawing.Color.Transparent
        Me.ErrorLabel.Location = New System.Drawing.Point(348, 17)
        Me.ErrorLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Size = New System.Drawing.Size(51, 15)
        Me.ErrorLabel.TabIndex = 70
        Me.ErrorLabel.Text = "Täglich"
        'SecondTabLabel
        Me.SecondTabLabel.AutoSize = True
        Me.SecondTabLabel.Location = New System.Drawing.Point(3, 17)
        Me.SecondTabLabel.Name = "SecondTabLabel"
        Me.SecondTabLabel.Size = New System.Drawing.Size(136, 15)
        Me.SecondTabLabel.TabIndex = 44
        Me.SecondTabLabel.Text = "GefährdeFirmaTätigkeit: "
        'SecondTabPage
        Me.SecondTabPage.Controls.Add(Me.ApplyLabel)
        Me.SecondTabPage.Controls.Add(Me.CancelButton)
        Me.SecondTabPage.Controls.Add(Me.InfoLabel)
        Me.SecondTabPage.Controls.Add(Me.PathLabel)
        Me.SecondTabPage.Controls.Add(Me.SecondNextButton)
        Me.SecondTabPage.Controls.Add(Me.SecondBackButton)
        Me.SecondTabPage.Controls.Add(Me.ThirdTabLabel)
        Me.SecondTabPage.Location = New System.Drawing.Point(4, 23)
        Me.SecondTabPage.Margin = New System.Windows.Forms.Padding(0)
        Me.SecondTabPage.Name = "SecondTabPage"
        Me.SecondTabPage.Size = New System.Drawing.Size(583, 307)
        Me.SecondTabPage.TabIndex = 2
        Me.SecondTabPage.Text = "Beauftragt"
        Me.SecondTabPage.UseVisualStyleBackColor = True
        'ApplyLabel
        Me.ApplyLabel.AutoSize = True
        Me.ApplyLabel.BackColor = System.Drawing.Color.Transparent
        Me.ApplyLabel.Location = New System.Drawing.Point(503, 17)
        Me.ApplyLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ApplyLabel.Name = "ApplyLabel"
        Me.ApplyLabel.Size = New System.Drawing.Size(59, 15)
        Me.ApplyLabel.TabIndex = 73
        Me.ApplyLabel.Text = "Von-Bis"
        'InfoLabel
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabel.Location = New System.Drawing.Point(421, 17)
        Me.InfoLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(65, 15)
        Me.InfoLabel.TabIndex = 71
        Me.InfoLabel.Text = "Gefährlich"
        'PathLabel
        Me.PathLabel.AutoSize = True
        Me.PathLabel.BackColor = System.Drawing.Color.Transparent
        Me.PathLabel.Location = New System.Drawing.Point(348, 17)
        Me.PathLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.Size = New System.Drawing.Size(51, 15)
        Me.PathLabel.TabIndex = 70
        Me.PathLabel.Text = "Täglich"
        'ThirdTabLabel
        Me.ThirdTabLabel.AutoSize = True
        Me.ThirdTabLabel.Location = New System.Drawing.Point(3, 17)
        Me.ThirdTabLabel.Name = "ThirdTabLabel"
        Me.ThirdTabLabel.Size = New System.Drawing.Size(224, 15)
        Me.ThirdTabLabel.TabIndex = 41
        Me.ThirdTabLabel.Text = "GefährdeFirmaTätigkeit | Beauftragt: "
        'ThirdTabPage
        Me.ThirdTabPage.Controls.Add(Me.CancelLabel)
        Me.ThirdTabPage.Controls.Add(Me.HelpButton)
        Me.ThirdTabPage.Controls.Add(Me.NameLabel)
        Me.ThirdTabPage.Controls.Add(Me.TypeLabel)
        Me.ThirdTabPage.Controls.Add(Me.ThirdNextButton)
        Me.ThirdTabPage.Controls.Add(Me.ThirdHintLabel)
        Me.ThirdTabPage.Controls.Add(Me.ThirdBackButton)
        Me.ThirdTabPage.Location = New System.Drawing.Point(4, 23)
        Me.ThirdTabPage.Margin = New System.Windows.Forms.Padding(0)
        Me.ThirdTabPage.Name = "ThirdTabPage"
        Me.ThirdTabPage.Size = New System.Drawing.Size(583, 307)
        Me.ThirdTabPage.TabIndex = 1
        Me.ThirdTabPage.Text = "Beschäftigt bei"
        Me.ThirdTabPage.UseVisualStyleBackColor = True
        'CancelLabel
        Me.CancelLabel.AutoSize = True
        Me.CancelLabel.BackColor = System.Drawing.Color.Transparent
        Me.CancelLabel.Location = New System.Drawing.Point(503, 17)
        Me.CancelLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CancelLabel.Name = "CancelLabel"
        Me.CancelLabel.Size = New System.Drawing.Size(59, 15)
        Me.CancelLabel.TabIndex = 73
        Me.CancelLabel.Text = "Von-Bis"
        'NameLabel
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Location = New System.Drawing.Point(421, 17)
        Me.NameLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(65, 15)
        Me.NameLabel.TabIndex = 71
        Me.NameLabel.Text = "Gefährlich"
        'TypeLabel
        Me.TypeLabel.AutoSize = True
        Me.TypeLabel.BackColor = System.Drawing.Color.Transparent
        Me.TypeLabel.Location = New System.Drawing.Point(348, 17)
        Me.TypeLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(51, 15)
        Me.TypeLabel.TabIndex = 70
        Me.TypeLabel.Text = "Täglich"
        'ThirdHintLabel
        Me.ThirdHintLabel.AutoSize = True
        Me.ThirdHintLabel.Location = New System.Drawing.Point(3, 17)
        Me.ThirdHintLabel.Name = "ThirdHintLabel"
        Me.ThirdHintLabel.Size = New System.Drawing.Size(213, 15)
        Me.ThirdHintLabel.TabIndex = 41
        Me.ThirdHintLabel.Text = "GefährdeFirmaTätigkeit | Firmenlogin:"
        'FourthTabPage
        Me.FourthTabPage.Controls.Add(Me.CountLabel)
        Me.FourthTabPage.Controls.Add(Me.PreviewButton)
        Me.FourthTabPage.Controls.Add(Me.SizeLabel)
        Me.FourthTabPage.Controls.Add(Me.DateLabel)
        Me.FourthTabPage.Controls.Add(Me.FourthNextButton)
        Me.FourthTabPage.Controls.Add(Me.FourthLabel)
        Me.FourthTabPage.Controls.Add(Me.FourthBackButton)
        Me.FourthTabPage.Location = New System.Drawing.Point(4, 23)
        Me.FourthTabPage.Margin = New System.Windows.Forms.Padding(0)
        Me.FourthTabPage.Name = "FourthTabPage"
        Me.FourthTabPage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FourthTabPage.Size = New System.Drawing.Size(583, 337)
        Me.FourthTabPage.TabIndex = 0
        Me.FourthTabPage.Text = "Eigene Firma"
        Me.FourthTabPage.UseVisualStyleBackColor = True
        'CountLabel
        Me.CountLabel.AutoSize = True
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        Me.CountLabel.Location = New System.Drawing.Point(503, 17)
        Me.CountLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(59, 15)
        Me.CountLabel.TabIndex = 71
        Me.CountLabel.Text = "Von-Bis"
        'SizeLabel
        Me.SizeLabel.AutoSize = True
        Me.SizeLabel.BackColor = System.Drawing.Color.Transparent
        Me.SizeLabel.Location = New System.Drawing.Point(421, 17)
        Me.SizeLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SizeLabel.Name = "SizeLabel"
        Me.SizeLabel.Size = New System.Drawing.Size(65, 15)
        Me.SizeLabel.TabIndex = 69
        Me.SizeLabel.Text = "Gefährlich"
        'DateLabel
        Me.DateLabel.AutoSize = True
        Me.DateLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateLabel.Location = New System.Drawing.Point(348, 17)
        Me.DateLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Size = New System.Drawing.Size(51, 15)
        Me.DateLabel.TabIndex = 68
        Me.DateLabel.Text = "Täglich"
        'FourthLabel
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.Location = New System.Drawing.Point(3, 17)
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.Size = New System.Drawing.Size(182, 15)
        Me.FourthLabel.TabIndex = 20
        Me.FourthLabel.Text = "GefährdeFirmaTätigkeit | Eigene: "
        'WizardTabs
        Me.WizardTabs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WizardTabs.Controls.Add(Me.FourthTabPage)
        Me.WizardTabs.Controls.Add(Me.ThirdTabPage)
        Me.WizardTabs.Controls.Add(Me.SecondTabPage)
        Me.WizardTabs.Controls.Add(Me.FirstTabPage)
        Me.WizardTabs.Controls.Add(Me.HelpTabPage)
        Me.WizardTabs.ItemSize = New System.Drawing.Size(169, 19)
        Me.WizardTabs.Location = New System.Drawing.Point(12, 214)
        Me.WizardTabs.Multiline = True
        Me.WizardTabs.Name = "WizardTabs"
        Me.WizardTabs.SelectedIndex = 0
        Me.WizardTabs.Size = New System.Drawing.Size(591, 364)
        Me.WizardTabs.TabIndex = 2
        'HelpTabPage
        Me.HelpTabPage.Controls.Add(Me.Label4)
        Me.HelpTabPage.Controls.Add(Me.ExitButton)
        Me.HelpTabPage.Controls.Add(Me.ExitLabel)
        Me.HelpTabPage.Controls.Add(Me.ResultLabel)
        Me.HelpTabPage.Controls.Add(Me.OpenButton)
        Me.HelpTabPage.Controls.Add(Me.CloseButton)
        Me.HelpTabPage.Controls.Add(Me.ClosingLabel)
        Me.HelpTabPage.Location = New System.Drawing.Point(4, 23)
        Me.HelpTabPage.Name = "HelpTabPage"
        Me.HelpTabPage.Size = New System.Drawing.Size(583, 307)
        Me.HelpTabPage.TabIndex = 4
        Me.HelpTabPage.Text = "Mandanten anderer Prävention"
        Me.HelpTabPage.UseVisualStyleBackColor = True
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(503, 17)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 15)
        Me.Label4.TabIndex = 80
        Me.Label4.Text = "Von-Bis"
        'ExitLabel
        Me.ExitLabel.AutoSize = True
        Me.ExitLabel.BackColor = System.Drawing.Color.Transparent
        Me.ExitLabel.Location = New System.Drawing.Point(421, 17)
        Me.ExitLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ExitLabel.Name = "ExitLabel"
        Me.ExitLabel.Size = New System.Drawing.Size(65, 15)
        Me.ExitLabel.TabIndex = 78
        Me.ExitLabel.Text = "Gefährlich"
        'ResultLabel
        Me.ResultLabel.AutoSize = True
        Me.ResultLabel.BackColor = System.Drawing.Color.Transparent
        Me.ResultLabel.Location = New System.Drawing.Point(348, 17)
        Me.ResultLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ResultLabel.Name = "ResultLabel"
        Me.ResultLabel.Size = New System.Drawing.Size(51, 15)
        Me.ResultLabel.TabIndex = 77
        Me.ResultLabel.Text = "Täglich"
        'ClosingLabel
        Me.ClosingLabel.AutoSize = True
        Me.ClosingLabel.Location = New System.Drawing.Point(3, 17)
        Me.ClosingLabel.Name = "ClosingLabel"
        Me.ClosingLabel.Size = New System.Drawing.Size(136, 15)
        Me.ClosingLabel.TabIndex = 74
        Me.ClosingLabel.Text = "GefährdeFirmaTätigkeit: "
        'StatusLabel
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(14, 81)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(517, 90)
        Me.StatusLabel.TabIndex = 66
        Me.StatusLabel.Text = resources.GetString("StatusLabel.Text")
        'ButtonPanel
        Me.ButtonPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonPanel.AutoSize = True
        Me.ButtonPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonPanel.BackColor = System.Drawing.Color.Transparent
        Me.ButtonPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPanel.HasChanged = False
        Me.ButtonPanel.Location = New System.Drawing.Point(252, 581)
        Me.ButtonPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonPanel.Name = "ButtonPanel"
        Me.ButtonPanel.Size = New System.Drawing.Size(353, 32)
        Me.ButtonPanel.TabIndex = 4
        'SgpAlVisButton
        Me.SgpAlVisButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SgpAlVisButton.BackColor = System.Drawing.Color.Transparent
        Me.SgpAlVisButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SgpAlVisButton.FlatAppearance.BorderSize = 0
        Me.SgpAlVisButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SgpAlVisButton.Location = New System.Drawing.Point(17, 593)
        Me.SgpAlVisButton.Name = "SgpAlVisButton"
        Me.SgpAlVisButton.Size = New System.Drawing.Size(22, 20)
        Me.SgpAlVisButton.TabIndex = 122
        Me.SgpAlVisButton.TabStop = False
        Me.SgpAlVisButton.Tag = "form"
        Me.SgpAlVisButton.UseVisualStyleBackColor = False
        'SgpClVisButton
        Me.SgpClVisButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SgpClVisButton.BackColor = System.Drawing.Color.Transparent
        Me.SgpClVisButton.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.SgpClVisButton.FlatAppearance.BorderSize = 0
        Me.SgpClVisButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SgpClVisButton.Location = New System.Drawing.Point(226, 589)
        Me.SgpClVisButton.Name = "SgpClVisButton"
        Me.SgpClVisButton.Size = New System.Drawing.Size(22, 20)
        Me.SgpClVisButton.TabIndex = 123
        Me.SgpClVisButton.TabStop = False
        Me.SgpClVisButton.Tag = "form"
        Me.SgpClVisButton.UseVisualStyleBackColor = False
        'frmUsrGuiExpert
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(616, 621)
        Me.Controls.Add(Me.TargetNoteLabel)
        Me.Controls.Add(Me.SgpClVisButton)
        Me.Controls.Add(Me.SgpAlVisButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.TargetHintLabel)
        Me.Controls.Add(Me.ButtonPanel)
        Me.Controls.Add(Me.WizardTabs)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(632, 1153)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(632, 660)
        Me.Name = "frmUsrGuiExpert"
        Me.ShowInTaskbar = False
        Me.Text = "Wegweiser Experten-Zusatzfilter"
        Me.Controls.SetChildIndex(Me.PicBox1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.WizardTabs, 0)
        Me.Controls.SetChildIndex(Me.ButtonPanel, 0)
        Me.Controls.SetChildIndex(Me.TargetHintLabel, 0)
        Me.Controls.SetChildIndex(Me.StatusLabel, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.SgpAlVisButton, 0)
        Me.Controls.SetChildIndex(Me.SgpClVisButton, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.TargetNoteLabel, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionGroup1.ResumeLayout(False)
        Me.OptionGroup1.PerformLayout()
        Me.OptionGroup2.ResumeLayout(False)
        Me.OptionGroup3.ResumeLayout(False)
        Me.OptionGroup4.ResumeLayout(False)
        Me.OptionGroup5.ResumeLayout(False)
        Me.OptionGroup5.PerformLayout()
        Me.OptionGroup6.ResumeLayout(False)
        Me.OptionGroup7.ResumeLayout(False)
        Me.OptionGroup8.ResumeLayout(False)
        Me.OptionGroup9.ResumeLayout(False)
        Me.OptionGroup10.ResumeLayout(False)
        Me.OptionGroup10.PerformLayout()
        Me.OptionGroup11.ResumeLayout(False)
        Me.OptionGroup11.PerformLayout()
        Me.OptionGroup12.ResumeLayout(False)
        Me.OptionGroup13.ResumeLayout(False)
        Me.OptionGroup14.ResumeLayout(False)
        Me.OptionGroup15.ResumeLayout(False)
        Me.OptionGroup16.ResumeLayout(False)
        Me.SourceGroup.ResumeLayout(False)
        Me.TargetGroup.ResumeLayout(False)
        Me.FirstTabPage.ResumeLayout(False)
        Me.FirstTabPage.PerformLayout()
        Me.SecondTabPage.ResumeLayout(False)
        Me.SecondTabPage.PerformLayout()
        Me.ThirdTabPage.ResumeLayout(False)
        Me.ThirdTabPage.PerformLayout()
        Me.FourthTabPage.ResumeLayout(False)
        Me.FourthTabPage.PerformLayout()
        Me.WizardTabs.ResumeLayout(False)
        Me.HelpTabPage.ResumeLayout(False)
        Me.HelpTabPage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
