Partial Class frmSiGeAlternativTeil2

    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents JumpLeftButton As System.Windows.Forms.Button
    Friend WithEvents JumpRightButton As System.Windows.Forms.Button
    Friend WithEvents NavigateFirstButton As System.Windows.Forms.Button
    Friend WithEvents NavigateSecondButton As System.Windows.Forms.Button
    Friend WithEvents NavigateThirdButton As System.Windows.Forms.Button
    Friend WithEvents SkipDownButton As System.Windows.Forms.Button
    Friend WithEvents StepDownButton As System.Windows.Forms.Button
    Friend WithEvents StepLeftButton As System.Windows.Forms.Button
    Friend WithEvents StepRightButton As System.Windows.Forms.Button

End Class

' Part 2's InitializeComponent (no piece had one; the constructor calls it): the controls its code uses,
' laid out plainly.
Partial Class frmSiGeAlternativTeil2


    ''' <summary>Creates the controls the window's code uses, laid out plainly.</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        If _components Is Nothing Then _components = New System.ComponentModel.Container()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.SelectionBox = New System.Windows.Forms.ComboBox()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.InputBox = New System.Windows.Forms.TextBox()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.SecondInputBox = New System.Windows.Forms.TextBox()
        Me.SearchBox = New System.Windows.Forms.TextBox()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.OptionRadio = New System.Windows.Forms.RadioButton()
        Me.EighthButton = New System.Windows.Forms.Button()
        Me.SecondOptionRadio = New System.Windows.Forms.RadioButton()
        Me.ThirdInputBox = New System.Windows.Forms.TextBox()
        Me.FourthInputBox = New System.Windows.Forms.TextBox()
        Me.CategoryBox = New System.Windows.Forms.ComboBox()
        Me.FifthInputBox = New System.Windows.Forms.TextBox()
        Me.SixthInputBox = New System.Windows.Forms.TextBox()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.TwelfthButton = New System.Windows.Forms.Button()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.jedEnde = New lorreVel.jvDatum()
        Me.jedStart = New lorreVel.jvDatum()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.JumpLeftButton = New System.Windows.Forms.Button()
        Me.JumpRightButton = New System.Windows.Forms.Button()
        Me.NavigateFirstButton = New System.Windows.Forms.Button()
        Me.NavigateSecondButton = New System.Windows.Forms.Button()
        Me.NavigateThirdButton = New System.Windows.Forms.Button()
        Me.SkipDownButton = New System.Windows.Forms.Button()
        Me.StepDownButton = New System.Windows.Forms.Button()
        Me.StepLeftButton = New System.Windows.Forms.Button()
        Me.StepRightButton = New System.Windows.Forms.Button()
        Me.ValueDropDown = New System.Windows.Forms.ComboBox()
        Me.TemplateList = New System.Windows.Forms.ListBox()
        Me.FirstDetailControl = New System.Windows.Forms.Control()
        Me.SecondDetailControl = New System.Windows.Forms.Control()
        Me.SuspendLayout()
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Location = New System.Drawing.Point(10, 40)
        Me.HeaderPanel.Size = New System.Drawing.Size(930, 160)
        Me.SelectionBox.Name = "SelectionBox"
        Me.SelectionBox.Location = New System.Drawing.Point(10, 206)
        Me.SelectionBox.Size = New System.Drawing.Size(160, 22)
        Me.SecondButton.Name = "SecondButton"
        Me.SecondButton.Text = "SecondButton"
        Me.SecondButton.Location = New System.Drawing.Point(10, 234)
        Me.SecondButton.Size = New System.Drawing.Size(100, 26)
        Me.ThirdButton.Name = "ThirdButton"
        Me.ThirdButton.Text = "ThirdButton"
        Me.ThirdButton.Location = New System.Drawing.Point(10, 266)
        Me.ThirdButton.Size = New System.Drawing.Size(100, 26)
        Me.InputBox.Name = "InputBox"
        Me.InputBox.Location = New System.Drawing.Point(10, 298)
        Me.InputBox.Size = New System.Drawing.Size(160, 22)
        Me.FourthButton.Name = "FourthButton"
        Me.FourthButton.Text = "FourthButton"
        Me.FourthButton.Location = New System.Drawing.Point(10, 326)
        Me.FourthButton.Size = New System.Drawing.Size(100, 26)
        Me.FifthButton.Name = "FifthButton"
        Me.FifthButton.Text = "FifthButton"
        Me.FifthButton.Location = New System.Drawing.Point(10, 358)
        Me.FifthButton.Size = New System.Drawing.Size(100, 26)
        Me.SixthButton.Name = "SixthButton"
        Me.SixthButton.Text = "SixthButton"
        Me.SixthButton.Location = New System.Drawing.Point(10, 390)
        Me.SixthButton.Size = New System.Drawing.Size(100, 26)
        Me.SecondInputBox.Name = "SecondInputBox"
        Me.SecondInputBox.Location = New System.Drawing.Point(10, 422)
        Me.SecondInputBox.Size = New System.Drawing.Size(160, 22)
        Me.SearchBox.Name = "SearchBox"
        Me.SearchBox.Location = New System.Drawing.Point(10, 450)
        Me.SearchBox.Size = New System.Drawing.Size(160, 22)
        Me.ThirdLabel.Name = "ThirdLabel"
        Me.ThirdLabel.Text = "ThirdLabel"
        Me.ThirdLabel.Location = New System.Drawing.Point(10, 478)
        Me.ThirdLabel.Size = New System.Drawing.Size(120, 20)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Text = "OptionsGroup"
        Me.OptionsGroup.Location = New System.Drawing.Point(950, 40)
        Me.OptionsGroup.Size = New System.Drawing.Size(300, 70)
        Me.OptionRadio.Name = "OptionRadio"
        Me.OptionRadio.Text = "OptionRadio"
        Me.OptionRadio.Location = New System.Drawing.Point(950, 116)
        Me.OptionRadio.Size = New System.Drawing.Size(140, 22)
        Me.EighthButton.Name = "EighthButton"
        Me.EighthButton.Text = "EighthButton"
        Me.EighthButton.Location = New System.Drawing.Point(950, 144)
        Me.EighthButton.Size = New System.Drawing.Size(100, 26)
        Me.SecondOptionRadio.Name = "SecondOptionRadio"
        Me.SecondOptionRadio.Text = "SecondOptionRadio"
        Me.SecondOptionRadio.Location = New System.Drawing.Point(950, 176)
        Me.SecondOptionRadio.Size = New System.Drawing.Size(140, 22)
        Me.ThirdInputBox.Name = "ThirdInputBox"
        Me.ThirdInputBox.Location = New System.Drawing.Point(950, 204)
        Me.ThirdInputBox.Size = New System.Drawing.Size(160, 22)
        Me.FourthInputBox.Name = "FourthInputBox"
        Me.FourthInputBox.Location = New System.Drawing.Point(950, 232)
        Me.FourthInputBox.Size = New System.Drawing.Size(160, 22)
        Me.CategoryBox.Name = "CategoryBox"
        Me.CategoryBox.Location = New System.Drawing.Point(950, 260)
        Me.CategoryBox.Size = New System.Drawing.Size(160, 22)
        Me.FifthInputBox.Name = "FifthInputBox"
        Me.FifthInputBox.Location = New System.Drawing.Point(950, 288)
        Me.FifthInputBox.Size = New System.Drawing.Size(160, 22)
        Me.SixthInputBox.Name = "SixthInputBox"
        Me.SixthInputBox.Location = New System.Drawing.Point(950, 316)
        Me.SixthInputBox.Size = New System.Drawing.Size(160, 22)
        Me.FooterPanel.Name = "FooterPanel"
        Me.FooterPanel.Location = New System.Drawing.Point(950, 344)
        Me.FooterPanel.Size = New System.Drawing.Size(930, 200)
        Me.TwelfthButton.Name = "TwelfthButton"
        Me.TwelfthButton.Text = "TwelfthButton"
        Me.TwelfthButton.Location = New System.Drawing.Point(1890, 40)
        Me.TwelfthButton.Size = New System.Drawing.Size(100, 26)
        Me.jedEnde.Name = "jedEnde"
        Me.jedEnde.Location = New System.Drawing.Point(1890, 72)
        Me.jedEnde.Size = New System.Drawing.Size(150, 22)
        Me.jedStart.Name = "jedStart"
        Me.jedStart.Location = New System.Drawing.Point(1890, 100)
        Me.jedStart.Size = New System.Drawing.Size(150, 22)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Text = "DeleteButton"
        Me.DeleteButton.Location = New System.Drawing.Point(1890, 128)
        Me.DeleteButton.Size = New System.Drawing.Size(100, 26)
        Me.JumpLeftButton.Name = "JumpLeftButton"
        Me.JumpLeftButton.Text = "JumpLeftButton"
        Me.JumpLeftButton.Location = New System.Drawing.Point(1890, 160)
        Me.JumpLeftButton.Size = New System.Drawing.Size(100, 26)
        Me.JumpRightButton.Name = "JumpRightButton"
        Me.JumpRightButton.Text = "JumpRightButton"
        Me.JumpRightButton.Location = New System.Drawing.Point(1890, 192)
        Me.JumpRightButton.Size = New System.Drawing.Size(100, 26)
        Me.NavigateFirstButton.Name = "NavigateFirstButton"
        Me.NavigateFirstButton.Text = "NavigateFirstButton"
        Me.NavigateFirstButton.Location = New System.Drawing.Point(1890, 224)
        Me.NavigateFirstButton.Size = New System.Drawing.Size(100, 26)
        Me.NavigateSecondButton.Name = "NavigateSecondButton"
        Me.NavigateSecondButton.Text = "NavigateSecondButton"
        Me.NavigateSecondButton.Location = New System.Drawing.Point(1890, 256)
        Me.NavigateSecondButton.Size = New System.Drawing.Size(100, 26)
        Me.NavigateThirdButton.Name = "NavigateThirdButton"
        Me.NavigateThirdButton.Text = "NavigateThirdButton"
        Me.NavigateThirdButton.Location = New System.Drawing.Point(1890, 288)
        Me.NavigateThirdButton.Size = New System.Drawing.Size(100, 26)
        Me.SkipDownButton.Name = "SkipDownButton"
        Me.SkipDownButton.Text = "SkipDownButton"
        Me.SkipDownButton.Location = New System.Drawing.Point(1890, 320)
        Me.SkipDownButton.Size = New System.Drawing.Size(100, 26)
        Me.StepDownButton.Name = "StepDownButton"
        Me.StepDownButton.Text = "StepDownButton"
        Me.StepDownButton.Location = New System.Drawing.Point(1890, 352)
        Me.StepDownButton.Size = New System.Drawing.Size(100, 26)
        Me.StepLeftButton.Name = "StepLeftButton"
        Me.StepLeftButton.Text = "StepLeftButton"
        Me.StepLeftButton.Location = New System.Drawing.Point(1890, 384)
        Me.StepLeftButton.Size = New System.Drawing.Size(100, 26)
        Me.StepRightButton.Name = "StepRightButton"
        Me.StepRightButton.Text = "StepRightButton"
        Me.StepRightButton.Location = New System.Drawing.Point(1890, 416)
        Me.StepRightButton.Size = New System.Drawing.Size(100, 26)
        Me.ValueDropDown.Name = "ValueDropDown"
        Me.ValueDropDown.Location = New System.Drawing.Point(1890, 448)
        Me.ValueDropDown.Size = New System.Drawing.Size(160, 22)
        Me.TemplateList.Name = "TemplateList"
        Me.TemplateList.Location = New System.Drawing.Point(2060, 40)
        Me.TemplateList.Size = New System.Drawing.Size(200, 100)
        Me.FirstDetailControl.Name = "FirstDetailControl"
        Me.FirstDetailControl.Location = New System.Drawing.Point(2060, 146)
        Me.FirstDetailControl.Size = New System.Drawing.Size(120, 24)
        Me.SecondDetailControl.Name = "SecondDetailControl"
        Me.SecondDetailControl.Location = New System.Drawing.Point(2060, 176)
        Me.SecondDetailControl.Size = New System.Drawing.Size(120, 24)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.SelectionBox)
        Me.Controls.Add(Me.SecondButton)
        Me.Controls.Add(Me.ThirdButton)
        Me.Controls.Add(Me.InputBox)
        Me.Controls.Add(Me.FourthButton)
        Me.Controls.Add(Me.FifthButton)
        Me.Controls.Add(Me.SixthButton)
        Me.Controls.Add(Me.SecondInputBox)
        Me.Controls.Add(Me.SearchBox)
        Me.Controls.Add(Me.ThirdLabel)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.OptionRadio)
        Me.Controls.Add(Me.EighthButton)
        Me.Controls.Add(Me.SecondOptionRadio)
        Me.Controls.Add(Me.ThirdInputBox)
        Me.Controls.Add(Me.FourthInputBox)
        Me.Controls.Add(Me.CategoryBox)
        Me.Controls.Add(Me.FifthInputBox)
        Me.Controls.Add(Me.SixthInputBox)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.TwelfthButton)
        Me.Controls.Add(Me.jedEnde)
        Me.Controls.Add(Me.jedStart)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.JumpLeftButton)
        Me.Controls.Add(Me.JumpRightButton)
        Me.Controls.Add(Me.NavigateFirstButton)
        Me.Controls.Add(Me.NavigateSecondButton)
        Me.Controls.Add(Me.NavigateThirdButton)
        Me.Controls.Add(Me.SkipDownButton)
        Me.Controls.Add(Me.StepDownButton)
        Me.Controls.Add(Me.StepLeftButton)
        Me.Controls.Add(Me.StepRightButton)
        Me.Controls.Add(Me.ValueDropDown)
        Me.Controls.Add(Me.TemplateList)
        Me.Controls.Add(Me.FirstDetailControl)
        Me.Controls.Add(Me.SecondDetailControl)
        Me.ClientSize = New System.Drawing.Size(1140, 660)
        Me.Name = "frmSiGeAlternativTeil2"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
