<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DruckenListe
    Inherits Basisklassen.Drucken

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.grpDarstellung = New System.Windows.Forms.GroupBox
        Me.rbAusführlich = New System.Windows.Forms.RadioButton
        Me.rbKurzform = New System.Windows.Forms.RadioButton
        Me.grpSortierung = New System.Windows.Forms.GroupBox
        Me.lbl2tesSortierkriterium = New System.Windows.Forms.Label
        Me.lblKriterium1 = New System.Windows.Forms.Label
        Me.cbSortierung2 = New System.Windows.Forms.ComboBox
        Me.cbSortierung1 = New System.Windows.Forms.ComboBox
        Me.grpDarstellung.SuspendLayout()
        Me.grpSortierung.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkDruckmenü
        '
        Me.chkDruckmenü.Location = New System.Drawing.Point(38, 240)
        '
        'grpDarstellung
        '
        Me.grpDarstellung.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.grpDarstellung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDarstellung.BackColor = System.Drawing.Color.Transparent
        Me.grpDarstellung.Controls.Add(Me.rbAusführlich)
        Me.grpDarstellung.Controls.Add(Me.rbKurzform)
        Me.grpDarstellung.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDarstellung.ForeColor = System.Drawing.Color.Firebrick
        Me.grpDarstellung.Location = New System.Drawing.Point(27, 24)
        Me.grpDarstellung.Name = "grpDarstellung"
        Me.grpDarstellung.Size = New System.Drawing.Size(432, 87)
        Me.grpDarstellung.TabIndex = 1009
        Me.grpDarstellung.TabStop = False
        Me.grpDarstellung.Text = "Darstellung ..."
        '
        'rbAusführlich
        '
        Me.rbAusführlich.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.rbAusführlich.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbAusführlich.Location = New System.Drawing.Point(36, 44)
        Me.rbAusführlich.Name = "rbAusführlich"
        Me.rbAusführlich.Size = New System.Drawing.Size(390, 43)
        Me.rbAusführlich.TabIndex = 1006
        Me.rbAusführlich.Text = "ausführliche Liste mit allen Angaben"
        Me.rbAusführlich.UseVisualStyleBackColor = True
        '
        'rbKurzform
        '
        Me.rbKurzform.Checked = True
        Me.rbKurzform.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.rbKurzform.ForeColor = System.Drawing.Color.DarkBlue
        Me.rbKurzform.Location = New System.Drawing.Point(36, 17)
        Me.rbKurzform.Name = "rbKurzform"
        Me.rbKurzform.Size = New System.Drawing.Size(385, 28)
        Me.rbKurzform.TabIndex = 1005
        Me.rbKurzform.TabStop = True
        Me.rbKurzform.Text = "als Tabelle (Kurzform)"
        Me.rbKurzform.UseVisualStyleBackColor = True
        '
        'grpSortierung
        '
        Me.grpSortierung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSortierung.BackColor = System.Drawing.Color.Transparent
        Me.grpSortierung.Controls.Add(Me.lblKriterium1)
        Me.grpSortierung.Controls.Add(Me.cbSortierung2)
        Me.grpSortierung.Controls.Add(Me.cbSortierung1)
        Me.grpSortierung.Controls.Add(Me.lbl2tesSortierkriterium)
        Me.grpSortierung.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSortierung.ForeColor = System.Drawing.Color.Firebrick
        Me.grpSortierung.Location = New System.Drawing.Point(27, 145)
        Me.grpSortierung.Name = "grpSortierung"
        Me.grpSortierung.Size = New System.Drawing.Size(432, 79)
        Me.grpSortierung.TabIndex = 1008
        Me.grpSortierung.TabStop = False
        Me.grpSortierung.Text = "Sortieren nach ..."
        '
        'lbl2tesSortierkriterium
        '
        Me.lbl2tesSortierkriterium.AutoSize = True
        Me.lbl2tesSortierkriterium.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl2tesSortierkriterium.ForeColor = System.Drawing.Color.DarkBlue
        Me.lbl2tesSortierkriterium.Location = New System.Drawing.Point(240, 27)
        Me.lbl2tesSortierkriterium.Name = "lbl2tesSortierkriterium"
        Me.lbl2tesSortierkriterium.Size = New System.Drawing.Size(83, 16)
        Me.lbl2tesSortierkriterium.TabIndex = 4
        Me.lbl2tesSortierkriterium.Text = "2. Kriterium"
        '
        'lblKriterium1
        '
        Me.lblKriterium1.AutoSize = True
        Me.lblKriterium1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblKriterium1.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblKriterium1.Location = New System.Drawing.Point(33, 26)
        Me.lblKriterium1.Name = "lblKriterium1"
        Me.lblKriterium1.Size = New System.Drawing.Size(83, 16)
        Me.lblKriterium1.TabIndex = 3
        Me.lblKriterium1.Text = "1. Kriterium"
        '
        'cbSortierung2
        '
        Me.cbSortierung2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortierung2.FormattingEnabled = True
        Me.cbSortierung2.Location = New System.Drawing.Point(241, 47)
        Me.cbSortierung2.Name = "cbSortierung2"
        Me.cbSortierung2.Size = New System.Drawing.Size(180, 24)
        Me.cbSortierung2.TabIndex = 1
        '
        'cbSortierung1
        '
        Me.cbSortierung1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSortierung1.FormattingEnabled = True
        Me.cbSortierung1.Location = New System.Drawing.Point(36, 47)
        Me.cbSortierung1.Name = "cbSortierung1"
        Me.cbSortierung1.Size = New System.Drawing.Size(180, 24)
        Me.cbSortierung1.TabIndex = 0
        '
        'DruckenListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(486, 387)
        Me.Controls.Add(Me.grpDarstellung)
        Me.Controls.Add(Me.grpSortierung)
        Me.Name = "DruckenListe"
        Me.Controls.SetChildIndex(Me.chkPdf, 0)
        Me.Controls.SetChildIndex(Me.chkDruckmenü, 0)
        Me.Controls.SetChildIndex(Me.grpSortierung, 0)
        Me.Controls.SetChildIndex(Me.grpDarstellung, 0)
        Me.grpDarstellung.ResumeLayout(False)
        Me.grpSortierung.ResumeLayout(False)
        Me.grpSortierung.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents rbAusführlich As System.Windows.Forms.RadioButton
    Public WithEvents rbKurzform As System.Windows.Forms.RadioButton
    Public WithEvents lbl2tesSortierkriterium As System.Windows.Forms.Label
    Friend WithEvents lblKriterium1 As System.Windows.Forms.Label
    Public WithEvents cbSortierung2 As System.Windows.Forms.ComboBox
    Public WithEvents cbSortierung1 As System.Windows.Forms.ComboBox
    Public WithEvents grpDarstellung As System.Windows.Forms.GroupBox
    Public WithEvents grpSortierung As System.Windows.Forms.GroupBox
End Class
