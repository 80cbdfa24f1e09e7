<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSiGeDirektKopf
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSiGeDirektKopf))
        Me.PanelUnten = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.BaustelleGroup = New System.Windows.Forms.GroupBox()
        Me.BearbeiterCombo = New System.Windows.Forms.ComboBox()
        Me.BauherrGroup = New System.Windows.Forms.GroupBox()
        Me.BauherrStrasseLabel = New System.Windows.Forms.Label()
        Me.BauherrOrtLabel = New System.Windows.Forms.Label()
        Me.BauherrStrasseBox = New System.Windows.Forms.TextBox()
        Me.BauherrOrtBox = New System.Windows.Forms.TextBox()
        Me.BauherrNameLabel = New System.Windows.Forms.Label()
        Me.BauherrNameBox = New System.Windows.Forms.TextBox()
        Me.BauherrPlzBox = New System.Windows.Forms.TextBox()
        Me.BauherrPlzLabel = New System.Windows.Forms.Label()
        Me.BauherrHintLabel = New System.Windows.Forms.Label()
        Me.BauherrStrasseHintLabel = New System.Windows.Forms.Label()
        Me.BaustelleStrasseBox = New System.Windows.Forms.TextBox()
        Me.BaustelleOrtBox = New System.Windows.Forms.TextBox()
        Me.BaustelleNameLabel = New System.Windows.Forms.Label()
        Me.BaustelleNameBox = New System.Windows.Forms.TextBox()
        Me.BaustellePlzBox = New System.Windows.Forms.TextBox()
        Me.BaustellePlzLabel = New System.Windows.Forms.Label()
        Me.BaustelleStrasseLabel = New System.Windows.Forms.Label()
        Me.BaustelleOrtLabel = New System.Windows.Forms.Label()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.PanelUnten.SuspendLayout()
        Me.BaustelleGroup.SuspendLayout()
        Me.BauherrGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelUnten
        '
        Me.PanelUnten.BackColor = System.Drawing.Color.Transparent
        Me.PanelUnten.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelUnten.Controls.Add(Me.TitleLabel)
        Me.PanelUnten.Controls.Add(Me.BaustelleGroup)
        Me.PanelUnten.Controls.Add(Me.BauherrGroup)
        Me.PanelUnten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUnten.Location = New System.Drawing.Point(0, 0)
        Me.PanelUnten.Name = "Panelunten"
        Me.PanelUnten.Size = New System.Drawing.Size(1132, 654)
        Me.PanelUnten.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(431, 48)
        Me.TitleLabel.Name = "Label3"
        Me.TitleLabel.Size = New System.Drawing.Size(427, 15)
        Me.TitleLabel.TabIndex = 2
        Me.TitleLabel.Text = "Verantwortlich für Erstellung SiGe"
        '
        'BaustelleGroup
        '
        Me.BaustelleGroup.Controls.Add(Me.BearbeiterCombo)
        Me.BaustelleGroup.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BaustelleGroup.Location = New System.Drawing.Point(16, 12)
        Me.BaustelleGroup.Name = "GroupBox1"
        Me.BaustelleGroup.Size = New System.Drawing.Size(403, 71)
        Me.BaustelleGroup.TabIndex = 0
        Me.BaustelleGroup.TabStop = False
        Me.BaustelleGroup.Text = "SiGePlLl&Koord.():"
        '
        'BearbeiterCombo
        '
        Me.BearbeiterCombo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BearbeiterCombo.FormattingEnabled = True
        Me.BearbeiterCombo.Location = New System.Drawing.Point(23, 28)
        Me.BearbeiterCombo.Name = "cmbBearbeiter"
        Me.BearbeiterCombo.Size = New System.Drawing.Size(354, 23)
        Me.BearbeiterCombo.TabIndex = 0
        '
        'BauherrGroup
        '
        Me.BauherrGroup.BackColor = System.Drawing.Color.Transparent
        Me.BauherrGroup.Controls.Add(Me.BauherrStrasseLabel)
        Me.BauherrGroup.Controls.Add(Me.BauherrOrtLabel)
        Me.BauherrGroup.Controls.Add(Me.BauherrStrasseBox)
        Me.BauherrGroup.Controls.Add(Me.BauherrOrtBox)
        Me.BauherrGroup.Controls.Add(Me.BauherrNameLabel)
        Me.BauherrGroup.Controls.Add(Me.BauherrNameBox)
        Me.BauherrGroup.Controls.Add(Me.BauherrPlzBox)
        Me.BauherrGroup.Controls.Add(Me.BauherrPlzLabel)
        Me.BauherrGroup.Controls.Add(Me.BauherrHintLabel)
        Me.BauherrGroup.Controls.Add(Me.BauherrStrasseHintLabel)
        Me.BauherrGroup.Controls.Add(Me.BaustelleStrasseBox)
        Me.BauherrGroup.Controls.Add(Me.BaustelleOrtBox)
        Me.BauherrGroup.Controls.Add(Me.BaustelleNameLabel)
        Me.BauherrGroup.Controls.Add(Me.BaustelleNameBox)
        Me.BauherrGroup.Controls.Add(Me.BaustellePlzBox)
        Me.BauherrGroup.Controls.Add(Me.BaustellePlzLabel)
        Me.BauherrGroup.Controls.Add(Me.BaustelleStrasseLabel)
        Me.BauherrGroup.Controls.Add(Me.BaustelleOrtLabel)
        Me.BauherrGroup.Controls.Add(Me.NoteLabel)
        Me.BauherrGroup.Location = New System.Drawing.Point(16, 100)
        Me.BauherrGroup.Name = "GroupBox2"
        Me.BauherrGroup.Size = New System.Drawing.Size(835, 390)
        Me.BauherrGroup.TabIndex = 1
        Me.BauherrGroup.TabStop = False
        Me.BauherrGroup.Text = "Baustelle"
        '
        'BauherrStrasseLabel
        '
        Me.BauherrStrasseLabel.AutoSize = True
        Me.BauherrStrasseLabel.BackColor = System.Drawing.Color.Transparent
        Me.BauherrStrasseLabel.Location = New System.Drawing.Point(415, 70)
        Me.BauherrStrasseLabel.Name = "Label12"
        Me.BauherrStrasseLabel.Size = New System.Drawing.Size(41, 15)
        Me.BauherrStrasseLabel.TabIndex = 10
        Me.BauherrStrasseLabel.Text = "Name:"
        '
        'BauherrOrtLabel
        '
        Me.BauherrOrtLabel.AutoSize = True
        Me.BauherrOrtLabel.BackColor = System.Drawing.Color.Transparent
        Me.BauherrOrtLabel.Location = New System.Drawing.Point(23, 70)
        Me.BauherrOrtLabel.Name = "Label11"
        Me.BauherrOrtLabel.Size = New System.Drawing.Size(41, 15)
        Me.BauherrOrtLabel.TabIndex = 1
        Me.BauherrOrtLabel.Text = "Name:"
        '
        'BauherrStrasseBox
        '
        Me.BauherrStrasseBox.Location = New System.Drawing.Point(415, 136)
        Me.BauherrStrasseBox.MaxLength = 255
        Me.BauherrStrasseBox.Name = "txtBauherrStrasse"
        Me.BauherrStrasseBox.Size = New System.Drawing.Size(354, 21)
        Me.BauherrStrasseBox.TabIndex = 13
        '
        'BauherrOrtBox
        '
        Me.BauherrOrtBox.Location = New System.Drawing.Point(512, 184)
        Me.BauherrOrtBox.MaxLength = 255
        Me.BauherrOrtBox.Name = "txtBauherrOrt"
        Me.BauherrOrtBox.Size = New System.Drawing.Size(257, 21)
        Me.BauherrOrtBox.TabIndex = 17
        '
        'BauherrNameLabel
        '
        Me.BauherrNameLabel.AutoSize = True
        Me.BauherrNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.BauherrNameLabel.Location = New System.Drawing.Point(415, 49)
        Me.BauherrNameLabel.Name = "Label4"
        Me.BauherrNameLabel.Size = New System.Drawing.Size(101, 15)
        Me.BauherrNameLabel.TabIndex = 9
        Me.BauherrNameLabel.Text = "Baustellenname:"
        '
        'BauherrNameBox
        '
        Me.BauherrNameBox.Location = New System.Drawing.Point(415, 88)
        Me.BauherrNameBox.MaxLength = 255
        Me.BauherrNameBox.Name = "txtBauherrName"
        Me.BauherrNameBox.Size = New System.Drawing.Size(354, 21)
        Me.BauherrNameBox.TabIndex = 11
        '
        'BauherrPlzBox
        '
        Me.BauherrPlzBox.Location = New System.Drawing.Point(415, 184)
        Me.BauherrPlzBox.MaxLength = 10
        Me.BauherrPlzBox.Name = "txtBauherrPLZ"
        Me.BauherrPlzBox.Size = New System.Drawing.Size(89, 21)
        Me.BauherrPlzBox.TabIndex = 15
        '
        'BauherrPlzLabel
        '
        Me.BauherrPlzLabel.AutoSize = True
        Me.BauherrPlzLabel.BackColor = System.Drawing.Color.Transparent
        Me.BauherrPlzLabel.Location = New System.Drawing.Point(512, 166)
        Me.BauherrPlzLabel.Name = "Label8"
        Me.BauherrPlzLabel.Size = New System.Drawing.Size(23, 15)
        Me.BauherrPlzLabel.TabIndex = 16
        Me.BauherrPlzLabel.Text = "Ort:"
        '
        'BauherrHintLabel
        '
        Me.BauherrHintLabel.AutoSize = True
        Me.BauherrHintLabel.BackColor = System.Drawing.Color.Transparent
        Me.BauherrHintLabel.Location = New System.Drawing.Point(415, 166)
        Me.BauherrHintLabel.Name = "Label9"
        Me.BauherrHintLabel.Size = New System.Drawing.Size(29, 15)
        Me.BauherrHintLabel.TabIndex = 14
        Me.BauherrHintLabel.Text = "PLZ:"
        '
        'BauherrStrasseHintLabel
        '
        Me.BauherrStrasseHintLabel.AutoSize = True
        Me.BauherrStrasseHintLabel.BackColor = System.Drawing.Color.Transparent
        Me.BauherrStrasseHintLabel.Location = New System.Drawing.Point(415, 118)
        Me.BauherrStrasseHintLabel.Name = "Label10"
        Me.BauherrStrasseHintLabel.Size = New System.Drawing.Size(130, 15)
        Me.BauherrStrasseHintLabel.TabIndex = 12
        Me.BauherrStrasseHintLabel.Text = "Baustellenstraße, Nr.:"
        '
        'BaustelleStrasseBox
        '
        Me.BaustelleStrasseBox.Location = New System.Drawing.Point(23, 136)
        Me.BaustelleStrasseBox.MaxLength = 255
        Me.BaustelleStrasseBox.Name = "txtBstSTrasse"
        Me.BaustelleStrasseBox.Size = New System.Drawing.Size(354, 21)
        Me.BaustelleStrasseBox.TabIndex = 4
        '
        'BaustelleOrtBox
        '
        Me.BaustelleOrtBox.Location = New System.Drawing.Point(124, 184)
        Me.BaustelleOrtBox.MaxLength = 255
        Me.BaustelleOrtBox.Name = "txtBstOrt"
        Me.BaustelleOrtBox.Size = New System.Drawing.Size(254, 21)
        Me.BaustelleOrtBox.TabIndex = 8
        '
        'BaustelleNameLabel
        '
        Me.BaustelleNameLabel.AutoSize = True
        Me.BaustelleNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.BaustelleNameLabel.Location = New System.Drawing.Point(23, 49)
        Me.BaustelleNameLabel.Name = "Label2"
        Me.BaustelleNameLabel.Size = New System.Drawing.Size(109, 15)
        Me.BaustelleNameLabel.TabIndex = 0
        Me.BaustelleNameLabel.Text = "Bauherr/Auftraggeber:"
        '
        'BaustelleNameBox
        '
        Me.BaustelleNameBox.Location = New System.Drawing.Point(23, 88)
        Me.BaustelleNameBox.MaxLength = 255
        Me.BaustelleNameBox.Name = "txtBstName"
        Me.BaustelleNameBox.Size = New System.Drawing.Size(354, 21)
        Me.BaustelleNameBox.TabIndex = 2
        '
        'BaustellePlzBox
        '
        Me.BaustellePlzBox.Location = New System.Drawing.Point(23, 184)
        Me.BaustellePlzBox.MaxLength = 10
        Me.BaustellePlzBox.Name = "txtBstPLZ"
        Me.BaustellePlzBox.Size = New System.Drawing.Size(89, 21)
        Me.BaustellePlzBox.TabIndex = 6
        '
        'BaustellePlzLabel
        '
        Me.BaustellePlzLabel.AutoSize = True
        Me.BaustellePlzLabel.BackColor = System.Drawing.Color.Transparent
        Me.BaustellePlzLabel.Location = New System.Drawing.Point(124, 166)
        Me.BaustellePlzLabel.Name = "Label7"
        Me.BaustellePlzLabel.Size = New System.Drawing.Size(23, 15)
        Me.BaustellePlzLabel.TabIndex = 7
        Me.BaustellePlzLabel.Text = "Ort:"
        '
        'BaustelleStrasseLabel
        '
        Me.BaustelleStrasseLabel.AutoSize = True
        Me.BaustelleStrasseLabel.BackColor = System.Drawing.Color.Transparent
        Me.BaustelleStrasseLabel.Location = New System.Drawing.Point(23, 166)
        Me.BaustelleStrasseLabel.Name = "Label6"
        Me.BaustelleStrasseLabel.Size = New System.Drawing.Size(29, 15)
        Me.BaustelleStrasseLabel.TabIndex = 5
        Me.BaustelleStrasseLabel.Text = "PLZ:"
        '
        'BaustelleOrtLabel
        '
        Me.BaustelleOrtLabel.AutoSize = True
        Me.BaustelleOrtLabel.BackColor = System.Drawing.Color.Transparent
        Me.BaustelleOrtLabel.Location = New System.Drawing.Point(23, 118)
        Me.BaustelleOrtLabel.Name = "Label5"
        Me.BaustelleOrtLabel.Size = New System.Drawing.Size(130, 15)
        Me.BaustelleOrtLabel.TabIndex = 3
        Me.BaustelleOrtLabel.Text = "Baustellenstraße, Nr.:"
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.BackColor = System.Drawing.Color.Transparent
        Me.NoteLabel.Location = New System.Drawing.Point(20, 244)
        Me.NoteLabel.Name = "Label1"
        Me.NoteLabel.Size = New System.Drawing.Size(541, 105)
        Me.NoteLabel.TabIndex = 18
        Me.NoteLabel.Text = resources.GetString("Label1.Text")
        '
        'frmSiGeDirektKopf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1132, 654)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelUnten)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSiGeDirektKopf"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Sicherheits- und Gesundheitskoordinationsplan"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelUnten.ResumeLayout(False)
        Me.PanelUnten.PerformLayout()
        Me.BaustelleGroup.ResumeLayout(False)
        Me.BauherrGroup.ResumeLayout(False)
        Me.BauherrGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelUnten As System.Windows.Forms.Panel
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents BauherrGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BauherrStrasseLabel As System.Windows.Forms.Label
    Friend WithEvents BauherrOrtLabel As System.Windows.Forms.Label
    Friend WithEvents BauherrStrasseBox As System.Windows.Forms.TextBox
    Friend WithEvents BauherrOrtBox As System.Windows.Forms.TextBox
    Friend WithEvents BauherrNameLabel As System.Windows.Forms.Label
    Friend WithEvents BauherrNameBox As System.Windows.Forms.TextBox
    Friend WithEvents BauherrPlzBox As System.Windows.Forms.TextBox
    Friend WithEvents BauherrPlzLabel As System.Windows.Forms.Label
    Friend WithEvents BauherrHintLabel As System.Windows.Forms.Label
    Friend WithEvents BauherrStrasseHintLabel As System.Windows.Forms.Label
    Friend WithEvents BaustelleStrasseBox As System.Windows.Forms.TextBox
    Friend WithEvents BaustelleOrtBox As System.Windows.Forms.TextBox
    Friend WithEvents BaustelleNameLabel As System.Windows.Forms.Label
    Friend WithEvents BaustelleNameBox As System.Windows.Forms.TextBox
    Friend WithEvents BaustellePlzBox As System.Windows.Forms.TextBox
    Friend WithEvents BaustellePlzLabel As System.Windows.Forms.Label
    Friend WithEvents BaustelleStrasseLabel As System.Windows.Forms.Label
    Friend WithEvents BaustelleOrtLabel As System.Windows.Forms.Label
    Friend WithEvents BearbeiterCombo As System.Windows.Forms.ComboBox
    Friend WithEvents BaustelleGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
End Class
