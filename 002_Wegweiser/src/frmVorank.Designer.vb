<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVorank
    Inherits System.Windows.Forms.Form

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

    ' Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVorank))
        Me.StateCaptionControl = New System.Windows.Forms.Label()
        Me.DistrictCaptionControl = New System.Windows.Forms.Label()
        Me.CloseButtonControl = New System.Windows.Forms.Button()
        Me.StateList = New System.Windows.Forms.ListView()
        Me.RoleCaption = New System.Windows.Forms.Label()
        Me.DistrictRadio = New System.Windows.Forms.RadioButton()
        Me.GovernmentRadio = New System.Windows.Forms.RadioButton()
        Me.AddressList = New System.Windows.Forms.ListBox()
        Me.PhoneCaption = New System.Windows.Forms.Label()
        Me.FaxCaption = New System.Windows.Forms.Label()
        Me.PhoneBox = New System.Windows.Forms.TextBox()
        Me.FaxBox = New System.Windows.Forms.TextBox()
        Me.EmailBox = New System.Windows.Forms.TextBox()
        Me.EmailCaption = New System.Windows.Forms.Label()
        Me.RtfButton = New System.Windows.Forms.Button()
        Me.NextUpdateLabel = New System.Windows.Forms.Label()
        Me.WordButton = New System.Windows.Forms.Button()
        Me.ConstructionSiteBox = New System.Windows.Forms.ComboBox()
        Me.ConstructionSiteCaption = New System.Windows.Forms.Label()
        Me.FirmList = New System.Windows.Forms.ListBox()
        Me.ParticipantBox = New System.Windows.Forms.ComboBox()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.DistrictList = New System.Windows.Forms.ListView()
        Me.DistrictColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.HintToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.LinkLabel = New System.Windows.Forms.LinkLabel()
        Me.StandLabel = New System.Windows.Forms.Label()
        Me.ConstructionSiteText = New System.Windows.Forms.TextBox()
        Me.ButtonsControl = New Wegweiser.jvZweiButtons()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StateCaptionControl
        '
        Me.StateCaptionControl.AutoSize = True
        Me.StateCaptionControl.BackColor = System.Drawing.Color.Transparent
        Me.StateCaptionControl.Location = New System.Drawing.Point(10, 66)
        Me.StateCaptionControl.Name = "StateCaptionControl"
        Me.StateCaptionControl.Size = New System.Drawing.Size(74, 15)
        Me.StateCaptionControl.TabIndex = 3
        Me.StateCaptionControl.Text = "Bundesland"
        '
        'DistrictCaptionControl
        '
        Me.DistrictCaptionControl.AutoSize = True
        Me.DistrictCaptionControl.BackColor = System.Drawing.Color.Transparent
        Me.DistrictCaptionControl.Location = New System.Drawing.Point(387, 66)
        Me.DistrictCaptionControl.Name = "DistrictCaptionControl"
        Me.DistrictCaptionControl.Size = New System.Drawing.Size(69, 15)
        Me.DistrictCaptionControl.TabIndex = 5
        Me.DistrictCaptionControl.Text = "Landkreis"
        '
        'CloseButtonControl
        '
        Me.CloseButtonControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButtonControl.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButtonControl.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButtonControl.Location = New System.Drawing.Point(569, 600)
        Me.CloseButtonControl.Name = "CloseButtonControl"
        Me.CloseButtonControl.Size = New System.Drawing.Size(175, 32)
        Me.CloseButtonControl.TabIndex = 29
        Me.CloseButtonControl.Text = "Schließen"
        Me.CloseButtonControl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButtonControl.UseVisualStyleBackColor = True
        '
        'StateList
        '
        Me.StateList.AllowColumnReorder = True
        Me.StateList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StateList.FullRowSelect = True
        Me.StateList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.StateList.HideSelection = False
        Me.StateList.LabelWrap = False
        Me.StateList.Location = New System.Drawing.Point(14, 86)
        Me.StateList.MultiSelect = False
        Me.StateList.Name = "StateList"
        Me.StateList.Size = New System.Drawing.Size(354, 265)
        Me.StateList.TabIndex = 4
        Me.StateList.UseCompatibleStateImageBehavior = False
        Me.StateList.View = System.Windows.Forms.View.List
        '
        'RoleCaption
        '
        Me.RoleCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RoleCaption.AutoSize = True
        Me.RoleCaption.BackColor = System.Drawing.Color.Transparent
        Me.RoleCaption.Location = New System.Drawing.Point(10, 367)
        Me.RoleCaption.Name = "RoleCaption"
        Me.RoleCaption.Size = New System.Drawing.Size(108, 15)
        Me.RoleCaption.TabIndex = 7
        Me.RoleCaption.Text = "Darstellungsform"
        '
        'DistrictRadio
        '
        Me.DistrictRadio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DistrictRadio.AutoSize = True
        Me.DistrictRadio.BackColor = System.Drawing.Color.Transparent
        Me.DistrictRadio.Location = New System.Drawing.Point(217, 385)
        Me.DistrictRadio.Name = "DistrictRadio"
        Me.DistrictRadio.Size = New System.Drawing.Size(111, 19)
        Me.DistrictRadio.TabIndex = 9
        Me.DistrictRadio.TabStop = True
        Me.DistrictRadio.Text = "Baustellenliste"
        Me.DistrictRadio.UseVisualStyleBackColor = False
        '
        'GovernmentRadio
        '
        Me.GovernmentRadio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GovernmentRadio.AutoSize = True
        Me.GovernmentRadio.BackColor = System.Drawing.Color.Transparent
        Me.GovernmentRadio.Location = New System.Drawing.Point(17, 385)
        Me.GovernmentRadio.Name = "GovernmentRadio"
        Me.GovernmentRadio.Size = New System.Drawing.Size(146, 19)
        Me.GovernmentRadio.TabIndex = 8
        Me.GovernmentRadio.TabStop = True
        Me.GovernmentRadio.Text = "Vorankündigungsliste"
        Me.GovernmentRadio.UseVisualStyleBackColor = False
        '
        'AddressList
        '
        Me.AddressList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AddressList.FormattingEnabled = True
        Me.AddressList.ItemHeight = 15
        Me.AddressList.Location = New System.Drawing.Point(14, 410)
        Me.AddressList.Name = "AddressList"
        Me.AddressList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.AddressList.Size = New System.Drawing.Size(354, 49)
        Me.AddressList.TabIndex = 10
        Me.HintToolTip.SetToolTip(Me.AddressList, "Strg-C=kopieren, Strg-A=alles markieren")
        '
        'PhoneCaption
        '
        Me.PhoneCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PhoneCaption.AutoSize = True
        Me.PhoneCaption.BackColor = System.Drawing.Color.Transparent
        Me.PhoneCaption.Location = New System.Drawing.Point(15, 472)
        Me.PhoneCaption.Name = "PhoneCaption"
        Me.PhoneCaption.Size = New System.Drawing.Size(50, 15)
        Me.PhoneCaption.TabIndex = 11
        Me.PhoneCaption.Text = "Postfach"
        '
        'FaxCaption
        '
        Me.FaxCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FaxCaption.AutoSize = True
        Me.FaxCaption.BackColor = System.Drawing.Color.Transparent
        Me.FaxCaption.Location = New System.Drawing.Point(194, 472)
        Me.FaxCaption.Name = "FaxCaption"
        Me.FaxCaption.Size = New System.Drawing.Size(29, 15)
        Me.FaxCaption.TabIndex = 13
        Me.FaxCaption.Text = "ggf."
        '
        'PhoneBox
        '
        Me.PhoneBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PhoneBox.BackColor = System.Drawing.SystemColors.Window
        Me.PhoneBox.Location = New System.Drawing.Point(12, 491)
        Me.PhoneBox.Name = "PhoneBox"
        Me.PhoneBox.ReadOnly = True
        Me.PhoneBox.Size = New System.Drawing.Size(174, 21)
        Me.PhoneBox.TabIndex = 12
        '
        'FaxBox
        '
        Me.FaxBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FaxBox.BackColor = System.Drawing.SystemColors.Window
        Me.FaxBox.Location = New System.Drawing.Point(191, 491)
        Me.FaxBox.Name = "FaxBox"
        Me.FaxBox.ReadOnly = True
        Me.FaxBox.Size = New System.Drawing.Size(174, 21)
        Me.FaxBox.TabIndex = 14
        '
        'EmailBox
        '
        Me.EmailBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EmailBox.BackColor = System.Drawing.SystemColors.Window
        Me.EmailBox.Location = New System.Drawing.Point(12, 534)
        Me.EmailBox.Name = "EmailBox"
        Me.EmailBox.ReadOnly = True
        Me.EmailBox.Size = New System.Drawing.Size(354, 21)
        Me.EmailBox.TabIndex = 16
        '
        'EmailCaption
        '
        Me.EmailCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.EmailCaption.AutoSize = True
        Me.EmailCaption.BackColor = System.Drawing.Color.Transparent
        Me.EmailCaption.Location = New System.Drawing.Point(15, 515)
        Me.EmailCaption.Name = "EmailCaption"
        Me.EmailCaption.Size = New System.Drawing.Size(44, 15)
        Me.EmailCaption.TabIndex = 15
        Me.EmailCaption.Text = "E-Mail"
        '
        'RtfButton
        '
        Me.RtfButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.RtfButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.RtfButton.Location = New System.Drawing.Point(194, 600)
        Me.RtfButton.Name = "RtfButton"
        Me.RtfButton.Size = New System.Drawing.Size(175, 32)
        Me.RtfButton.TabIndex = 28
        Me.RtfButton.Text = "Zusätze"
        Me.RtfButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintToolTip.SetToolTip(Me.RtfButton, "Darstellung der vergangenen Vorankündigungen")
        Me.RtfButton.UseVisualStyleBackColor = True
        Me.RtfButton.Visible = False
        '
        'NextUpdateLabel
        '
        Me.NextUpdateLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NextUpdateLabel.AutoSize = True
        Me.NextUpdateLabel.BackColor = System.Drawing.Color.Transparent
        Me.NextUpdateLabel.Location = New System.Drawing.Point(387, 367)
        Me.NextUpdateLabel.Name = "NextUpdateLabel"
        Me.NextUpdateLabel.Size = New System.Drawing.Size(170, 15)
        Me.NextUpdateLabel.TabIndex = 21
        Me.NextUpdateLabel.Text = "einzutragende Ereignisdaten"
        '
        'WordButton
        '
        Me.WordButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.WordButton.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.WordButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.WordButton.Location = New System.Drawing.Point(13, 600)
        Me.WordButton.Name = "WordButton"
        Me.WordButton.Size = New System.Drawing.Size(175, 32)
        Me.WordButton.TabIndex = 27
        Me.WordButton.Text = "vergangene Zeiträume"
        Me.WordButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HintToolTip.SetToolTip(Me.WordButton, "Darstellung der vergangenen Vorankündigungen")
        Me.WordButton.UseVisualStyleBackColor = True
        Me.WordButton.Visible = False
        '
        'ConstructionSiteBox
        '
        Me.ConstructionSiteBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConstructionSiteBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ConstructionSiteBox.FormattingEnabled = True
        Me.ConstructionSiteBox.Location = New System.Drawing.Point(391, 534)
        Me.ConstructionSiteBox.Name = "ConstructionSiteBox"
        Me.ConstructionSiteBox.Size = New System.Drawing.Size(354, 23)
        Me.ConstructionSiteBox.TabIndex = 26
        '
        'ConstructionSiteCaption
        '
        Me.ConstructionSiteCaption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConstructionSiteCaption.AutoSize = True
        Me.ConstructionSiteCaption.BackColor = System.Drawing.Color.Transparent
        Me.ConstructionSiteCaption.Location = New System.Drawing.Point(385, 515)
        Me.ConstructionSiteCaption.Name = "ConstructionSiteCaption"
        Me.ConstructionSiteCaption.Size = New System.Drawing.Size(123, 15)
        Me.ConstructionSiteCaption.TabIndex = 25
        Me.ConstructionSiteCaption.Text = "Auftragnehmer/Firma"
        '
        'FirmList
        '
        Me.FirmList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirmList.FormattingEnabled = True
        Me.FirmList.ItemHeight = 15
        Me.FirmList.Location = New System.Drawing.Point(391, 410)
        Me.FirmList.Name = "FirmList"
        Me.FirmList.Size = New System.Drawing.Size(354, 49)
        Me.FirmList.TabIndex = 23
        '
        'ParticipantBox
        '
        Me.ParticipantBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ParticipantBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ParticipantBox.FormattingEnabled = True
        Me.ParticipantBox.ItemHeight = 15
        Me.ParticipantBox.Location = New System.Drawing.Point(391, 386)
        Me.ParticipantBox.Name = "ParticipantBox"
        Me.ParticipantBox.Size = New System.Drawing.Size(354, 23)
        Me.ParticipantBox.TabIndex = 22
        '
        'DeleteButton
        '
        Me.DeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DeleteButton.Location = New System.Drawing.Point(570, 461)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(175, 25)
        Me.DeleteButton.TabIndex = 24
        Me.DeleteButton.Text = "löschen"
        Me.DeleteButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'SaveDialog
        '
        '
        'DistrictList
        '
        Me.DistrictList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DistrictList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DistrictColumn})
        Me.DistrictList.FullRowSelect = True
        Me.DistrictList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.DistrictList.HideSelection = False
        Me.DistrictList.LabelWrap = False
        Me.DistrictList.Location = New System.Drawing.Point(391, 86)
        Me.DistrictList.MultiSelect = False
        Me.DistrictList.Name = "DistrictList"
        Me.DistrictList.Size = New System.Drawing.Size(354, 265)
        Me.DistrictList.TabIndex = 6
        Me.DistrictList.UseCompatibleStateImageBehavior = False
        Me.DistrictList.View = System.Windows.Forms.View.List
        '
        'DistrictColumn
        '
        Me.DistrictColumn.Text = "Firmen"
        Me.DistrictColumn.Width = 145
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 14)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(137, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Vorankündigung"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.HeaderPanel.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.HeaderPanel.Location = New System.Drawing.Point(623, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(120, 60)
        Me.HeaderPanel.TabIndex = 2
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(Resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(599, 13)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(33, 24)
        Me.picF1.TabIndex = 87
        Me.picF1.TabStop = False
        '
        'LinkLabel
        '
        Me.LinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel.AutoSize = True
        Me.LinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel.Location = New System.Drawing.Point(9, 568)
        Me.LinkLabel.Name = "LinkLabel"
        Me.LinkLabel.Size = New System.Drawing.Size(147, 15)
        Me.LinkLabel.TabIndex = 88
        Me.LinkLabel.TabStop = True
        Me.LinkLabel.Text = "zuständige Arbeitsgruppe"
        '
        'StandLabel
        '
        Me.StandLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.StandLabel.AutoSize = True
        Me.StandLabel.BackColor = System.Drawing.Color.Transparent
        Me.StandLabel.Location = New System.Drawing.Point(196, 568)
        Me.StandLabel.Name = "StandLabel"
        Me.StandLabel.Size = New System.Drawing.Size(45, 15)
        Me.StandLabel.TabIndex = 89
        Me.StandLabel.Text = "Stand: "
        '
        'ConstructionSiteText
        '
        Me.ConstructionSiteText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConstructionSiteText.BackColor = System.Drawing.SystemColors.Window
        Me.ConstructionSiteText.Location = New System.Drawing.Point(391, 534)
        Me.ConstructionSiteText.Name = "ConstructionSiteText"
        Me.ConstructionSiteText.ReadOnly = True
        Me.ConstructionSiteText.Size = New System.Drawing.Size(354, 21)
        Me.ConstructionSiteText.TabIndex = 114
        Me.ConstructionSiteText.Visible = False
        '
        'ButtonsControl
        '
        Me.ButtonsControl.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonsControl.AutoSize = True
        Me.ButtonsControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonsControl.BackColor = System.Drawing.Color.Transparent
        Me.ButtonsControl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonsControl.HasChanged = False
        Me.ButtonsControl.Location = New System.Drawing.Point(391, 600)
        Me.ButtonsControl.Margin = New System.Windows.Forms.Padding(3, 3, 9, 3)
        Me.ButtonsControl.Name = "ButtonsControl"
        Me.ButtonsControl.Size = New System.Drawing.Size(353, 32)
        Me.ButtonsControl.TabIndex = 113
        '
        'frmVorank
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CloseButtonControl
        Me.ClientSize = New System.Drawing.Size(758, 650)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.ButtonsControl)
        Me.Controls.Add(Me.StandLabel)
        Me.Controls.Add(Me.LinkLabel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.FirmList)
        Me.Controls.Add(Me.ConstructionSiteCaption)
        Me.Controls.Add(Me.ConstructionSiteBox)
        Me.Controls.Add(Me.WordButton)
        Me.Controls.Add(Me.NextUpdateLabel)
        Me.Controls.Add(Me.RtfButton)
        Me.Controls.Add(Me.EmailCaption)
        Me.Controls.Add(Me.EmailBox)
        Me.Controls.Add(Me.FaxBox)
        Me.Controls.Add(Me.PhoneBox)
        Me.Controls.Add(Me.FaxCaption)
        Me.Controls.Add(Me.PhoneCaption)
        Me.Controls.Add(Me.AddressList)
        Me.Controls.Add(Me.GovernmentRadio)
        Me.Controls.Add(Me.DistrictRadio)
        Me.Controls.Add(Me.RoleCaption)
        Me.Controls.Add(Me.DistrictList)
        Me.Controls.Add(Me.StateList)
        Me.Controls.Add(Me.CloseButtonControl)
        Me.Controls.Add(Me.DistrictCaptionControl)
        Me.Controls.Add(Me.StateCaptionControl)
        Me.Controls.Add(Me.ConstructionSiteText)
        Me.Controls.Add(Me.ParticipantBox)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmVorank", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmVorank
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVorank"
        Me.ShowInTaskbar = False
        Me.Text = "Vorankündigung"
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StateCaptionControl As System.Windows.Forms.Label
    Friend WithEvents DistrictCaptionControl As System.Windows.Forms.Label
    Friend WithEvents CloseButtonControl As System.Windows.Forms.Button
    Friend WithEvents StateList As System.Windows.Forms.ListView
    Friend WithEvents RoleCaption As System.Windows.Forms.Label
    Friend WithEvents DistrictRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GovernmentRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AddressList As System.Windows.Forms.ListBox
    Friend WithEvents PhoneCaption As System.Windows.Forms.Label
    Friend WithEvents FaxCaption As System.Windows.Forms.Label
    Friend WithEvents PhoneBox As System.Windows.Forms.TextBox
    Friend WithEvents FaxBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailBox As System.Windows.Forms.TextBox
    Friend WithEvents EmailCaption As System.Windows.Forms.Label
    Friend WithEvents RtfButton As System.Windows.Forms.Button
    Friend WithEvents NextUpdateLabel As System.Windows.Forms.Label
    Friend WithEvents WordButton As System.Windows.Forms.Button
    Friend WithEvents ToolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents ConstructionSiteBox As System.Windows.Forms.ComboBox
    Friend WithEvents ConstructionSiteCaption As System.Windows.Forms.Label
    Friend WithEvents FirmList As System.Windows.Forms.ListBox
    Friend WithEvents ParticipantBox As System.Windows.Forms.ComboBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DistrictList As System.Windows.Forms.ListView
    Friend WithEvents DistrictColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents LinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents StandLabel As System.Windows.Forms.Label
    Friend WithEvents ButtonsControl As Wegweiser.jvZweiButtons
    Friend WithEvents ConstructionSiteText As System.Windows.Forms.TextBox
End Class
