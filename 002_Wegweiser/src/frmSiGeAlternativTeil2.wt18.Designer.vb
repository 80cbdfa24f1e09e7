' The window's InitializeComponent (no piece had one): the controls of the live set (.2.designer.vb) and
' those the code names, laid out plainly.
Partial Class frmSiGeAlternativTeil2

    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents JumpLeftButton As System.Windows.Forms.Button
    Friend WithEvents StepLeftButton As System.Windows.Forms.Button
    Friend WithEvents StepRightButton As System.Windows.Forms.Button
    Friend WithEvents JumpRightButton As System.Windows.Forms.Button
    Friend WithEvents StepDownButton As System.Windows.Forms.Button
    Friend WithEvents SkipDownButton As System.Windows.Forms.Button
    Friend WithEvents NavigateFirstButton As System.Windows.Forms.Button
    Friend WithEvents NavigateSecondButton As System.Windows.Forms.Button
    Friend WithEvents NavigateThirdButton As System.Windows.Forms.Button
    Friend WithEvents FirstDatePicker As lorreVel.jvDatum
    Friend WithEvents SecondDatePicker As lorreVel.jvDatum
    Friend WithEvents ValueDropDown As System.Windows.Forms.ComboBox
    Friend WithEvents FirstDetailControl As System.Windows.Forms.Panel
    Friend WithEvents SecondDetailControl As System.Windows.Forms.Panel
    Friend WithEvents PositionAddButton As System.Windows.Forms.Button
    Friend WithEvents MeasureAddButton As System.Windows.Forms.Button

    ''' <summary>Creates the controls the window's code uses, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        If _components Is Nothing Then _components = New System.ComponentModel.Container()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SubtitleLabel = New System.Windows.Forms.Label()
        Me.SelectionBox = New System.Windows.Forms.ComboBox()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.InputBox = New System.Windows.Forms.TextBox()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.SecondInputBox = New System.Windows.Forms.TextBox()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.SearchBox = New System.Windows.Forms.TextBox()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.OptionRadio = New System.Windows.Forms.RadioButton()
        Me.EighthButton = New System.Windows.Forms.Button()
        Me.SecondOptionRadio = New System.Windows.Forms.RadioButton()
        Me.ThirdInputBox = New System.Windows.Forms.TextBox()
        Me.FourthInputBox = New System.Windows.Forms.TextBox()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.SixthLabel = New System.Windows.Forms.Label()
        Me.SeventhLabel = New System.Windows.Forms.Label()
        Me.EighthLabel = New System.Windows.Forms.Label()
        Me.NinthLabel = New System.Windows.Forms.Label()
        Me.LogoPicture = New System.Windows.Forms.PictureBox()
        Me.TenthLabel = New System.Windows.Forms.Label()
        Me.CategoryBox = New System.Windows.Forms.ComboBox()
        Me.EleventhLabel = New System.Windows.Forms.Label()
        Me.FifthInputBox = New System.Windows.Forms.TextBox()
        Me.TwelfthLabel = New System.Windows.Forms.Label()
        Me.SixthInputBox = New System.Windows.Forms.TextBox()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.NinthButton = New System.Windows.Forms.Button()
        Me.TenthButton = New System.Windows.Forms.Button()
        Me.EleventhButton = New System.Windows.Forms.Button()
        Me.TwelfthButton = New System.Windows.Forms.Button()
        Me.ThirteenthButton = New System.Windows.Forms.Button()
        Me.ThirteenthLabel = New System.Windows.Forms.Label()
        Me.FourteenthLabel = New System.Windows.Forms.Label()
        Me.FifteenthLabel = New System.Windows.Forms.Label()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.JumpLeftButton = New System.Windows.Forms.Button()
        Me.StepLeftButton = New System.Windows.Forms.Button()
        Me.StepRightButton = New System.Windows.Forms.Button()
        Me.JumpRightButton = New System.Windows.Forms.Button()
        Me.StepDownButton = New System.Windows.Forms.Button()
        Me.SkipDownButton = New System.Windows.Forms.Button()
        Me.NavigateFirstButton = New System.Windows.Forms.Button()
        Me.NavigateSecondButton = New System.Windows.Forms.Button()
        Me.NavigateThirdButton = New System.Windows.Forms.Button()
        Me.FirstDatePicker = New lorreVel.jvDatum()
        Me.SecondDatePicker = New lorreVel.jvDatum()
        Me.ValueDropDown = New System.Windows.Forms.ComboBox()
        Me.FirstDetailControl = New System.Windows.Forms.Panel()
        Me.SecondDetailControl = New System.Windows.Forms.Panel()
        Me.PositionAddButton = New System.Windows.Forms.Button()
        Me.MeasureAddButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Location = New System.Drawing.Point(10, 40)
        Me.HeaderPanel.Size = New System.Drawing.Size(930, 160)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Text = "TitleLabel"
        Me.TitleLabel.Location = New System.Drawing.Point(10, 206)
        Me.TitleLabel.Size = New System.Drawing.Size(120, 20)
        Me.SubtitleLabel.Name = "SubtitleLabel"
        Me.SubtitleLabel.Text = "SubtitleLabel"
        Me.SubtitleLabel.Location = New System.Drawing.Point(10, 232)
        Me.SubtitleLabel.Size = New System.Drawing.Size(120, 20)
        Me.SelectionBox.Name = "SelectionBox"
        Me.SelectionBox.Location = New System.Drawing.Point(10, 258)
        Me.SelectionBox.Size = New System.Drawing.Size(160, 22)
        Me.FirstButton.Name = "FirstButton"
        Me.FirstButton.Text = "FirstButton"
        Me.FirstButton.Location = New System.Drawing.Point(10, 286)
        Me.FirstButton.Size = New System.Drawing.Size(100, 26)
        Me.SecondButton.Name = "SecondButton"
        Me.SecondButton.Text = "SecondButton"
        Me.SecondButton.Location = New System.Drawing.Point(10, 318)
        Me.SecondButton.Size = New System.Drawing.Size(100, 26)
        Me.ThirdButton.Name = "ThirdButton"
        Me.ThirdButton.Text = "ThirdButton"
        Me.ThirdButton.Location = New System.Drawing.Point(10, 350)
        Me.ThirdButton.Size = New System.Drawing.Size(100, 26)
        Me.InputBox.Name = "InputBox"
        Me.InputBox.Location = New System.Drawing.Point(10, 382)
        Me.InputBox.Size = New System.Drawing.Size(160, 22)
        Me.FourthButton.Name = "FourthButton"
        Me.FourthButton.Text = "FourthButton"
        Me.FourthButton.Location = New System.Drawing.Point(10, 410)
        Me.FourthButton.Size = New System.Drawing.Size(100, 26)
        Me.FifthButton.Name = "FifthButton"
        Me.FifthButton.Text = "FifthButton"
        Me.FifthButton.Location = New System.Drawing.Point(10, 442)
        Me.FifthButton.Size = New System.Drawing.Size(100, 26)
        Me.SixthButton.Name = "SixthButton"
        Me.SixthButton.Text = "SixthButton"
        Me.SixthButton.Location = New System.Drawing.Point(10, 474)
        Me.SixthButton.Size = New System.Drawing.Size(100, 26)
        Me.SeventhButton.Name = "SeventhButton"
        Me.SeventhButton.Text = "SeventhButton"
        Me.SeventhButton.Location = New System.Drawing.Point(10, 506)
        Me.SeventhButton.Size = New System.Drawing.Size(100, 26)
        Me.SecondInputBox.Name = "SecondInputBox"
        Me.SecondInputBox.Location = New System.Drawing.Point(10, 538)
        Me.SecondInputBox.Size = New System.Drawing.Size(160, 22)
        Me.SecondLabel.Name = "SecondLabel"
        Me.SecondLabel.Text = "SecondLabel"
        Me.SecondLabel.Location = New System.Drawing.Point(950, 40)
        Me.SecondLabel.Size = New System.Drawing.Size(120, 20)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Location = New System.Drawing.Point(950, 66)
        Me.SearchBox.Size = New System.Drawing.Size(160, 22)
        Me.ThirdLabel.Name = "ThirdLabel"
        Me.ThirdLabel.Text = "ThirdLabel"
        Me.ThirdLabel.Location = New System.Drawing.Point(950, 94)
        Me.ThirdLabel.Size = New System.Drawing.Size(120, 20)
        Me.FourthLabel.Name = "FourthLabel"
        Me.FourthLabel.Text = "FourthLabel"
        Me.FourthLabel.Location = New System.Drawing.Point(950, 120)
        Me.FourthLabel.Size = New System.Drawing.Size(120, 20)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Text = "OptionsGroup"
        Me.OptionsGroup.Location = New System.Drawing.Point(950, 146)
        Me.OptionsGroup.Size = New System.Drawing.Size(300, 70)
        Me.OptionRadio.Name = "OptionRadio"
        Me.OptionRadio.Text = "OptionRadio"
        Me.OptionRadio.Location = New System.Drawing.Point(10, 20)
        Me.OptionRadio.Size = New System.Drawing.Size(140, 22)
        Me.EighthButton.Name = "EighthButton"
        Me.EighthButton.Text = "EighthButton"
        Me.EighthButton.Location = New System.Drawing.Point(950, 222)
        Me.EighthButton.Size = New System.Drawing.Size(100, 26)
        Me.SecondOptionRadio.Name = "SecondOptionRadio"
        Me.SecondOptionRadio.Text = "SecondOptionRadio"
        Me.SecondOptionRadio.Location = New System.Drawing.Point(10, 48)
        Me.SecondOptionRadio.Size = New System.Drawing.Size(140, 22)
        Me.ThirdInputBox.Name = "ThirdInputBox"
        Me.ThirdInputBox.Location = New System.Drawing.Point(950, 254)
        Me.ThirdInputBox.Size = New System.Drawing.Size(160, 22)
        Me.FourthInputBox.Name = "FourthInputBox"
        Me.FourthInputBox.Location = New System.Drawing.Point(950, 282)
        Me.FourthInputBox.Size = New System.Drawing.Size(160, 22)
        Me.FifthLabel.Name = "FifthLabel"
        Me.FifthLabel.Text = "FifthLabel"
        Me.FifthLabel.Location = New System.Drawing.Point(950, 310)
        Me.FifthLabel.Size = New System.Drawing.Size(120, 20)
        Me.SixthLabel.Name = "SixthLabel"
        Me.SixthLabel.Text = "SixthLabel"
        Me.SixthLabel.Location = New System.Drawing.Point(950, 336)
        Me.SixthLabel.Size = New System.Drawing.Size(120, 20)
        Me.SeventhLabel.Name = "SeventhLabel"
        Me.SeventhLabel.Text = "SeventhLabel"
        Me.SeventhLabel.Location = New System.Drawing.Point(950, 362)
        Me.SeventhLabel.Size = New System.Drawing.Size(120, 20)
        Me.EighthLabel.Name = "EighthLabel"
        Me.EighthLabel.Text = "EighthLabel"
        Me.EighthLabel.Location = New System.Drawing.Point(950, 388)
        Me.EighthLabel.Size = New System.Drawing.Size(120, 20)
        Me.NinthLabel.Name = "NinthLabel"
        Me.NinthLabel.Text = "NinthLabel"
        Me.NinthLabel.Location = New System.Drawing.Point(950, 414)
        Me.NinthLabel.Size = New System.Drawing.Size(120, 20)
        Me.LogoPicture.Name = "LogoPicture"
        Me.LogoPicture.Location = New System.Drawing.Point(950, 440)
        Me.LogoPicture.Size = New System.Drawing.Size(32, 32)
        Me.TenthLabel.Name = "TenthLabel"
        Me.TenthLabel.Text = "TenthLabel"
        Me.TenthLabel.Location = New System.Drawing.Point(950, 478)
        Me.TenthLabel.Size = New System.Drawing.Size(120, 20)
        Me.CategoryBox.Name = "CategoryBox"
        Me.CategoryBox.Location = New System.Drawing.Point(950, 504)
        Me.CategoryBox.Size = New System.Drawing.Size(160, 22)
        Me.EleventhLabel.Name = "EleventhLabel"
        Me.EleventhLabel.Text = "EleventhLabel"
        Me.EleventhLabel.Location = New System.Drawing.Point(950, 532)
        Me.EleventhLabel.Size = New System.Drawing.Size(120, 20)
        Me.FifthInputBox.Name = "FifthInputBox"
        Me.FifthInputBox.Location = New System.Drawing.Point(1260, 40)
        Me.FifthInputBox.Size = New System.Drawing.Size(160, 22)
        Me.TwelfthLabel.Name = "TwelfthLabel"
        Me.TwelfthLabel.Text = "TwelfthLabel"
        Me.TwelfthLabel.Location = New System.Drawing.Point(1260, 68)
        Me.TwelfthLabel.Size = New System.Drawing.Size(120, 20)
        Me.SixthInputBox.Name = "SixthInputBox"
        Me.SixthInputBox.Location = New System.Drawing.Point(1260, 94)
        Me.SixthInputBox.Size = New System.Drawing.Size(160, 22)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Location = New System.Drawing.Point(1260, 122)
        Me.FooterPanel.Size = New System.Drawing.Size(930, 200)
        Me.NinthButton.Name = "NinthButton"
        Me.NinthButton.Text = "NinthButton"
        Me.NinthButton.Location = New System.Drawing.Point(1260, 328)
        Me.NinthButton.Size = New System.Drawing.Size(100, 26)
        Me.TenthButton.Name = "TenthButton"
        Me.TenthButton.Text = "TenthButton"
        Me.TenthButton.Location = New System.Drawing.Point(1260, 360)
        Me.TenthButton.Size = New System.Drawing.Size(100, 26)
        Me.EleventhButton.Name = "EleventhButton"
        Me.EleventhButton.Text = "EleventhButton"
        Me.EleventhButton.Location = New System.Drawing.Point(1260, 392)
        Me.EleventhButton.Size = New System.Drawing.Size(100, 26)
        Me.TwelfthButton.Name = "TwelfthButton"
        Me.TwelfthButton.Text = "TwelfthButton"
        Me.TwelfthButton.Location = New System.Drawing.Point(1260, 424)
        Me.TwelfthButton.Size = New System.Drawing.Size(100, 26)
        Me.ThirteenthButton.Name = "ThirteenthButton"
        Me.ThirteenthButton.Text = "ThirteenthButton"
        Me.ThirteenthButton.Location = New System.Drawing.Point(1260, 456)
        Me.ThirteenthButton.Size = New System.Drawing.Size(100, 26)
        Me.ThirteenthLabel.Name = "ThirteenthLabel"
        Me.ThirteenthLabel.Text = "ThirteenthLabel"
        Me.ThirteenthLabel.Location = New System.Drawing.Point(1260, 488)
        Me.ThirteenthLabel.Size = New System.Drawing.Size(120, 20)
        Me.FourteenthLabel.Name = "FourteenthLabel"
        Me.FourteenthLabel.Text = "FourteenthLabel"
        Me.FourteenthLabel.Location = New System.Drawing.Point(1260, 514)
        Me.FourteenthLabel.Size = New System.Drawing.Size(120, 20)
        Me.FifteenthLabel.Name = "FifteenthLabel"
        Me.FifteenthLabel.Text = "FifteenthLabel"
        Me.FifteenthLabel.Location = New System.Drawing.Point(1260, 540)
        Me.FifteenthLabel.Size = New System.Drawing.Size(120, 20)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Text = "DeleteButton"
        Me.DeleteButton.Location = New System.Drawing.Point(2200, 40)
        Me.DeleteButton.Size = New System.Drawing.Size(100, 26)
        Me.JumpLeftButton.Name = "JumpLeftButton"
        Me.JumpLeftButton.Text = "JumpLeftButton"
        Me.JumpLeftButton.Location = New System.Drawing.Point(2200, 72)
        Me.JumpLeftButton.Size = New System.Drawing.Size(100, 26)
        Me.StepLeftButton.Name = "StepLeftButton"
        Me.StepLeftButton.Text = "StepLeftButton"
        Me.StepLeftButton.Location = New System.Drawing.Point(2200, 104)
        Me.StepLeftButton.Size = New System.Drawing.Size(100, 26)
        Me.StepRightButton.Name = "StepRightButton"
        Me.StepRightButton.Text = "StepRightButton"
        Me.StepRightButton.Location = New System.Drawing.Point(2200, 136)
        Me.StepRightButton.Size = New System.Drawing.Size(100, 26)
        Me.JumpRightButton.Name = "JumpRightButton"
        Me.JumpRightButton.Text = "JumpRightButton"
        Me.JumpRightButton.Location = New System.Drawing.Point(2200, 168)
        Me.JumpRightButton.Size = New System.Drawing.Size(100, 26)
        Me.StepDownButton.Name = "StepDownButton"
        Me.StepDownButton.Text = "StepDownButton"
        Me.StepDownButton.Location = New System.Drawing.Point(2200, 200)
        Me.StepDownButton.Size = New System.Drawing.Size(100, 26)
        Me.SkipDownButton.Name = "SkipDownButton"
        Me.SkipDownButton.Text = "SkipDownButton"
        Me.SkipDownButton.Location = New System.Drawing.Point(2200, 232)
        Me.SkipDownButton.Size = New System.Drawing.Size(100, 26)
        Me.NavigateFirstButton.Name = "NavigateFirstButton"
        Me.NavigateFirstButton.Text = "NavigateFirstButton"
        Me.NavigateFirstButton.Location = New System.Drawing.Point(2200, 264)
        Me.NavigateFirstButton.Size = New System.Drawing.Size(100, 26)
        Me.NavigateSecondButton.Name = "NavigateSecondButton"
        Me.NavigateSecondButton.Text = "NavigateSecondButton"
        Me.NavigateSecondButton.Location = New System.Drawing.Point(2200, 296)
        Me.NavigateSecondButton.Size = New System.Drawing.Size(100, 26)
        Me.NavigateThirdButton.Name = "NavigateThirdButton"
        Me.NavigateThirdButton.Text = "NavigateThirdButton"
        Me.NavigateThirdButton.Location = New System.Drawing.Point(2200, 328)
        Me.NavigateThirdButton.Size = New System.Drawing.Size(100, 26)
        Me.FirstDatePicker.Name = "FirstDatePicker"
        Me.FirstDatePicker.Location = New System.Drawing.Point(2200, 360)
        Me.FirstDatePicker.Size = New System.Drawing.Size(150, 22)
        Me.SecondDatePicker.Name = "SecondDatePicker"
        Me.SecondDatePicker.Location = New System.Drawing.Point(2200, 388)
        Me.SecondDatePicker.Size = New System.Drawing.Size(150, 22)
        Me.ValueDropDown.Name = "ValueDropDown"
        Me.ValueDropDown.Location = New System.Drawing.Point(2200, 416)
        Me.ValueDropDown.Size = New System.Drawing.Size(160, 22)
        Me.FirstDetailControl.Name = "FirstDetailControl"
        Me.FirstDetailControl.Location = New System.Drawing.Point(2200, 444)
        Me.FirstDetailControl.Size = New System.Drawing.Size(200, 40)
        Me.SecondDetailControl.Name = "SecondDetailControl"
        Me.SecondDetailControl.Location = New System.Drawing.Point(2200, 490)
        Me.SecondDetailControl.Size = New System.Drawing.Size(200, 40)
        Me.PositionAddButton.Name = "PositionAddButton"
        Me.PositionAddButton.Text = "PositionAddButton"
        Me.PositionAddButton.Location = New System.Drawing.Point(2410, 40)
        Me.PositionAddButton.Size = New System.Drawing.Size(100, 26)
        Me.MeasureAddButton.Name = "MeasureAddButton"
        Me.MeasureAddButton.Text = "MeasureAddButton"
        Me.MeasureAddButton.Location = New System.Drawing.Point(2410, 72)
        Me.MeasureAddButton.Size = New System.Drawing.Size(100, 26)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.SubtitleLabel)
        Me.Controls.Add(Me.SelectionBox)
        Me.Controls.Add(Me.FirstButton)
        Me.Controls.Add(Me.SecondButton)
        Me.Controls.Add(Me.ThirdButton)
        Me.Controls.Add(Me.InputBox)
        Me.Controls.Add(Me.FourthButton)
        Me.Controls.Add(Me.FifthButton)
        Me.Controls.Add(Me.SixthButton)
        Me.Controls.Add(Me.SeventhButton)
        Me.Controls.Add(Me.SecondInputBox)
        Me.Controls.Add(Me.SecondLabel)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.ThirdLabel)
        Me.Controls.Add(Me.FourthLabel)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.EighthButton)
        Me.Controls.Add(Me.ThirdInputBox)
        Me.Controls.Add(Me.FourthInputBox)
        Me.Controls.Add(Me.FifthLabel)
        Me.Controls.Add(Me.SixthLabel)
        Me.Controls.Add(Me.SeventhLabel)
        Me.Controls.Add(Me.EighthLabel)
        Me.Controls.Add(Me.NinthLabel)
        Me.Controls.Add(Me.LogoPicture)
        Me.Controls.Add(Me.TenthLabel)
        Me.Controls.Add(Me.CategoryBox)
        Me.Controls.Add(Me.EleventhLabel)
        Me.Controls.Add(Me.FifthInputBox)
        Me.Controls.Add(Me.TwelfthLabel)
        Me.Controls.Add(Me.SixthInputBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.NinthButton)
        Me.Controls.Add(Me.TenthButton)
        Me.Controls.Add(Me.EleventhButton)
        Me.Controls.Add(Me.TwelfthButton)
        Me.Controls.Add(Me.ThirteenthButton)
        Me.Controls.Add(Me.ThirteenthLabel)
        Me.Controls.Add(Me.FourteenthLabel)
        Me.Controls.Add(Me.FifteenthLabel)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.JumpLeftButton)
        Me.Controls.Add(Me.StepLeftButton)
        Me.Controls.Add(Me.StepRightButton)
        Me.Controls.Add(Me.JumpRightButton)
        Me.Controls.Add(Me.StepDownButton)
        Me.Controls.Add(Me.SkipDownButton)
        Me.Controls.Add(Me.NavigateFirstButton)
        Me.Controls.Add(Me.NavigateSecondButton)
        Me.Controls.Add(Me.NavigateThirdButton)
        Me.Controls.Add(Me.FirstDatePicker)
        Me.Controls.Add(Me.SecondDatePicker)
        Me.Controls.Add(Me.ValueDropDown)
        Me.Controls.Add(Me.FirstDetailControl)
        Me.Controls.Add(Me.SecondDetailControl)
        Me.Controls.Add(Me.PositionAddButton)
        Me.Controls.Add(Me.MeasureAddButton)
        Me.OptionsGroup.Controls.Add(Me.OptionRadio)
        Me.OptionsGroup.Controls.Add(Me.SecondOptionRadio)
        Me.ClientSize = New System.Drawing.Size(1140, 660)
        Me.Name = "frmSiGeAlternativTeil2"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
