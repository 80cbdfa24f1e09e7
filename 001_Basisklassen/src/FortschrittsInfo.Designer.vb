<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fortschrittsinfo
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Beschreibung = New System.Windows.Forms.TextBox
        Me.Erfolgreich = New System.Windows.Forms.CheckBox
        Me.Ergebnis = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Beschreibung
        '
        Me.Beschreibung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Beschreibung.Location = New System.Drawing.Point(0, 1)
        Me.Beschreibung.Name = "Beschreibung"
        Me.Beschreibung.Size = New System.Drawing.Size(219, 13)
        Me.Beschreibung.TabIndex = 0
        Me.Beschreibung.Visible = False
        '
        'Erfolgreich
        '
        Me.Erfolgreich.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Erfolgreich.AutoSize = True
        Me.Erfolgreich.Checked = True
        Me.Erfolgreich.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Erfolgreich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Erfolgreich.Location = New System.Drawing.Point(228, 3)
        Me.Erfolgreich.Name = "Erfolgreich"
        Me.Erfolgreich.Size = New System.Drawing.Size(12, 11)
        Me.Erfolgreich.TabIndex = 1
        Me.Erfolgreich.UseVisualStyleBackColor = True
        Me.Erfolgreich.Visible = False
        '
        'Ergebnis
        '
        Me.Ergebnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ergebnis.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Ergebnis.Location = New System.Drawing.Point(248, 0)
        Me.Ergebnis.Multiline = True
        Me.Ergebnis.Name = "Ergebnis"
        Me.Ergebnis.Size = New System.Drawing.Size(306, 14)
        Me.Ergebnis.TabIndex = 2
        '
        'Fortschrittsinfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Ergebnis)
        Me.Controls.Add(Me.Erfolgreich)
        Me.Controls.Add(Me.Beschreibung)
        Me.Name = "Fortschrittsinfo"
        Me.Size = New System.Drawing.Size(557, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Beschreibung As System.Windows.Forms.TextBox
    Friend WithEvents Erfolgreich As System.Windows.Forms.CheckBox
    Public WithEvents Ergebnis As System.Windows.Forms.TextBox

End Class
