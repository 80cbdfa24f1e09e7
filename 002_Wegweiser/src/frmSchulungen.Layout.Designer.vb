Partial Class frmSchulungen
    Inherits System.Windows.Forms.Form

    ' Controls that InitializeComponent creates and no other piece declares.
    Friend WithEvents btnzuHist As System.Windows.Forms.Button
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
    Friend WithEvents txtMaximal As System.Windows.Forms.TextBox
    Friend WithEvents btnEditTrainer As System.Windows.Forms.Button
    Friend WithEvents chkDeleteTerm As System.Windows.Forms.CheckBox
    Friend WithEvents btnEditTermin As System.Windows.Forms.Button
    Friend WithEvents dgTermine As System.Windows.Forms.DataGridView
    Friend WithEvents btnWeitereTeilnehmer As System.Windows.Forms.Button
    Friend WithEvents btnEditParticipant As System.Windows.Forms.TextBox
    Friend WithEvents txtKosten As System.Windows.Forms.TextBox
    Friend WithEvents btnKillParticipant As System.Windows.Forms.TextBox
    Friend WithEvents txtDauer As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents btnNewTermin As System.Windows.Forms.TextBox
    Friend WithEvents lblBasisInfo As System.Windows.Forms.Label
    Friend WithEvents btnBasisZusatz As System.Windows.Forms.Button
    Friend WithEvents lblBasisKopf As System.Windows.Forms.Label
    Friend WithEvents lblMaximal As System.Windows.Forms.Label
    Friend WithEvents SpellChecker1 As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents gbTrainer As System.Windows.Forms.GroupBox
    Friend WithEvents gbTermine As System.Windows.Forms.GroupBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents tbBasis As System.Windows.Forms.TabPage
    Friend WithEvents txtBasisDatum As System.Windows.Forms.Label
    Friend WithEvents tbTermine As System.Windows.Forms.TabPage
    Friend WithEvents lblSkd As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtSkd As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label

    ' Buttons whose handlers the code has but the designer does not create: InitializeCodeControls
    ' creates them and sets them in a row above the tabs.
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents btnBericht As System.Windows.Forms.Button
    Friend WithEvents btnAktualisieren As System.Windows.Forms.Button
    Friend WithEvents ShowParticipantsButton As System.Windows.Forms.Button

    ' The designer leaves the constructor to the compiler; the code's own buttons are added after it.
    Public Sub New()
        InitializeComponent()
        InitializeCodeControls()
    End Sub

    Private Sub InitializeCodeControls()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.btnBericht = New System.Windows.Forms.Button()
        Me.btnAktualisieren = New System.Windows.Forms.Button()
        Me.ShowParticipantsButton = New System.Windows.Forms.Button()
        Dim x As Integer = 140
        For Each b As System.Windows.Forms.Button In New System.Windows.Forms.Button() {AddButton, RemoveButton, btnBericht, btnAktualisieren, ShowParticipantsButton}
            b.Location = New System.Drawing.Point(x, 44)
            b.Size = New System.Drawing.Size(72, 24)
            b.UseVisualStyleBackColor = True
            Me.Controls.Add(b)
            x += 75
        Next
        Me.AddButton.Name = "AddButton"
        Me.RemoveButton.Name = "RemoveButton"
        Me.btnBericht.Name = "btnBericht"
        Me.btnAktualisieren.Name = "btnAktualisieren"
        Me.ShowParticipantsButton.Name = "ShowParticipantsButton"
    End Sub

End Class
