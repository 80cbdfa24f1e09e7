<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Auswahlfenster
    Inherits Basisklassen.ASBasisFenster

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
        Me.lbFeststellung = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbOption3 = New System.Windows.Forms.RadioButton
        Me.rbOption2 = New System.Windows.Forms.RadioButton
        Me.rbOption1 = New System.Windows.Forms.RadioButton
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbFeststellung
        '
        Me.lbFeststellung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbFeststellung.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFeststellung.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbFeststellung.Location = New System.Drawing.Point(29, 9)
        Me.lbFeststellung.Name = "lbFeststellung"
        Me.lbFeststellung.Size = New System.Drawing.Size(411, 56)
        Me.lbFeststellung.TabIndex = 1002
        Me.lbFeststellung.Text = "Dies und Das.  "
        Me.lbFeststellung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.rbOption3)
        Me.GroupBox1.Controls.Add(Me.rbOption2)
        Me.GroupBox1.Controls.Add(Me.rbOption1)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Firebrick
        Me.GroupBox1.Location = New System.Drawing.Point(32, 77)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 153)
        Me.GroupBox1.TabIndex = 1006
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Möchten Sie..."
        '
        'rbOption3
        '
        Me.rbOption3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbOption3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOption3.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbOption3.Location = New System.Drawing.Point(22, 106)
        Me.rbOption3.Name = "rbOption3"
        Me.rbOption3.Size = New System.Drawing.Size(371, 33)
        Me.rbOption3.TabIndex = 2
        Me.rbOption3.Text = "Datensätze bei vorhandener (Vorname,Nachname,PersonalNr)-Kombination aktualisiere" & _
            "n"
        Me.rbOption3.UseVisualStyleBackColor = True
        '
        'rbOption2
        '
        Me.rbOption2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbOption2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOption2.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbOption2.Location = New System.Drawing.Point(22, 67)
        Me.rbOption2.Name = "rbOption2"
        Me.rbOption2.Size = New System.Drawing.Size(371, 33)
        Me.rbOption2.TabIndex = 1
        Me.rbOption2.Text = "Alle Datensätze in Mitarbeiter-Tabelle einfügen, Mitarbeiter-Tabelle vorher kompl" & _
            "ett löschen"
        Me.rbOption2.UseVisualStyleBackColor = True
        '
        'rbOption1
        '
        Me.rbOption1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbOption1.Checked = True
        Me.rbOption1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbOption1.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbOption1.Location = New System.Drawing.Point(22, 29)
        Me.rbOption1.Name = "rbOption1"
        Me.rbOption1.Size = New System.Drawing.Size(371, 33)
        Me.rbOption1.TabIndex = 0
        Me.rbOption1.TabStop = True
        Me.rbOption1.Text = "Alle Datensätze in Mitarbeiter-Tabelle einfügen (hinzufügen)"
        Me.rbOption1.UseVisualStyleBackColor = True
        '
        'Auswahlfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 306)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbFeststellung)
        Me.Name = "Auswahlfenster"
        Me.Text = "Auswahlfenster"
        Me.Controls.SetChildIndex(Me.lbFeststellung, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbFeststellung As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbOption3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbOption1 As System.Windows.Forms.RadioButton
End Class
