''' <summary>
''' The controls that the handlers of the hazardous substance window name (Handles clauses in
''' frmGefahrstoff.Record/.Handlers/.Files) and that no designer code creates. InitializeJoinedControls creates them
''' and lays them out plainly in a row at the bottom; the constructors call it after
''' InitializeComponent.
''' </summary>
Partial Class frmGefahrstoff

    Friend WithEvents JoinedPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents NameField As System.Windows.Forms.TextBox
    Friend WithEvents CodeField As System.Windows.Forms.TextBox
    Friend WithEvents HazardField As System.Windows.Forms.TextBox
    Friend WithEvents SignalField As System.Windows.Forms.TextBox
    Friend WithEvents NoteField As System.Windows.Forms.TextBox
    Friend WithEvents SupplierField As System.Windows.Forms.TextBox
    Friend WithEvents UnitField As System.Windows.Forms.TextBox
    Friend WithEvents DensityField As System.Windows.Forms.TextBox
    Friend WithEvents StorageField As System.Windows.Forms.TextBox
    Friend WithEvents ClassField As System.Windows.Forms.TextBox
    Friend WithEvents LabelField As System.Windows.Forms.TextBox
    Friend WithEvents QuantityField As System.Windows.Forms.TextBox
    Friend WithEvents DateField As System.Windows.Forms.TextBox
    Friend WithEvents RemarkField As System.Windows.Forms.TextBox
    Friend WithEvents SourceField As System.Windows.Forms.TextBox
    Friend WithEvents ContactField As System.Windows.Forms.TextBox
    Friend WithEvents PhoneField As System.Windows.Forms.TextBox
    Friend WithEvents InfoButtonOne As System.Windows.Forms.Button
    Friend WithEvents InfoButtonTwo As System.Windows.Forms.Button
    Friend WithEvents InfoButtonThree As System.Windows.Forms.Button
    Friend WithEvents DocumentsButton As System.Windows.Forms.Button
    Friend WithEvents TotalButton As System.Windows.Forms.Button
    Friend WithEvents CreateReportButton As System.Windows.Forms.Button
    Friend WithEvents PrintReportButton As System.Windows.Forms.Button
    Friend WithEvents FirstLinkButton As System.Windows.Forms.Button
    Friend WithEvents SecondLinkButton As System.Windows.Forms.Button
    Friend WithEvents FillEntryButton As System.Windows.Forms.Button
    Friend WithEvents LnkOpenFirst As System.Windows.Forms.Button
    Friend WithEvents LnkOpenSecond As System.Windows.Forms.Button
    Friend WithEvents LnkOpenThird As System.Windows.Forms.Button
    Friend WithEvents BtnDeleteFirst As System.Windows.Forms.Button
    Friend WithEvents BtnDeleteSecond As System.Windows.Forms.Button
    Friend WithEvents BtnDeleteThird As System.Windows.Forms.Button
    Friend WithEvents BtnBrowseFirst As System.Windows.Forms.Button
    Friend WithEvents BtnBrowseSecond As System.Windows.Forms.Button
    Friend WithEvents BtnBrowseThird As System.Windows.Forms.Button
    Friend WithEvents InfoLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents WebLinkLabel As System.Windows.Forms.LinkLabel

    Private Sub InitializeJoinedControls()
        Me.JoinedPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.NameField = New System.Windows.Forms.TextBox()
        Me.CodeField = New System.Windows.Forms.TextBox()
        Me.HazardField = New System.Windows.Forms.TextBox()
        Me.SignalField = New System.Windows.Forms.TextBox()
        Me.NoteField = New System.Windows.Forms.TextBox()
        Me.SupplierField = New System.Windows.Forms.TextBox()
        Me.UnitField = New System.Windows.Forms.TextBox()
        Me.DensityField = New System.Windows.Forms.TextBox()
        Me.StorageField = New System.Windows.Forms.TextBox()
        Me.ClassField = New System.Windows.Forms.TextBox()
        Me.LabelField = New System.Windows.Forms.TextBox()
        Me.QuantityField = New System.Windows.Forms.TextBox()
        Me.DateField = New System.Windows.Forms.TextBox()
        Me.RemarkField = New System.Windows.Forms.TextBox()
        Me.SourceField = New System.Windows.Forms.TextBox()
        Me.ContactField = New System.Windows.Forms.TextBox()
        Me.PhoneField = New System.Windows.Forms.TextBox()
        Me.InfoButtonOne = New System.Windows.Forms.Button()
        Me.InfoButtonTwo = New System.Windows.Forms.Button()
        Me.InfoButtonThree = New System.Windows.Forms.Button()
        Me.DocumentsButton = New System.Windows.Forms.Button()
        Me.TotalButton = New System.Windows.Forms.Button()
        Me.CreateReportButton = New System.Windows.Forms.Button()
        Me.PrintReportButton = New System.Windows.Forms.Button()
        Me.FirstLinkButton = New System.Windows.Forms.Button()
        Me.SecondLinkButton = New System.Windows.Forms.Button()
        Me.FillEntryButton = New System.Windows.Forms.Button()
        Me.LnkOpenFirst = New System.Windows.Forms.Button()
        Me.LnkOpenSecond = New System.Windows.Forms.Button()
        Me.LnkOpenThird = New System.Windows.Forms.Button()
        Me.BtnDeleteFirst = New System.Windows.Forms.Button()
        Me.BtnDeleteSecond = New System.Windows.Forms.Button()
        Me.BtnDeleteThird = New System.Windows.Forms.Button()
        Me.BtnBrowseFirst = New System.Windows.Forms.Button()
        Me.BtnBrowseSecond = New System.Windows.Forms.Button()
        Me.BtnBrowseThird = New System.Windows.Forms.Button()
        Me.InfoLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.WebLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.JoinedPanel.SuspendLayout()
        Me.SuspendLayout()
        Me.NameField.Name = "NameField"
        Me.NameField.Size = New System.Drawing.Size(110, 22)
        Me.CodeField.Name = "CodeField"
        Me.CodeField.Size = New System.Drawing.Size(110, 22)
        Me.HazardField.Name = "HazardField"
        Me.HazardField.Size = New System.Drawing.Size(110, 22)
        Me.SignalField.Name = "SignalField"
        Me.SignalField.Size = New System.Drawing.Size(110, 22)
        Me.NoteField.Name = "NoteField"
        Me.NoteField.Size = New System.Drawing.Size(110, 22)
        Me.SupplierField.Name = "SupplierField"
        Me.SupplierField.Size = New System.Drawing.Size(110, 22)
        Me.UnitField.Name = "UnitField"
        Me.UnitField.Size = New System.Drawing.Size(110, 22)
        Me.DensityField.Name = "DensityField"
        Me.DensityField.Size = New System.Drawing.Size(110, 22)
        Me.StorageField.Name = "StorageField"
        Me.StorageField.Size = New System.Drawing.Size(110, 22)
        Me.ClassField.Name = "ClassField"
        Me.ClassField.Size = New System.Drawing.Size(110, 22)
        Me.LabelField.Name = "LabelField"
        Me.LabelField.Size = New System.Drawing.Size(110, 22)
        Me.QuantityField.Name = "QuantityField"
        Me.QuantityField.Size = New System.Drawing.Size(110, 22)
        Me.DateField.Name = "DateField"
        Me.DateField.Size = New System.Drawing.Size(110, 22)
        Me.RemarkField.Name = "RemarkField"
        Me.RemarkField.Size = New System.Drawing.Size(110, 22)
        Me.SourceField.Name = "SourceField"
        Me.SourceField.Size = New System.Drawing.Size(110, 22)
        Me.ContactField.Name = "ContactField"
        Me.ContactField.Size = New System.Drawing.Size(110, 22)
        Me.PhoneField.Name = "PhoneField"
        Me.PhoneField.Size = New System.Drawing.Size(110, 22)
        Me.InfoButtonOne.Name = "InfoButtonOne"
        Me.InfoButtonOne.Text = "Info 1"
        Me.InfoButtonOne.AutoSize = True
        Me.InfoButtonTwo.Name = "InfoButtonTwo"
        Me.InfoButtonTwo.Text = "Info 2"
        Me.InfoButtonTwo.AutoSize = True
        Me.InfoButtonThree.Name = "InfoButtonThree"
        Me.InfoButtonThree.Text = "Info 3"
        Me.InfoButtonThree.AutoSize = True
        Me.DocumentsButton.Name = "DocumentsButton"
        Me.DocumentsButton.AutoSize = True
        Me.TotalButton.Name = "TotalButton"
        Me.TotalButton.Text = "Summe"
        Me.TotalButton.AutoSize = True
        Me.CreateReportButton.Name = "CreateReportButton"
        Me.CreateReportButton.Text = "Bericht erstellen"
        Me.CreateReportButton.AutoSize = True
        Me.PrintReportButton.Name = "PrintReportButton"
        Me.PrintReportButton.Text = "Bericht drucken"
        Me.PrintReportButton.AutoSize = True
        Me.FirstLinkButton.Name = "FirstLinkButton"
        Me.FirstLinkButton.Text = "Link 1"
        Me.FirstLinkButton.AutoSize = True
        Me.SecondLinkButton.Name = "SecondLinkButton"
        Me.SecondLinkButton.Text = "Link 2"
        Me.SecondLinkButton.AutoSize = True
        Me.FillEntryButton.Name = "FillEntryButton"
        Me.FillEntryButton.Text = "Übernehmen"
        Me.FillEntryButton.AutoSize = True
        Me.LnkOpenFirst.Name = "LnkOpenFirst"
        Me.LnkOpenFirst.Text = "Öffnen 1"
        Me.LnkOpenFirst.AutoSize = True
        Me.LnkOpenSecond.Name = "LnkOpenSecond"
        Me.LnkOpenSecond.Text = "Öffnen 2"
        Me.LnkOpenSecond.AutoSize = True
        Me.LnkOpenThird.Name = "LnkOpenThird"
        Me.LnkOpenThird.Text = "Öffnen 3"
        Me.LnkOpenThird.AutoSize = True
        Me.BtnDeleteFirst.Name = "BtnDeleteFirst"
        Me.BtnDeleteFirst.Text = "Löschen 1"
        Me.BtnDeleteFirst.AutoSize = True
        Me.BtnDeleteSecond.Name = "BtnDeleteSecond"
        Me.BtnDeleteSecond.Text = "Löschen 2"
        Me.BtnDeleteSecond.AutoSize = True
        Me.BtnDeleteThird.Name = "BtnDeleteThird"
        Me.BtnDeleteThird.Text = "Löschen 3"
        Me.BtnDeleteThird.AutoSize = True
        Me.BtnBrowseFirst.Name = "BtnBrowseFirst"
        Me.BtnBrowseFirst.Text = "Suchen 1"
        Me.BtnBrowseFirst.AutoSize = True
        Me.BtnBrowseSecond.Name = "BtnBrowseSecond"
        Me.BtnBrowseSecond.Text = "Suchen 2"
        Me.BtnBrowseSecond.AutoSize = True
        Me.BtnBrowseThird.Name = "BtnBrowseThird"
        Me.BtnBrowseThird.Text = "Suchen 3"
        Me.BtnBrowseThird.AutoSize = True
        Me.InfoLinkLabel.Name = "InfoLinkLabel"
        Me.InfoLinkLabel.Text = "Info"
        Me.InfoLinkLabel.AutoSize = True
        Me.WebLinkLabel.Name = "WebLinkLabel"
        Me.WebLinkLabel.Text = "Web"
        Me.WebLinkLabel.AutoSize = True
        Me.JoinedPanel.Name = "JoinedPanel"
        Me.JoinedPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.JoinedPanel.AutoSize = True
        Me.JoinedPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.NameField, Me.CodeField, Me.HazardField, Me.SignalField, Me.NoteField, Me.SupplierField, Me.UnitField, Me.DensityField, Me.StorageField, Me.ClassField, Me.LabelField, Me.QuantityField, Me.DateField, Me.RemarkField, Me.SourceField, Me.ContactField, Me.PhoneField, Me.InfoButtonOne, Me.InfoButtonTwo, Me.InfoButtonThree, Me.DocumentsButton, Me.TotalButton, Me.CreateReportButton, Me.PrintReportButton, Me.FirstLinkButton, Me.SecondLinkButton, Me.FillEntryButton, Me.LnkOpenFirst, Me.LnkOpenSecond, Me.LnkOpenThird, Me.BtnDeleteFirst, Me.BtnDeleteSecond, Me.BtnDeleteThird, Me.BtnBrowseFirst, Me.BtnBrowseSecond, Me.BtnBrowseThird, Me.InfoLinkLabel, Me.WebLinkLabel})
        Me.Controls.Add(Me.JoinedPanel)
        Me.JoinedPanel.ResumeLayout(False)
        Me.JoinedPanel.PerformLayout()
        Me.ResumeLayout(False)
        ' The row takes room below the designed layout instead of covering it.
        Me.MaximumSize = New System.Drawing.Size(Me.MaximumSize.Width, Math.Max(Me.MaximumSize.Height, Me.Height + Me.JoinedPanel.Height))
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.ClientSize.Height + Me.JoinedPanel.Height)
    End Sub

End Class
