<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FortschrittsInfoFenster
    Inherits ASBasisFenster

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pbFortschritt = New System.Windows.Forms.ProgressBar
        Me.ErgebnisText = New System.Windows.Forms.Label
        Me.dgvTeilVorgänge = New System.Windows.Forms.DataGridView
        Me.Vorgang = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Erfolgreich = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Ergebnis = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgvTeilVorgänge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbFortschritt
        '
        Me.pbFortschritt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbFortschritt.Location = New System.Drawing.Point(16, 290)
        Me.pbFortschritt.Name = "pbFortschritt"
        Me.pbFortschritt.Size = New System.Drawing.Size(477, 17)
        Me.pbFortschritt.TabIndex = 0
        '
        'ErgebnisText
        '
        Me.ErgebnisText.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ErgebnisText.Location = New System.Drawing.Point(13, 290)
        Me.ErgebnisText.Name = "ErgebnisText"
        Me.ErgebnisText.Size = New System.Drawing.Size(390, 33)
        Me.ErgebnisText.TabIndex = 1000
        Me.ErgebnisText.Text = "Label1"
        Me.ErgebnisText.Visible = False
        '
        'dgvTeilVorgänge
        '
        Me.dgvTeilVorgänge.AllowUserToAddRows = False
        Me.dgvTeilVorgänge.AllowUserToDeleteRows = False
        Me.dgvTeilVorgänge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTeilVorgänge.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTeilVorgänge.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvTeilVorgänge.BackgroundColor = System.Drawing.Color.DarkGray
        Me.dgvTeilVorgänge.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Firebrick
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTeilVorgänge.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTeilVorgänge.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTeilVorgänge.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Vorgang, Me.Erfolgreich, Me.Ergebnis})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTeilVorgänge.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvTeilVorgänge.Location = New System.Drawing.Point(16, 12)
        Me.dgvTeilVorgänge.Name = "dgvTeilVorgänge"
        Me.dgvTeilVorgänge.ReadOnly = True
        Me.dgvTeilVorgänge.RowHeadersVisible = False
        Me.dgvTeilVorgänge.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTeilVorgänge.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvTeilVorgänge.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTeilVorgänge.Size = New System.Drawing.Size(480, 262)
        Me.dgvTeilVorgänge.TabIndex = 1001
        '
        'Vorgang
        '
        Me.Vorgang.HeaderText = "Vorgang"
        Me.Vorgang.Name = "Vorgang"
        Me.Vorgang.ReadOnly = True
        '
        'Erfolgreich
        '
        Me.Erfolgreich.FillWeight = 30.0!
        Me.Erfolgreich.HeaderText = "Erfolg- reich?"
        Me.Erfolgreich.Name = "Erfolgreich"
        Me.Erfolgreich.ReadOnly = True
        '
        'Ergebnis
        '
        Me.Ergebnis.HeaderText = "Hinweise"
        Me.Ergebnis.Name = "Ergebnis"
        Me.Ergebnis.ReadOnly = True
        Me.Ergebnis.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Ergebnis.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'FortschrittsInfoFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(515, 376)
        Me.Controls.Add(Me.dgvTeilVorgänge)
        Me.Controls.Add(Me.ErgebnisText)
        Me.Controls.Add(Me.pbFortschritt)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Name = "FortschrittsInfoFenster"
        Me.ShowInTaskbar = True
        Me.Text = "FortschrittsInfo"
        Me.Controls.SetChildIndex(Me.pbFortschritt, 0)
        Me.Controls.SetChildIndex(Me.ErgebnisText, 0)
        Me.Controls.SetChildIndex(Me.dgvTeilVorgänge, 0)
        CType(Me.dgvTeilVorgänge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents ErgebnisText As System.Windows.Forms.Label
    Friend WithEvents dgvTeilVorgänge As System.Windows.Forms.DataGridView
    Friend WithEvents Vorgang As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Erfolgreich As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Ergebnis As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents _btnBeenden As TsButton

End Class
