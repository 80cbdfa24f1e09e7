<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmExcelAuswahl
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExcelAuswahl))
        Me.HinweisLabel = New System.Windows.Forms.Label()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.ExcelButton = New System.Windows.Forms.Button()
        Me.FormatGroup = New System.Windows.Forms.GroupBox()
        Me.Dina4LandscapeRadio = New System.Windows.Forms.RadioButton()
        Me.Dina4PortraitRadio = New System.Windows.Forms.RadioButton()
        Me.Dina3LandscapeRadio = New System.Windows.Forms.RadioButton()
        Me.Dina2LandscapeRadio = New System.Windows.Forms.RadioButton()
        Me.VisuGroup = New System.Windows.Forms.GroupBox()
        Me.CommentCheck = New System.Windows.Forms.CheckBox()
        Me.InclusiveCheck = New System.Windows.Forms.CheckBox()
        Me.PlusTextCheck = New System.Windows.Forms.CheckBox()
        Me.RowsGroup = New System.Windows.Forms.GroupBox()
        Me.AutoHeightRadio = New System.Windows.Forms.RadioButton()
        Me.TwoLineRadio = New System.Windows.Forms.RadioButton()
        Me.SingleLineRadio = New System.Windows.Forms.RadioButton()
        Me.PeriodGroup = New System.Windows.Forms.GroupBox()
        Me.PartialCheck = New System.Windows.Forms.CheckBox()
        Me.WidthTwoRadio = New System.Windows.Forms.RadioButton()
        Me.StartDatePicker = New lorreVel.jvDatum()
        Me.DateSeparatorLabel = New System.Windows.Forms.Label()
        Me.WidthOneRadio = New System.Windows.Forms.RadioButton()
        Me.EndDatePicker = New lorreVel.jvDatum()
        Me.EditorLabel = New System.Windows.Forms.Label()
        Me.TimeUnitGroup = New System.Windows.Forms.GroupBox()
        Me.DaysRadio = New System.Windows.Forms.RadioButton()
        Me.WeeksRadio = New System.Windows.Forms.RadioButton()
        Me.Progress = New System.Windows.Forms.ProgressBar()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.HelpIconPictureBox = New System.Windows.Forms.PictureBox()
        Me.CameraPictureBox = New System.Windows.Forms.PictureBox()
        Me.ToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.EditorComboBox = New System.Windows.Forms.ComboBox()
        Me.EditorGroup = New System.Windows.Forms.GroupBox()
        Me.FormatGroup.SuspendLayout()
        Me.VisuGroup.SuspendLayout()
        Me.RowsGroup.SuspendLayout()
        Me.PeriodGroup.SuspendLayout()
        Me.TimeUnitGroup.SuspendLayout()
        CType(Me.HelpIconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CameraPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EditorGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'HinweisLabel
        '
        Me.HinweisLabel.AutoSize = True
        Me.HinweisLabel.BackColor = System.Drawing.Color.Transparent
        Me.HinweisLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HinweisLabel.Location = New System.Drawing.Point(14, 17)
        Me.HinweisLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.HinweisLabel.Name = "HinweisLabel"
        Me.HinweisLabel.Size = New System.Drawing.Size(228, 18)
        Me.HinweisLabel.TabIndex = 0
        Me.HinweisLabel.Text = "Excel Auswahl Arbeits- und Gesundheitsschutz"
        '
        'AbortButton
        '
        Me.AbortButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AbortButton.Location = New System.Drawing.Point(458, 482)
        Me.AbortButton.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Size = New System.Drawing.Size(175, 32)
        Me.AbortButton.TabIndex = 15
        Me.AbortButton.Text = "A&bbrechen"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'ExcelButton
        '
        Me.ExcelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExcelButton.Location = New System.Drawing.Point(279, 482)
        Me.ExcelButton.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.ExcelButton.Name = "ExcelButton"
        Me.ExcelButton.Size = New System.Drawing.Size(175, 32)
        Me.ExcelButton.TabIndex = 14
        Me.ExcelButton.Text = "Exce&l erzeugen, Reiter:"
        Me.ToolTips.SetToolTip(Me.ExcelButton, "Speichert Auswahl")
        Me.ExcelButton.UseVisualStyleBackColor = True
        '
        'FormatGroup
        '
        Me.FormatGroup.BackColor = System.Drawing.Color.Transparent
        Me.FormatGroup.Controls.Add(Me.Dina4LandscapeRadio)
        Me.FormatGroup.Controls.Add(Me.Dina4PortraitRadio)
        Me.FormatGroup.Controls.Add(Me.Dina3LandscapeRadio)
        Me.FormatGroup.Controls.Add(Me.Dina2LandscapeRadio)
        Me.FormatGroup.Location = New System.Drawing.Point(13, 62)
        Me.FormatGroup.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.FormatGroup.Name = "FormatGroup"
        Me.FormatGroup.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.FormatGroup.Size = New System.Drawing.Size(370, 144)
        Me.FormatGroup.TabIndex = 2
        Me.FormatGroup.TabStop = False
        Me.FormatGroup.Text = "Seitenformat"
        '
        'Dina4LandscapeRadio
        '
        Me.Dina4LandscapeRadio.AutoSize = True
        Me.Dina4LandscapeRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Dina4LandscapeRadio.Location = New System.Drawing.Point(21, 106)
        Me.Dina4LandscapeRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Dina4LandscapeRadio.Name = "Dina4LandscapeRadio"
        Me.Dina4LandscapeRadio.Size = New System.Drawing.Size(328, 19)
        Me.Dina4LandscapeRadio.TabIndex = 3
        Me.Dina4LandscapeRadio.Text = "A4 Excel Chart 30x11mm, 40x14mm und 50x17mm"
        Me.Dina4LandscapeRadio.UseVisualStyleBackColor = True
        '
        'Dina4PortraitRadio
        '
        Me.Dina4PortraitRadio.AutoSize = True
        Me.Dina4PortraitRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Dina4PortraitRadio.Location = New System.Drawing.Point(21, 75)
        Me.Dina4PortraitRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Dina4PortraitRadio.Name = "Dina4PortraitRadio"
        Me.Dina4PortraitRadio.Size = New System.Drawing.Size(305, 19)
        Me.Dina4PortraitRadio.TabIndex = 2
        Me.Dina4PortraitRadio.Text = "A4 Excel Chart 11x30mm, 14x40mm und 17x50mm"
        Me.Dina4PortraitRadio.UseVisualStyleBackColor = True
        '
        'Dina3LandscapeRadio
        '
        Me.Dina3LandscapeRadio.AutoSize = True
        Me.Dina3LandscapeRadio.Checked = True
        Me.Dina3LandscapeRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Dina3LandscapeRadio.Location = New System.Drawing.Point(21, 48)
        Me.Dina3LandscapeRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Dina3LandscapeRadio.Name = "Dina3LandscapeRadio"
        Me.Dina3LandscapeRadio.Size = New System.Drawing.Size(290, 19)
        Me.Dina3LandscapeRadio.TabIndex = 1
        Me.Dina3LandscapeRadio.TabStop = True
        Me.Dina3LandscapeRadio.Text = "A3 quer Excel Chart 30x11mm, 40x14mm, 50x17mm"
        Me.Dina3LandscapeRadio.UseVisualStyleBackColor = True
        '
        'Dina2LandscapeRadio
        '
        Me.Dina2LandscapeRadio.AutoSize = True
        Me.Dina2LandscapeRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Dina2LandscapeRadio.Location = New System.Drawing.Point(21, 22)
        Me.Dina2LandscapeRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Dina2LandscapeRadio.Name = "Dina2LandscapeRadio"
        Me.Dina2LandscapeRadio.Size = New System.Drawing.Size(290, 19)
        Me.Dina2LandscapeRadio.TabIndex = 0
        Me.Dina2LandscapeRadio.Text = "A2 quer Excel Chart 16x37mm, 20x47mm und 24x67mm"
        Me.Dina2LandscapeRadio.UseVisualStyleBackColor = True
        '
        'VisuGroup
        '
        Me.VisuGroup.BackColor = System.Drawing.Color.Transparent
        Me.VisuGroup.Controls.Add(Me.CommentCheck)
        Me.VisuGroup.Controls.Add(Me.InclusiveCheck)
        Me.VisuGroup.Controls.Add(Me.PlusTextCheck)
        Me.VisuGroup.Location = New System.Drawing.Point(13, 376)
        Me.VisuGroup.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.VisuGroup.Name = "VisuGroup"
        Me.VisuGroup.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.VisuGroup.Size = New System.Drawing.Size(370, 99)
        Me.VisuGroup.TabIndex = 12
        Me.VisuGroup.TabStop = False
        Me.VisuGroup.Text = "Zusatzinformationen"
        '
        'CommentCheck
        '
        Me.CommentCheck.AutoSize = True
        Me.CommentCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommentCheck.Location = New System.Drawing.Point(21, 20)
        Me.CommentCheck.Name = "CommentCheck"
        Me.CommentCheck.Size = New System.Drawing.Size(225, 19)
        Me.CommentCheck.TabIndex = 2
        Me.CommentCheck.Text = "Einzelkommentare mit übertragen"
        Me.CommentCheck.UseVisualStyleBackColor = True
        '
        'InclusiveCheck
        '
        Me.InclusiveCheck.AutoSize = True
        Me.InclusiveCheck.Checked = True
        Me.InclusiveCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.InclusiveCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InclusiveCheck.Location = New System.Drawing.Point(21, 46)
        Me.InclusiveCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.InclusiveCheck.Name = "InclusiveCheck"
        Me.InclusiveCheck.Size = New System.Drawing.Size(311, 19)
        Me.InclusiveCheck.TabIndex = 1
        Me.InclusiveCheck.Text = "Ausschreibung zusätzlich zur Abbildung einfügen"
        Me.InclusiveCheck.UseVisualStyleBackColor = True
        '
        'PlusTextCheck
        '
        Me.PlusTextCheck.AutoSize = True
        Me.PlusTextCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PlusTextCheck.Location = New System.Drawing.Point(21, 72)
        Me.PlusTextCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PlusTextCheck.Name = "PlusTextCheck"
        Me.PlusTextCheck.Size = New System.Drawing.Size(275, 19)
        Me.PlusTextCheck.TabIndex = 0
        Me.PlusTextCheck.Text = "Plus-Text in die Ausschreibung übertragen"
        Me.PlusTextCheck.UseVisualStyleBackColor = True
        '
        'RowsGroup
        '
        Me.RowsGroup.BackColor = System.Drawing.Color.Transparent
        Me.RowsGroup.Controls.Add(Me.AutoHeightRadio)
        Me.RowsGroup.Controls.Add(Me.TwoLineRadio)
        Me.RowsGroup.Controls.Add(Me.SingleLineRadio)
        Me.RowsGroup.Location = New System.Drawing.Point(398, 62)
        Me.RowsGroup.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RowsGroup.Name = "RowsGroup"
        Me.RowsGroup.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.RowsGroup.Size = New System.Drawing.Size(236, 144)
        Me.RowsGroup.TabIndex = 3
        Me.RowsGroup.TabStop = False
        Me.RowsGroup.Text = "Texthöhe"
        '
        'AutoHeightRadio
        '
        Me.AutoHeightRadio.AutoSize = True
        Me.AutoHeightRadio.Checked = True
        Me.AutoHeightRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AutoHeightRadio.Location = New System.Drawing.Point(21, 22)
        Me.AutoHeightRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.AutoHeightRadio.Name = "AutoHeightRadio"
        Me.AutoHeightRadio.Size = New System.Drawing.Size(133, 19)
        Me.AutoHeightRadio.TabIndex = 2
        Me.AutoHeightRadio.TabStop = True
        Me.AutoHeightRadio.Text = "absolut anpassen"
        Me.AutoHeightRadio.UseVisualStyleBackColor = True
        '
        'TwoLineRadio
        '
        Me.TwoLineRadio.AutoSize = True
        Me.TwoLineRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TwoLineRadio.Location = New System.Drawing.Point(21, 74)
        Me.TwoLineRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TwoLineRadio.Name = "TwoLineRadio"
        Me.TwoLineRadio.Size = New System.Drawing.Size(77, 19)
        Me.TwoLineRadio.TabIndex = 1
        Me.TwoLineRadio.Text = "verkleinern"
        Me.TwoLineRadio.UseVisualStyleBackColor = True
        '
        'SingleLineRadio
        '
        Me.SingleLineRadio.AutoSize = True
        Me.SingleLineRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SingleLineRadio.Location = New System.Drawing.Point(21, 48)
        Me.SingleLineRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.SingleLineRadio.Name = "SingleLineRadio"
        Me.SingleLineRadio.Size = New System.Drawing.Size(70, 19)
        Me.SingleLineRadio.TabIndex = 0
        Me.SingleLineRadio.Text = "größer"
        Me.SingleLineRadio.UseVisualStyleBackColor = True
        '
        'PeriodGroup
        '
        Me.PeriodGroup.BackColor = System.Drawing.Color.Transparent
        Me.PeriodGroup.Controls.Add(Me.PartialCheck)
        Me.PeriodGroup.Controls.Add(Me.WidthTwoRadio)
        Me.PeriodGroup.Controls.Add(Me.StartDatePicker)
        Me.PeriodGroup.Controls.Add(Me.DateSeparatorLabel)
        Me.PeriodGroup.Controls.Add(Me.WidthOneRadio)
        Me.PeriodGroup.Controls.Add(Me.EndDatePicker)
        Me.PeriodGroup.Controls.Add(Me.EditorLabel)
        Me.PeriodGroup.Location = New System.Drawing.Point(13, 212)
        Me.PeriodGroup.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PeriodGroup.Name = "PeriodGroup"
        Me.PeriodGroup.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PeriodGroup.Size = New System.Drawing.Size(370, 157)
        Me.PeriodGroup.TabIndex = 4
        Me.PeriodGroup.TabStop = False
        Me.PeriodGroup.Text = "Abbildungsgröße"
        '
        'PartialCheck
        '
        Me.PartialCheck.AutoSize = True
        Me.PartialCheck.BackColor = System.Drawing.Color.Transparent
        Me.PartialCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PartialCheck.Location = New System.Drawing.Point(21, 124)
        Me.PartialCheck.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.PartialCheck.Name = "PartialCheck"
        Me.PartialCheck.Size = New System.Drawing.Size(54, 19)
        Me.PartialCheck.TabIndex = 6
        Me.PartialCheck.Text = "Teil:"
        Me.PartialCheck.UseVisualStyleBackColor = False
        '
        'WidthTwoRadio
        '
        Me.WidthTwoRadio.AutoSize = True
        Me.WidthTwoRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WidthTwoRadio.Location = New System.Drawing.Point(21, 54)
        Me.WidthTwoRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WidthTwoRadio.Name = "WidthTwoRadio"
        Me.WidthTwoRadio.Size = New System.Drawing.Size(248, 34)
        Me.WidthTwoRadio.TabIndex = 1
        Me.WidthTwoRadio.TabStop = True
        Me.WidthTwoRadio.Text = "Seite Breite (Anwendung nicht auf Excel Chart 11x30mm," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "50x17mm und 17x50mm)"
        Me.WidthTwoRadio.UseVisualStyleBackColor = True
        '
        'StartDatePicker
        '
        Me.StartDatePicker.AnderesDatum = Nothing
        Me.StartDatePicker.AutoSize = True
        Me.StartDatePicker.BackColor = System.Drawing.Color.Transparent
        Me.StartDatePicker.Davor = False
        Me.StartDatePicker.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StartDatePicker.IstAufgeklappt = False
        Me.StartDatePicker.jvFormat = Nothing
        Me.StartDatePicker.Location = New System.Drawing.Point(86, 122)
        Me.StartDatePicker.Margin = New System.Windows.Forms.Padding(0)
        Me.StartDatePicker.Name = "StartDatePicker"
        Me.StartDatePicker.Size = New System.Drawing.Size(112, 21)
        Me.StartDatePicker.TabIndex = 8
        '
        'DateSeparatorLabel
        '
        Me.DateSeparatorLabel.AutoSize = True
        Me.DateSeparatorLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateSeparatorLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DateSeparatorLabel.Location = New System.Drawing.Point(218, 125)
        Me.DateSeparatorLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.DateSeparatorLabel.Name = "DateSeparatorLabel"
        Me.DateSeparatorLabel.Size = New System.Drawing.Size(24, 15)
        Me.DateSeparatorLabel.TabIndex = 9
        Me.DateSeparatorLabel.Text = "bis"
        '
        'WidthOneRadio
        '
        Me.WidthOneRadio.AutoSize = True
        Me.WidthOneRadio.Checked = True
        Me.WidthOneRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WidthOneRadio.Location = New System.Drawing.Point(21, 22)
        Me.WidthOneRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WidthOneRadio.Name = "WidthOneRadio"
        Me.WidthOneRadio.Size = New System.Drawing.Size(154, 19)
        Me.WidthOneRadio.TabIndex = 0
        Me.WidthOneRadio.TabStop = True
        Me.WidthOneRadio.Text = "Seite Höhe (Anwendung)"
        Me.WidthOneRadio.UseVisualStyleBackColor = True
        '
        'EndDatePicker
        '
        Me.EndDatePicker.AnderesDatum = Nothing
        Me.EndDatePicker.AutoSize = True
        Me.EndDatePicker.BackColor = System.Drawing.Color.Transparent
        Me.EndDatePicker.Davor = False
        Me.EndDatePicker.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EndDatePicker.IstAufgeklappt = False
        Me.EndDatePicker.jvFormat = Nothing
        Me.EndDatePicker.Location = New System.Drawing.Point(247, 124)
        Me.EndDatePicker.Margin = New System.Windows.Forms.Padding(0)
        Me.EndDatePicker.Name = "EndDatePicker"
        Me.EndDatePicker.Size = New System.Drawing.Size(112, 21)
        Me.EndDatePicker.TabIndex = 11
        '
        'EditorLabel
        '
        Me.EditorLabel.AutoSize = True
        Me.EditorLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditorLabel.Location = New System.Drawing.Point(17, 104)
        Me.EditorLabel.Name = "EditorLabel"
        Me.EditorLabel.Size = New System.Drawing.Size(132, 15)
        Me.EditorLabel.TabIndex = 1042
        Me.EditorLabel.Text = "AP Zeiten exportieren:"
        '
        'TimeUnitGroup
        '
        Me.TimeUnitGroup.BackColor = System.Drawing.Color.Transparent
        Me.TimeUnitGroup.Controls.Add(Me.DaysRadio)
        Me.TimeUnitGroup.Controls.Add(Me.WeeksRadio)
        Me.TimeUnitGroup.Location = New System.Drawing.Point(398, 212)
        Me.TimeUnitGroup.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TimeUnitGroup.Name = "TimeUnitGroup"
        Me.TimeUnitGroup.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.TimeUnitGroup.Size = New System.Drawing.Size(236, 97)
        Me.TimeUnitGroup.TabIndex = 5
        Me.TimeUnitGroup.TabStop = False
        Me.TimeUnitGroup.Text = "Arbeitszeiten im Balkenplan"
        '
        'DaysRadio
        '
        Me.DaysRadio.AutoSize = True
        Me.DaysRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DaysRadio.Location = New System.Drawing.Point(21, 58)
        Me.DaysRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.DaysRadio.Name = "DaysRadio"
        Me.DaysRadio.Size = New System.Drawing.Size(106, 19)
        Me.DaysRadio.TabIndex = 1
        Me.DaysRadio.TabStop = True
        Me.DaysRadio.Text = "keine anzeigen"
        Me.DaysRadio.UseVisualStyleBackColor = True
        '
        'WeeksRadio
        '
        Me.WeeksRadio.AutoSize = True
        Me.WeeksRadio.Checked = True
        Me.WeeksRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WeeksRadio.Location = New System.Drawing.Point(21, 22)
        Me.WeeksRadio.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.WeeksRadio.Name = "WeeksRadio"
        Me.WeeksRadio.Size = New System.Drawing.Size(118, 19)
        Me.WeeksRadio.TabIndex = 0
        Me.WeeksRadio.TabStop = True
        Me.WeeksRadio.Text = "alle anzeigen"
        Me.WeeksRadio.UseVisualStyleBackColor = True
        '
        'Progress
        '
        Me.Progress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Progress.Location = New System.Drawing.Point(1, 521)
        Me.Progress.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.Progress.Maximum = 10
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(642, 20)
        Me.Progress.TabIndex = 16
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Location = New System.Drawing.Point(13, 502)
        Me.StatusLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(61, 15)
        Me.StatusLabel.TabIndex = 13
        Me.StatusLabel.Text = "Fortschritt"
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.ContentPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ContentPanel.Location = New System.Drawing.Point(524, 7)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(93, 43)
        Me.ContentPanel.TabIndex = 1
        '
        'HelpIconPictureBox
        '
        Me.HelpIconPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.HelpIconPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HelpIconPictureBox.Image = CType(resources.GetObject("ypx.Image"), System.Drawing.Image)
        Me.HelpIconPictureBox.Location = New System.Drawing.Point(491, 13)
        Me.HelpIconPictureBox.Name = "HelpIconPictureBox"
        Me.HelpIconPictureBox.Size = New System.Drawing.Size(26, 26)
        Me.HelpIconPictureBox.TabIndex = 77
        Me.HelpIconPictureBox.TabStop = False
        '
        'CameraPictureBox
        '
        Me.CameraPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.CameraPictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.CameraPictureBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CameraPictureBox.Image = CType(resources.GetObject("yqb.Image"), System.Drawing.Image)
        Me.CameraPictureBox.Location = New System.Drawing.Point(451, 13)
        Me.CameraPictureBox.Name = "CameraPictureBox"
        Me.CameraPictureBox.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.CameraPictureBox.Size = New System.Drawing.Size(33, 24)
        Me.CameraPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.CameraPictureBox.TabIndex = 108
        Me.CameraPictureBox.TabStop = False
        Me.CameraPictureBox.Visible = False
        '
        'EditorComboBox
        '
        Me.EditorComboBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EditorComboBox.FormattingEnabled = True
        Me.EditorComboBox.Location = New System.Drawing.Point(13, 20)
        Me.EditorComboBox.Name = "EditorComboBox"
        Me.EditorComboBox.Size = New System.Drawing.Size(210, 23)
        Me.EditorComboBox.TabIndex = 1039
        '
        'EditorGroup
        '
        Me.EditorGroup.BackColor = System.Drawing.Color.Transparent
        Me.EditorGroup.Controls.Add(Me.EditorComboBox)
        Me.EditorGroup.Location = New System.Drawing.Point(398, 316)
        Me.EditorGroup.Name = "EditorGroup"
        Me.EditorGroup.Size = New System.Drawing.Size(236, 54)
        Me.EditorGroup.TabIndex = 1040
        Me.EditorGroup.TabStop = False
        Me.EditorGroup.Text = "Reitername"
        '
        'frmExcelAuswahl
        '
        Me.AcceptButton = Me.ExcelButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.AbortButton
        Me.ClientSize = New System.Drawing.Size(644, 543)
        Me.Controls.Add(Me.EditorGroup)
        Me.Controls.Add(Me.CameraPictureBox)
        Me.Controls.Add(Me.HelpIconPictureBox)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.VisuGroup)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.Progress)
        Me.Controls.Add(Me.TimeUnitGroup)
        Me.Controls.Add(Me.PeriodGroup)
        Me.Controls.Add(Me.RowsGroup)
        Me.Controls.Add(Me.FormatGroup)
        Me.Controls.Add(Me.ExcelButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.HinweisLabel)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExcelAuswahl"
        Me.Text = "Excel Auswahl Arbeits- und Gesundheitsschutz"
        Me.FormatGroup.ResumeLayout(False)
        Me.FormatGroup.PerformLayout()
        Me.VisuGroup.ResumeLayout(False)
        Me.VisuGroup.PerformLayout()
        Me.RowsGroup.ResumeLayout(False)
        Me.RowsGroup.PerformLayout()
        Me.PeriodGroup.ResumeLayout(False)
        Me.PeriodGroup.PerformLayout()
        Me.TimeUnitGroup.ResumeLayout(False)
        Me.TimeUnitGroup.PerformLayout()
        CType(Me.HelpIconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CameraPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EditorGroup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HinweisLabel As Label
    Friend WithEvents AbortButton As Button
    Friend WithEvents ExcelButton As Button
    Friend WithEvents FormatGroup As GroupBox
    Friend WithEvents Dina3LandscapeRadio As RadioButton
    Friend WithEvents Dina2LandscapeRadio As RadioButton
    Friend WithEvents RowsGroup As GroupBox
    Friend WithEvents Dina4LandscapeRadio As RadioButton
    Friend WithEvents Dina4PortraitRadio As RadioButton
    Friend WithEvents SingleLineRadio As RadioButton
    Friend WithEvents AutoHeightRadio As RadioButton
    Friend WithEvents TwoLineRadio As RadioButton
    Friend WithEvents PeriodGroup As GroupBox
    Friend WithEvents WidthTwoRadio As RadioButton
    Friend WithEvents WidthOneRadio As RadioButton
    Friend WithEvents TimeUnitGroup As GroupBox
    Friend WithEvents DaysRadio As RadioButton
    Friend WithEvents WeeksRadio As RadioButton
    Friend WithEvents PartialCheck As CheckBox
    Friend WithEvents DateSeparatorLabel As Label
    Friend WithEvents Progress As ProgressBar
    Friend WithEvents StatusLabel As Label
    Friend WithEvents VisuGroup As GroupBox
    Friend WithEvents InclusiveCheck As CheckBox
    Friend WithEvents PlusTextCheck As CheckBox
    Friend WithEvents ContentPanel As Panel
    Friend WithEvents HelpIconPictureBox As PictureBox
    Friend WithEvents StartDatePicker As lorreVel.jvDatum
    Friend WithEvents EndDatePicker As lorreVel.jvDatum
    Friend WithEvents CommentCheck As CheckBox
    Friend WithEvents CameraPictureBox As PictureBox
    Friend WithEvents ToolTips As ToolTip
    Friend WithEvents EditorComboBox As ComboBox
    Friend WithEvents EditorGroup As GroupBox
    Friend WithEvents EditorLabel As Label
End Class
