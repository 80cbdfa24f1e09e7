<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatenboxMitTabButtons
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DatenboxMitTabButtons))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tsleiste = New Basisklassen.TsLeiste()
        Me.lblÜberschrift = New Basisklassen.ErweitertesLabel()
        Me.Datenbox = New Basisklassen.Datenbox()
        CType(Me.Datenbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsleiste
        '
        resources.ApplyResources(Me.tsleiste, "tsleiste")
        Me.tsleiste.ForeColor = System.Drawing.Color.Black
        Me.tsleiste.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.tsleiste.Name = "tsleiste"
        Me.tsleiste.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'lblÜberschrift
        '
        resources.ApplyResources(Me.lblÜberschrift, "lblÜberschrift")
        Me.lblÜberschrift.BackColor = System.Drawing.Color.Transparent
        Me.lblÜberschrift.BorderColor = System.Drawing.Color.Firebrick
        Me.lblÜberschrift.BorderLines = Basisklassen.BorderLineType.Bottom
        Me.lblÜberschrift.BorderSize = 3
        Me.lblÜberschrift.ForeColor = System.Drawing.Color.Firebrick
        Me.lblÜberschrift.Name = "lblÜberschrift"
        '
        'Datenbox
        '
        Me.Datenbox.AllowUserToAddRows = False
        Me.Datenbox.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.Datenbox, "Datenbox")
        Me.Datenbox.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.Datenbox.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.Datenbox.bds = Nothing
        Me.Datenbox.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Datenbox.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Datenbox.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Datenbox.DBDaten = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Datenbox.DefaultCellStyle = DataGridViewCellStyle2
        Me.Datenbox.MultiSelect = False
        Me.Datenbox.Name = "Datenbox"
        Me.Datenbox.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Datenbox.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.Datenbox.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'DatenboxMitTabButtons
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.tsleiste)
        Me.Controls.Add(Me.lblÜberschrift)
        Me.Controls.Add(Me.Datenbox)
        Me.Name = "DatenboxMitTabButtons"
        CType(Me.Datenbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Datenbox As Basisklassen.Datenbox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lblÜberschrift As Basisklassen.ErweitertesLabel
    Friend WithEvents tsleiste As Basisklassen.TsLeiste
End Class
