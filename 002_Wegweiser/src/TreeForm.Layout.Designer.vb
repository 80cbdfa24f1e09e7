Partial Class TreeForm
    ' The controls the plan tree's pieces use (TreeForm.Fields.Designer.vb, TreeForm.vb and the
    ' Handles clauses below), laid out plainly: the tree on the left with its buttons, the entry's
    ' texts and lists in the middle, notes, list choice and the date rows on the right.
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents AddEntryButton As System.Windows.Forms.Button
    Friend WithEvents FirstFilterOption As System.Windows.Forms.RadioButton
    Friend WithEvents SecondFilterOption As System.Windows.Forms.RadioButton
    Friend WithEvents JumpToElementButton As System.Windows.Forms.Button
    Friend WithEvents ExcelExportButton As System.Windows.Forms.Button
    Friend WithEvents TakeOverButton As System.Windows.Forms.Button
    Friend WithEvents ExtraHoverButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.SmallImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.LargeImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.TitleLabel2 = New System.Windows.Forms.Label()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.HoverButton = New System.Windows.Forms.Button()
        Me.ExtraHoverButton = New System.Windows.Forms.Button()
        Me.DragTargetButton = New System.Windows.Forms.Button()
        Me.HoverActionButton = New System.Windows.Forms.Button()
        Me.TreeLabel = New System.Windows.Forms.Label()
        Me.ClassTree = New System.Windows.Forms.TreeView()
        Me.AddEntryButton = New System.Windows.Forms.Button()
        Me.EditButton = New System.Windows.Forms.Button()
        Me.DeleteButton2 = New System.Windows.Forms.Button()
        Me.MoveUpButton = New System.Windows.Forms.Button()
        Me.MoveDownButton = New System.Windows.Forms.Button()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.JumpToElementButton = New System.Windows.Forms.Button()
        Me.TakeOverButton = New System.Windows.Forms.Button()
        Me.btnGewImp = New System.Windows.Forms.Button()
        Me.ExcelExportButton = New System.Windows.Forms.Button()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.PathLabel = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.FirstRadioButton = New System.Windows.Forms.RadioButton()
        Me.SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.FilterGroupBox = New System.Windows.Forms.GroupBox()
        Me.FirstFilterOption = New System.Windows.Forms.RadioButton()
        Me.SecondFilterOption = New System.Windows.Forms.RadioButton()
        Me.DetailsGroupBox = New System.Windows.Forms.GroupBox()
        Me.InputTextBox = New System.Windows.Forms.TextBox()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ResultGroupBox = New System.Windows.Forms.GroupBox()
        Me.CategoryComboBox = New System.Windows.Forms.ComboBox()
        Me.SortComboBox = New System.Windows.Forms.ComboBox()
        Me.SearchTextBox = New System.Windows.Forms.TextBox()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.ItemsCheckedList = New System.Windows.Forms.CheckedListBox()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.SizeLabel = New System.Windows.Forms.Label()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.TypeLabel = New System.Windows.Forms.Label()
        Me.DetailsGroup = New System.Windows.Forms.GroupBox()
        Me.DateSelector = New lorreVel.jvDatum()
        Me.NotesTextBox = New System.Windows.Forms.RichTextBox()
        Me.RemarksTextBox = New System.Windows.Forms.RichTextBox()
        Me.ListGroup = New System.Windows.Forms.GroupBox()
        Me.HintLabel2 = New System.Windows.Forms.Label()
        Me.ExtraCheckedList = New System.Windows.Forms.CheckedListBox()
        Me.ConfirmButton2 = New System.Windows.Forms.Button()
        Me.CancelButton2 = New System.Windows.Forms.Button()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.ThirdRadioButton = New System.Windows.Forms.RadioButton()
        Me.FourthRadioButton = New System.Windows.Forms.RadioButton()
        Me.FromLabel = New System.Windows.Forms.Label()
        Me.ToLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.EndDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.ResultsListBox = New System.Windows.Forms.ListBox()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'HelpToolTip
        '
        '
        'SmallImageList
        '
        '
        'LargeImageList
        '
        '
        'TitleLabel
        '
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Location = New System.Drawing.Point(10, 6)
        Me.TitleLabel.Size = New System.Drawing.Size(330, 24)
        Me.TitleLabel.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold)
        '
        'TitleLabel2
        '
        Me.TitleLabel2.Name = "TitleLabel2"
        Me.TitleLabel2.Location = New System.Drawing.Point(350, 10)
        Me.TitleLabel2.Size = New System.Drawing.Size(200, 20)
        '
        'CaptionLabel
        '
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Location = New System.Drawing.Point(560, 10)
        Me.CaptionLabel.Size = New System.Drawing.Size(200, 20)
        '
        'HoverButton
        '
        Me.HoverButton.Name = "HoverButton"
        Me.HoverButton.Location = New System.Drawing.Point(780, 4)
        Me.HoverButton.Size = New System.Drawing.Size(100, 30)
        Me.HoverButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HoverButton.Text = "Bericht"
        Me.HoverButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HoverButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ExtraHoverButton
        '
        Me.ExtraHoverButton.Name = "ExtraHoverButton"
        Me.ExtraHoverButton.Location = New System.Drawing.Point(885, 4)
        Me.ExtraHoverButton.Size = New System.Drawing.Size(100, 30)
        Me.ExtraHoverButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'DragTargetButton
        '
        Me.DragTargetButton.Name = "DragTargetButton"
        Me.DragTargetButton.Location = New System.Drawing.Point(990, 4)
        Me.DragTargetButton.Size = New System.Drawing.Size(100, 30)
        Me.DragTargetButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DragTargetButton.AllowDrop = True
        Me.DragTargetButton.Text = "Doku"
        Me.DragTargetButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DragTargetButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HoverActionButton
        '
        Me.HoverActionButton.Name = "HoverActionButton"
        Me.HoverActionButton.Location = New System.Drawing.Point(990, 38)
        Me.HoverActionButton.Size = New System.Drawing.Size(100, 30)
        Me.HoverActionButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HoverActionButton.Text = "Schließen"
        Me.HoverActionButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HoverActionButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TreeLabel
        '
        Me.TreeLabel.Name = "TreeLabel"
        Me.TreeLabel.Location = New System.Drawing.Point(10, 40)
        Me.TreeLabel.Size = New System.Drawing.Size(340, 18)
        '
        'ClassTree
        '
        Me.ClassTree.Name = "ClassTree"
        Me.ClassTree.Location = New System.Drawing.Point(10, 60)
        Me.ClassTree.Size = New System.Drawing.Size(340, 470)
        Me.ClassTree.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.ClassTree.HideSelection = False
        Me.ClassTree.ImageList = Me.SmallImageList
        Me.ClassTree.LabelEdit = True
        '
        'AddEntryButton
        '
        Me.AddEntryButton.Name = "AddEntryButton"
        Me.AddEntryButton.Location = New System.Drawing.Point(10, 535)
        Me.AddEntryButton.Size = New System.Drawing.Size(66, 26)
        Me.AddEntryButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.AddEntryButton.Text = "Neu"
        '
        'EditButton
        '
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Location = New System.Drawing.Point(78, 535)
        Me.EditButton.Size = New System.Drawing.Size(66, 26)
        Me.EditButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.EditButton.Text = "Ändern"
        '
        'DeleteButton2
        '
        Me.DeleteButton2.Name = "DeleteButton2"
        Me.DeleteButton2.Location = New System.Drawing.Point(146, 535)
        Me.DeleteButton2.Size = New System.Drawing.Size(66, 26)
        Me.DeleteButton2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.DeleteButton2.Text = "Löschen"
        '
        'MoveUpButton
        '
        Me.MoveUpButton.Name = "MoveUpButton"
        Me.MoveUpButton.Location = New System.Drawing.Point(214, 535)
        Me.MoveUpButton.Size = New System.Drawing.Size(66, 26)
        Me.MoveUpButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.MoveUpButton.Text = "Auf"
        '
        'MoveDownButton
        '
        Me.MoveDownButton.Name = "MoveDownButton"
        Me.MoveDownButton.Location = New System.Drawing.Point(282, 535)
        Me.MoveDownButton.Size = New System.Drawing.Size(66, 26)
        Me.MoveDownButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.MoveDownButton.Text = "Ab"
        '
        'RefreshButton
        '
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Location = New System.Drawing.Point(10, 563)
        Me.RefreshButton.Size = New System.Drawing.Size(66, 26)
        Me.RefreshButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.Text = "Rechte"
        '
        'JumpToElementButton
        '
        Me.JumpToElementButton.Name = "JumpToElementButton"
        Me.JumpToElementButton.Location = New System.Drawing.Point(78, 563)
        Me.JumpToElementButton.Size = New System.Drawing.Size(66, 26)
        Me.JumpToElementButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.JumpToElementButton.Text = "Sprung"
        '
        'TakeOverButton
        '
        Me.TakeOverButton.Name = "TakeOverButton"
        Me.TakeOverButton.Location = New System.Drawing.Point(146, 563)
        Me.TakeOverButton.Size = New System.Drawing.Size(66, 26)
        Me.TakeOverButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.TakeOverButton.Text = "Zeiten"
        '
        'btnGewImp
        '
        Me.btnGewImp.Name = "btnGewImp"
        Me.btnGewImp.Location = New System.Drawing.Point(214, 563)
        Me.btnGewImp.Size = New System.Drawing.Size(66, 26)
        Me.btnGewImp.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnGewImp.Text = "Import"
        '
        'ExcelExportButton
        '
        Me.ExcelExportButton.Name = "ExcelExportButton"
        Me.ExcelExportButton.Location = New System.Drawing.Point(282, 563)
        Me.ExcelExportButton.Size = New System.Drawing.Size(66, 26)
        Me.ExcelExportButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.ExcelExportButton.Text = "Excel"
        '
        'BrowseButton
        '
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Location = New System.Drawing.Point(10, 591)
        Me.BrowseButton.Size = New System.Drawing.Size(66, 26)
        Me.BrowseButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        '
        'SaveButton
        '
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Location = New System.Drawing.Point(78, 591)
        Me.SaveButton.Size = New System.Drawing.Size(66, 26)
        Me.SaveButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        '
        'DeleteButton
        '
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Location = New System.Drawing.Point(146, 591)
        Me.DeleteButton.Size = New System.Drawing.Size(66, 26)
        Me.DeleteButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        '
        'CountLabel
        '
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Location = New System.Drawing.Point(214, 595)
        Me.CountLabel.Size = New System.Drawing.Size(134, 18)
        Me.CountLabel.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        '
        'NameLabel
        '
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Location = New System.Drawing.Point(360, 40)
        Me.NameLabel.Size = New System.Drawing.Size(360, 18)
        '
        'PathLabel
        '
        Me.PathLabel.Name = "PathLabel"
        Me.PathLabel.Location = New System.Drawing.Point(360, 58)
        Me.PathLabel.Size = New System.Drawing.Size(360, 18)
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Location = New System.Drawing.Point(360, 76)
        Me.StatusLabel.Size = New System.Drawing.Size(360, 18)
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Location = New System.Drawing.Point(360, 94)
        Me.DescriptionLabel.Size = New System.Drawing.Size(360, 30)
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Name = "OptionsGroupBox"
        Me.OptionsGroupBox.Location = New System.Drawing.Point(360, 126)
        Me.OptionsGroupBox.Size = New System.Drawing.Size(360, 46)
        '
        'FirstRadioButton
        '
        Me.FirstRadioButton.Name = "FirstRadioButton"
        Me.FirstRadioButton.Location = New System.Drawing.Point(10, 18)
        Me.FirstRadioButton.Size = New System.Drawing.Size(160, 22)
        Me.FirstRadioButton.Text = "Standardliste"
        Me.OptionsGroupBox.Controls.Add(Me.FirstRadioButton)
        '
        'SecondRadioButton
        '
        Me.SecondRadioButton.Name = "SecondRadioButton"
        Me.SecondRadioButton.Location = New System.Drawing.Point(180, 18)
        Me.SecondRadioButton.Size = New System.Drawing.Size(170, 22)
        Me.SecondRadioButton.Text = "Beteiligte Firmen"
        Me.OptionsGroupBox.Controls.Add(Me.SecondRadioButton)
        '
        'FilterGroupBox
        '
        Me.FilterGroupBox.Name = "FilterGroupBox"
        Me.FilterGroupBox.Location = New System.Drawing.Point(360, 174)
        Me.FilterGroupBox.Size = New System.Drawing.Size(360, 46)
        '
        'FirstFilterOption
        '
        Me.FirstFilterOption.Name = "FirstFilterOption"
        Me.FirstFilterOption.Location = New System.Drawing.Point(10, 18)
        Me.FirstFilterOption.Size = New System.Drawing.Size(160, 22)
        Me.FilterGroupBox.Controls.Add(Me.FirstFilterOption)
        '
        'SecondFilterOption
        '
        Me.SecondFilterOption.Name = "SecondFilterOption"
        Me.SecondFilterOption.Location = New System.Drawing.Point(180, 18)
        Me.SecondFilterOption.Size = New System.Drawing.Size(170, 22)
        Me.FilterGroupBox.Controls.Add(Me.SecondFilterOption)
        '
        'DetailsGroupBox
        '
        Me.DetailsGroupBox.Name = "DetailsGroupBox"
        Me.DetailsGroupBox.Location = New System.Drawing.Point(360, 222)
        Me.DetailsGroupBox.Size = New System.Drawing.Size(360, 84)
        '
        'InputTextBox
        '
        Me.InputTextBox.Name = "InputTextBox"
        Me.InputTextBox.Location = New System.Drawing.Point(10, 20)
        Me.InputTextBox.Size = New System.Drawing.Size(340, 22)
        Me.DetailsGroupBox.Controls.Add(Me.InputTextBox)
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Location = New System.Drawing.Point(10, 48)
        Me.ConfirmButton.Size = New System.Drawing.Size(100, 26)
        Me.ConfirmButton.Text = "OK"
        Me.DetailsGroupBox.Controls.Add(Me.ConfirmButton)
        '
        'CancelButton
        '
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Location = New System.Drawing.Point(116, 48)
        Me.CancelButton.Size = New System.Drawing.Size(100, 26)
        Me.CancelButton.Text = "Abbrechen"
        Me.DetailsGroupBox.Controls.Add(Me.CancelButton)
        '
        'ResultGroupBox
        '
        Me.ResultGroupBox.Name = "ResultGroupBox"
        Me.ResultGroupBox.Location = New System.Drawing.Point(360, 308)
        Me.ResultGroupBox.Size = New System.Drawing.Size(360, 250)
        '
        'CategoryComboBox
        '
        Me.CategoryComboBox.Name = "CategoryComboBox"
        Me.CategoryComboBox.Location = New System.Drawing.Point(10, 20)
        Me.CategoryComboBox.Size = New System.Drawing.Size(165, 22)
        Me.ResultGroupBox.Controls.Add(Me.CategoryComboBox)
        '
        'SortComboBox
        '
        Me.SortComboBox.Name = "SortComboBox"
        Me.SortComboBox.Location = New System.Drawing.Point(185, 20)
        Me.SortComboBox.Size = New System.Drawing.Size(165, 22)
        Me.ResultGroupBox.Controls.Add(Me.SortComboBox)
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.Location = New System.Drawing.Point(10, 48)
        Me.SearchTextBox.Size = New System.Drawing.Size(340, 22)
        Me.ResultGroupBox.Controls.Add(Me.SearchTextBox)
        '
        'ValueLabel
        '
        Me.ValueLabel.Name = "ValueLabel"
        Me.ValueLabel.Location = New System.Drawing.Point(10, 74)
        Me.ValueLabel.Size = New System.Drawing.Size(165, 18)
        Me.ResultGroupBox.Controls.Add(Me.ValueLabel)
        '
        'UnitLabel
        '
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Location = New System.Drawing.Point(185, 74)
        Me.UnitLabel.Size = New System.Drawing.Size(165, 18)
        Me.ResultGroupBox.Controls.Add(Me.UnitLabel)
        '
        'ItemsCheckedList
        '
        Me.ItemsCheckedList.Name = "ItemsCheckedList"
        Me.ItemsCheckedList.Location = New System.Drawing.Point(10, 94)
        Me.ItemsCheckedList.Size = New System.Drawing.Size(340, 150)
        Me.ResultGroupBox.Controls.Add(Me.ItemsCheckedList)
        '
        'HintLabel
        '
        Me.HintLabel.Name = "HintLabel"
        Me.HintLabel.Location = New System.Drawing.Point(360, 562)
        Me.HintLabel.Size = New System.Drawing.Size(360, 18)
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.Location = New System.Drawing.Point(360, 580)
        Me.ErrorLabel.Size = New System.Drawing.Size(360, 18)
        Me.ErrorLabel.ForeColor = System.Drawing.Color.Red
        '
        'InfoLabel
        '
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Location = New System.Drawing.Point(360, 598)
        Me.InfoLabel.Size = New System.Drawing.Size(360, 18)
        '
        'SizeLabel
        '
        Me.SizeLabel.Name = "SizeLabel"
        Me.SizeLabel.Location = New System.Drawing.Point(360, 616)
        Me.SizeLabel.Size = New System.Drawing.Size(120, 18)
        '
        'DateLabel
        '
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.Location = New System.Drawing.Point(480, 616)
        Me.DateLabel.Size = New System.Drawing.Size(120, 18)
        '
        'TypeLabel
        '
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Location = New System.Drawing.Point(600, 616)
        Me.TypeLabel.Size = New System.Drawing.Size(120, 18)
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Name = "DetailsGroup"
        Me.DetailsGroup.Location = New System.Drawing.Point(730, 72)
        Me.DetailsGroup.Size = New System.Drawing.Size(360, 200)
        '
        'DateSelector
        '
        Me.DateSelector.Name = "DateSelector"
        Me.DateSelector.Location = New System.Drawing.Point(10, 18)
        Me.DateSelector.Size = New System.Drawing.Size(150, 24)
        Me.DetailsGroup.Controls.Add(Me.DateSelector)
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.Location = New System.Drawing.Point(10, 48)
        Me.NotesTextBox.Size = New System.Drawing.Size(340, 70)
        Me.DetailsGroup.Controls.Add(Me.NotesTextBox)
        '
        'RemarksTextBox
        '
        Me.RemarksTextBox.Name = "RemarksTextBox"
        Me.RemarksTextBox.Location = New System.Drawing.Point(10, 122)
        Me.RemarksTextBox.Size = New System.Drawing.Size(340, 70)
        Me.DetailsGroup.Controls.Add(Me.RemarksTextBox)
        '
        'ListGroup
        '
        Me.ListGroup.Name = "ListGroup"
        Me.ListGroup.Location = New System.Drawing.Point(730, 274)
        Me.ListGroup.Size = New System.Drawing.Size(360, 190)
        '
        'HintLabel2
        '
        Me.HintLabel2.Name = "HintLabel2"
        Me.HintLabel2.Location = New System.Drawing.Point(10, 16)
        Me.HintLabel2.Size = New System.Drawing.Size(340, 18)
        Me.ListGroup.Controls.Add(Me.HintLabel2)
        '
        'ExtraCheckedList
        '
        Me.ExtraCheckedList.Name = "ExtraCheckedList"
        Me.ExtraCheckedList.Location = New System.Drawing.Point(10, 36)
        Me.ExtraCheckedList.Size = New System.Drawing.Size(340, 112)
        Me.ListGroup.Controls.Add(Me.ExtraCheckedList)
        '
        'ConfirmButton2
        '
        Me.ConfirmButton2.Name = "ConfirmButton2"
        Me.ConfirmButton2.Location = New System.Drawing.Point(10, 154)
        Me.ConfirmButton2.Size = New System.Drawing.Size(100, 26)
        Me.ConfirmButton2.Text = "OK"
        Me.ListGroup.Controls.Add(Me.ConfirmButton2)
        '
        'CancelButton2
        '
        Me.CancelButton2.Name = "CancelButton2"
        Me.CancelButton2.Location = New System.Drawing.Point(116, 154)
        Me.CancelButton2.Size = New System.Drawing.Size(100, 26)
        Me.CancelButton2.Text = "Abbrechen"
        Me.ListGroup.Controls.Add(Me.CancelButton2)
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Location = New System.Drawing.Point(730, 466)
        Me.OptionsGroup.Size = New System.Drawing.Size(360, 46)
        '
        'ThirdRadioButton
        '
        Me.ThirdRadioButton.Name = "ThirdRadioButton"
        Me.ThirdRadioButton.Location = New System.Drawing.Point(10, 18)
        Me.ThirdRadioButton.Size = New System.Drawing.Size(160, 22)
        Me.OptionsGroup.Controls.Add(Me.ThirdRadioButton)
        '
        'FourthRadioButton
        '
        Me.FourthRadioButton.Name = "FourthRadioButton"
        Me.FourthRadioButton.Location = New System.Drawing.Point(180, 18)
        Me.FourthRadioButton.Size = New System.Drawing.Size(170, 22)
        Me.OptionsGroup.Controls.Add(Me.FourthRadioButton)
        '
        'FromLabel
        '
        Me.FromLabel.Name = "FromLabel"
        Me.FromLabel.Location = New System.Drawing.Point(760, 514)
        Me.FromLabel.Size = New System.Drawing.Size(100, 18)
        Me.FromLabel.Text = "von"
        '
        'ToLabel
        '
        Me.ToLabel.Name = "ToLabel"
        Me.ToLabel.Location = New System.Drawing.Point(862, 514)
        Me.ToLabel.Size = New System.Drawing.Size(100, 18)
        Me.ToLabel.Text = "bis"
        '
        'ContentPanel
        '
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Location = New System.Drawing.Point(730, 532)
        Me.ContentPanel.Size = New System.Drawing.Size(360, 86)
        Me.ContentPanel.AutoScroll = True
        Me.ContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Location = New System.Drawing.Point(28, 3)
        Me.StartDatePicker.Size = New System.Drawing.Size(100, 22)
        Me.StartDatePicker.Visible = False
        Me.ContentPanel.Controls.Add(Me.StartDatePicker)
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Location = New System.Drawing.Point(130, 3)
        Me.EndDatePicker.Size = New System.Drawing.Size(100, 22)
        Me.EndDatePicker.Visible = False
        Me.ContentPanel.Controls.Add(Me.EndDatePicker)
        '
        'ResultsListBox
        '
        Me.ResultsListBox.Name = "ResultsListBox"
        Me.ResultsListBox.Location = New System.Drawing.Point(730, 620)
        Me.ResultsListBox.Size = New System.Drawing.Size(360, 20)
        Me.ResultsListBox.Visible = False
        '
        'FooterLabel
        '
        Me.FooterLabel.Name = "FooterLabel"
        Me.FooterLabel.Location = New System.Drawing.Point(10, 622)
        Me.FooterLabel.Size = New System.Drawing.Size(340, 18)
        Me.FooterLabel.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        '
        'TreeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1100, 645)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.TitleLabel2)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.HoverButton)
        Me.Controls.Add(Me.ExtraHoverButton)
        Me.Controls.Add(Me.DragTargetButton)
        Me.Controls.Add(Me.HoverActionButton)
        Me.Controls.Add(Me.TreeLabel)
        Me.Controls.Add(Me.ClassTree)
        Me.Controls.Add(Me.AddEntryButton)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.DeleteButton2)
        Me.Controls.Add(Me.MoveUpButton)
        Me.Controls.Add(Me.MoveDownButton)
        Me.Controls.Add(Me.RefreshButton)
        Me.Controls.Add(Me.JumpToElementButton)
        Me.Controls.Add(Me.TakeOverButton)
        Me.Controls.Add(Me.btnGewImp)
        Me.Controls.Add(Me.ExcelExportButton)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.PathLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.OptionsGroupBox)
        Me.Controls.Add(Me.FilterGroupBox)
        Me.Controls.Add(Me.DetailsGroupBox)
        Me.Controls.Add(Me.ResultGroupBox)
        Me.Controls.Add(Me.HintLabel)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.SizeLabel)
        Me.Controls.Add(Me.DateLabel)
        Me.Controls.Add(Me.TypeLabel)
        Me.Controls.Add(Me.DetailsGroup)
        Me.Controls.Add(Me.ListGroup)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.FromLabel)
        Me.Controls.Add(Me.ToLabel)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.ResultsListBox)
        Me.Controls.Add(Me.FooterLabel)
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TreeForm"
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(1116, 684)
        Me.Text = "SiGe"
        Me.DoubleBuffered = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
