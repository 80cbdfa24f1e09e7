<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPruefgNu
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPruefgNu))
        Me.SelectExaminerButton = New System.Windows.Forms.Button
        Me.ExaminerTextBox = New System.Windows.Forms.TextBox
        Me.ContentLabel = New System.Windows.Forms.Label
        Me.ExaminerLabel = New System.Windows.Forms.Label
        Me.IntervalLabel = New System.Windows.Forms.Label
        Me.IntervalComboBox = New System.Windows.Forms.ComboBox
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HeaderPicture = New System.Windows.Forms.PictureBox
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.ActionButtons = New jvZweiButtons
        Me.ContentTextBox = New System.Windows.Forms.TextBox
        Me.SpellContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UndoMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirstSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.CutMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SecondSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.Spellcheck = New C1.Win.C1SpellChecker.C1SpellChecker(Me.components)
        CType(Me.HeaderPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SpellContextMenu.SuspendLayout()
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SelectExaminerButton
        '
        Me.SelectExaminerButton.BackColor = System.Drawing.SystemColors.Control
        Me.SelectExaminerButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SelectExaminerButton.Location = New System.Drawing.Point(374, 129)
        Me.SelectExaminerButton.Name = "btnPrüferAuswählen"
        Me.SelectExaminerButton.Size = New System.Drawing.Size(114, 23)
        Me.SelectExaminerButton.TabIndex = 6
        Me.SelectExaminerButton.Text = "Prüfer auswählen"
        Me.SelectExaminerButton.UseVisualStyleBackColor = False
        '
        'ExaminerTextBox
        '
        Me.ExaminerTextBox.Location = New System.Drawing.Point(12, 130)
        Me.ExaminerTextBox.Name = "txtAMIPruefer"
        Me.ExaminerTextBox.Size = New System.Drawing.Size(355, 21)
        Me.ExaminerTextBox.TabIndex = 5
        Me.HelpToolTip.SetToolTip(Me.ExaminerTextBox, "Hier kann die prüfende Person eingegeben werden. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """..."" = Prüferauswahl")
        '
        'ContentLabel
        '
        Me.ContentLabel.AutoSize = True
        Me.ContentLabel.BackColor = System.Drawing.Color.Transparent
        Me.ContentLabel.Location = New System.Drawing.Point(12, 159)
        Me.ContentLabel.Name = "Label3"
        Me.ContentLabel.Size = New System.Drawing.Size(142, 15)
        Me.ContentLabel.TabIndex = 7
        Me.ContentLabel.Text = "Prüfungsbeschreibung:"
        '
        'ExaminerLabel
        '
        Me.ExaminerLabel.AutoSize = True
        Me.ExaminerLabel.BackColor = System.Drawing.Color.Transparent
        Me.ExaminerLabel.Location = New System.Drawing.Point(12, 112)
        Me.ExaminerLabel.Name = "Label2"
        Me.ExaminerLabel.Size = New System.Drawing.Size(40, 15)
        Me.ExaminerLabel.TabIndex = 4
        Me.ExaminerLabel.Text = "Von:"
        '
        'IntervalLabel
        '
        Me.IntervalLabel.AutoSize = True
        Me.IntervalLabel.BackColor = System.Drawing.Color.Transparent
        Me.IntervalLabel.Location = New System.Drawing.Point(12, 64)
        Me.IntervalLabel.Name = "Label1"
        Me.IntervalLabel.Size = New System.Drawing.Size(71, 15)
        Me.IntervalLabel.TabIndex = 2
        Me.IntervalLabel.Text = "Prüfintervall:"
        '
        'IntervalComboBox
        '
        Me.IntervalComboBox.FormattingEnabled = True
        Me.IntervalComboBox.Location = New System.Drawing.Point(12, 82)
        Me.IntervalComboBox.Margin = New System.Windows.Forms.Padding(3, 3, 5, 3)
        Me.IntervalComboBox.Name = "cboAMPruefIntervall"
        Me.IntervalComboBox.Size = New System.Drawing.Size(160, 23)
        Me.IntervalComboBox.TabIndex = 3
        Me.HelpToolTip.SetToolTip(Me.IntervalComboBox, "Gewünschtes Prüfintervall")
        '
        'HeaderPicture
        '
        Me.HeaderPicture.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HeaderPicture.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.HeaderPicture.Location = New System.Drawing.Point(335, 16)
        Me.HeaderPicture.Name = "picF1"
        Me.HeaderPicture.Size = New System.Drawing.Size(33, 24)
        Me.HeaderPicture.TabIndex = 66
        Me.HeaderPicture.TabStop = False
        Me.HelpToolTip.SetToolTip(Me.HeaderPicture, "Klicken Sie hier, um einen individuellen Hilfetext zu erstellen oder zu betrachte" & _
                "n.")
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TitleLabel.Location = New System.Drawing.Point(12, 16)
        Me.TitleLabel.Name = "lblTtl2"
        Me.TitleLabel.Size = New System.Drawing.Size(175, 19)
        Me.TitleLabel.TabIndex = 0
        Me.TitleLabel.Text = "Prüfung durchgeführt"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.HeaderPanel.Location = New System.Drawing.Point(395, 11)
        Me.HeaderPanel.Name = "Panel1"
        Me.HeaderPanel.Size = New System.Drawing.Size(93, 46)
        Me.HeaderPanel.TabIndex = 1
        '
        'ActionButtons
        '
        Me.ActionButtons.AutoSize = True
        Me.ActionButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ActionButtons.BackColor = System.Drawing.Color.Transparent
        Me.ActionButtons.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButtons.HasChanged = False
        Me.ActionButtons.Location = New System.Drawing.Point(134, 217)
        Me.ActionButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.ActionButtons.Name = "ctlDreiButtons"
        Me.ActionButtons.Size = New System.Drawing.Size(353, 32)
        Me.ActionButtons.TabIndex = 9
        '
        'ContentTextBox
        '
        Me.ContentTextBox.ContextMenuStrip = Me.SpellContextMenu
        Me.ContentTextBox.Location = New System.Drawing.Point(12, 177)
        Me.ContentTextBox.Name = "txtAMIPruefInhalt"
        Me.ContentTextBox.Size = New System.Drawing.Size(476, 21)
        Me.Spellcheck.SetSpellChecking(Me.ContentTextBox, True)
        Me.ContentTextBox.TabIndex = 8
        '
        'SpellContextMenu
        '
        Me.SpellContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoMenuItem, Me.FirstSeparator, Me.CutMenuItem, Me.CopyMenuItem, Me.PasteMenuItem, Me.SecondSeparator})
        Me.SpellContextMenu.Name = "SpellKontextMenü"
        Me.SpellContextMenu.Size = New System.Drawing.Size(149, 104)
        '
        'UndoMenuItem
        '
        Me.UndoMenuItem.Image = CType(resources.GetObject("Rückgängig.Image"), System.Drawing.Image)
        Me.UndoMenuItem.Name = "Rückgängig"
        Me.UndoMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.UndoMenuItem.Text = "Rückgängig"
        '
        'FirstSeparator
        '
        Me.FirstSeparator.Name = "ToolStripSeparator1"
        Me.FirstSeparator.Size = New System.Drawing.Size(145, 6)
        '
        'CutMenuItem
        '
        Me.CutMenuItem.Image = CType(resources.GetObject("Ausschneiden.Image"), System.Drawing.Image)
        Me.CutMenuItem.Name = "Ausschneiden"
        Me.CutMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CutMenuItem.Text = "Ausschneiden"
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Image = CType(resources.GetObject("Kopieren.Image"), System.Drawing.Image)
        Me.CopyMenuItem.Name = "Kopieren"
        Me.CopyMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CopyMenuItem.Text = "Kopieren"
        '
        'PasteMenuItem
        '
        Me.PasteMenuItem.Image = CType(resources.GetObject("Einfügen.Image"), System.Drawing.Image)
        Me.PasteMenuItem.Name = "Einfügen"
        Me.PasteMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.PasteMenuItem.Text = "Einfügen"
        '
        'SecondSeparator
        '
        Me.SecondSeparator.Name = "ToolStripSeparator2"
        Me.SecondSeparator.Size = New System.Drawing.Size(145, 6)
        '
        'Spellcheck
        '
        Me.Spellcheck.UserDictionary.FileName = ""
        '
        'frmPruefgNu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(498, 259)
        Me.Controls.Add(Me.ContentTextBox)
        Me.Controls.Add(Me.HeaderPicture)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.SelectExaminerButton)
        Me.Controls.Add(Me.ExaminerTextBox)
        Me.Controls.Add(Me.IntervalComboBox)
        Me.Controls.Add(Me.ActionButtons)
        Me.Controls.Add(Me.IntervalLabel)
        Me.Controls.Add(Me.ExaminerLabel)
        Me.Controls.Add(Me.ContentLabel)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Tag", My.MySettings.Default, "frmPruefgNu", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmPruefgNu
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPruefgNu"
        Me.ShowInTaskbar = False
        Me.Text = "Prüfung durchgeführt"
        CType(Me.HeaderPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SpellContextMenu.ResumeLayout(False)
        CType(Me.Spellcheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents SelectExaminerButton As System.Windows.Forms.Button
    Friend WithEvents ExaminerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContentLabel As System.Windows.Forms.Label
    Friend WithEvents ExaminerLabel As System.Windows.Forms.Label
    Friend WithEvents IntervalLabel As System.Windows.Forms.Label
    Friend WithEvents IntervalComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ActionButtons As jvZweiButtons
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Protected Friend WithEvents HeaderPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ContentTextBox As System.Windows.Forms.TextBox
    Public WithEvents Spellcheck As C1.Win.C1SpellChecker.C1SpellChecker
    Friend WithEvents SpellContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UndoMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondSeparator As System.Windows.Forms.ToolStripSeparator
End Class
