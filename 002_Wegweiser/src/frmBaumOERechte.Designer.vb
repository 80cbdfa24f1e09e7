<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaumOERechte
    Inherits Wegweiser.frmParGrand

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaumOERechte))
    Me.Splitter1 = New System.Windows.Forms.Splitter()
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
    Me.Ganzerbaum = New Wegweiser.Baumanzeige()
    Me.ctlZweiButtons = New Wegweiser.jvZweiButtons()
    Me.dgvOERechte = New Wegweiser.jvRadioDataGridView()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.rbGruppe = New System.Windows.Forms.RadioButton()
    Me.rbUser = New System.Windows.Forms.RadioButton()
    Me.LabSel = New System.Windows.Forms.Label()
    Me.LabelOE = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.Panel2.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    CType(Me.dgvOERechte, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
    Me.Panel1.Location = New System.Drawing.Point(573, 0)
    Me.Panel1.Size = New System.Drawing.Size(100, 60)
    '
    'JvLblTtl1
    '
    Me.JvLblTtl1.Location = New System.Drawing.Point(15, 9)
    '
    'picF1
    '
    Me.picF1.Location = New System.Drawing.Point(542, 13)
    '
    'Splitter1
    '
    Me.Splitter1.Location = New System.Drawing.Point(0, 0)
    Me.Splitter1.Name = "Splitter1"
    Me.Splitter1.Size = New System.Drawing.Size(3, 462)
    Me.Splitter1.TabIndex = 0
    Me.Splitter1.TabStop = false
    '
    'SplitContainer1
    '
    Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
    Me.SplitContainer1.Location = New System.Drawing.Point(3, 78)
    Me.SplitContainer1.Name = "SplitContainer1"
    '
    'SplitContainer1.Panel1
    '
    Me.SplitContainer1.Panel1.Controls.Add(Me.Ganzerbaum)
    Me.SplitContainer1.Panel1MinSize = 180
    '
    'SplitContainer1.Panel2
    '
    Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
    Me.SplitContainer1.Panel2.Controls.Add(Me.ctlZweiButtons)
    Me.SplitContainer1.Panel2.Controls.Add(Me.dgvOERechte)
    Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
    Me.SplitContainer1.Panel2MinSize = 320
    Me.SplitContainer1.Size = New System.Drawing.Size(670, 384)
    Me.SplitContainer1.SplitterDistance = 220
    Me.SplitContainer1.TabIndex = 1
    '
    'Ganzerbaum
    '
    Me.Ganzerbaum.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Ganzerbaum.Location = New System.Drawing.Point(0, 0)
    Me.Ganzerbaum.Name = "Ganzerbaum"
    Me.Ganzerbaum.Padding = New System.Windows.Forms.Padding(10, 5, 0, 12)
    Me.Ganzerbaum.Size = New System.Drawing.Size(220, 384)
    Me.Ganzerbaum.TabIndex = 0
    '
    'ctlZweiButtons
    '
    Me.ctlZweiButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ctlZweiButtons.AutoSize = true
    Me.ctlZweiButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.ctlZweiButtons.BackColor = System.Drawing.Color.Transparent
    Me.ctlZweiButtons.Font = New System.Drawing.Font("Arial", 8.25!)
    Me.ctlZweiButtons.HasChanged = false
    Me.ctlZweiButtons.Location = New System.Drawing.Point(133, 347)
    Me.ctlZweiButtons.Margin = New System.Windows.Forms.Padding(0)
    Me.ctlZweiButtons.Name = "ctlZweiButtons"
    Me.ctlZweiButtons.Size = New System.Drawing.Size(303, 30)
    Me.ctlZweiButtons.TabIndex = 67
    '
    'dgvOERechte
    '
    Me.dgvOERechte.AllowUserToAddRows = false
    Me.dgvOERechte.AllowUserToDeleteRows = false
    Me.dgvOERechte.AllowUserToResizeColumns = false
    Me.dgvOERechte.AllowUserToResizeRows = false
    Me.dgvOERechte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgvOERechte.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.dgvOERechte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvOERechte.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgvOERechte.GridColor = System.Drawing.SystemColors.ActiveCaption
    Me.dgvOERechte.Location = New System.Drawing.Point(7, 49)
    Me.dgvOERechte.MultiSelect = false
    Me.dgvOERechte.Name = "dgvOERechte"
    Me.dgvOERechte.RowHeadersVisible = false
    Me.dgvOERechte.Size = New System.Drawing.Size(427, 291)
    Me.dgvOERechte.TabIndex = 66
    '
    'GroupBox1
    '
    Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
    Me.GroupBox1.Controls.Add(Me.rbGruppe)
    Me.GroupBox1.Controls.Add(Me.rbUser)
    Me.GroupBox1.Location = New System.Drawing.Point(7, -2)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(219, 43)
    Me.GroupBox1.TabIndex = 1
    Me.GroupBox1.TabStop = false
    '
    'rbGruppe
    '
    Me.rbGruppe.AutoSize = true
    Me.rbGruppe.Location = New System.Drawing.Point(122, 15)
    Me.rbGruppe.Name = "rbGruppe"
    Me.rbGruppe.Size = New System.Drawing.Size(61, 18)
    Me.rbGruppe.TabIndex = 1
    Me.rbGruppe.TabStop = true
    Me.rbGruppe.Text = "Gruppe"
    Me.rbGruppe.UseVisualStyleBackColor = true
    '
    'rbUser
    '
    Me.rbUser.AutoSize = true
    Me.rbUser.Location = New System.Drawing.Point(19, 15)
    Me.rbUser.Name = "rbUser"
    Me.rbUser.Size = New System.Drawing.Size(69, 18)
    Me.rbUser.TabIndex = 0
    Me.rbUser.TabStop = true
    Me.rbUser.Text = "Benutzer"
    Me.rbUser.UseVisualStyleBackColor = true
    '
    'LabSel
    '
    Me.LabSel.AutoSize = true
    Me.LabSel.BackColor = System.Drawing.Color.Transparent
    Me.LabSel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.LabSel.Location = New System.Drawing.Point(248, 13)
    Me.LabSel.Name = "LabSel"
    Me.LabSel.Size = New System.Drawing.Size(46, 16)
    Me.LabSel.TabIndex = 68
    Me.LabSel.Text = "Label1"
    '
    'LabelOE
    '
    Me.LabelOE.AccessibleDescription = "LabelOewert"
    Me.LabelOE.AutoSize = true
    Me.LabelOE.BackColor = System.Drawing.Color.Transparent
    Me.LabelOE.Font = New System.Drawing.Font("Arial", 10!)
    Me.LabelOE.Location = New System.Drawing.Point(12, 13)
    Me.LabelOE.Name = "LabelOE"
    Me.LabelOE.Size = New System.Drawing.Size(230, 16)
    Me.LabelOE.TabIndex = 0
    Me.LabelOE.Text = "Ausgewählte Unternehmenseinheit:"
    '
    'Label2
    '
    Me.Label2.AccessibleDescription = "LabelOewert"
    Me.Label2.AutoSize = true
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Label2.Location = New System.Drawing.Point(12, 56)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(176, 14)
    Me.Label2.TabIndex = 70
    Me.Label2.Text = "Ausgewählte Unternehmenseinheit"
    '
    'Label3
    '
    Me.Label3.AccessibleDescription = "LabelOewert"
    Me.Label3.AutoSize = true
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
    Me.Label3.Location = New System.Drawing.Point(231, 56)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(162, 14)
    Me.Label3.TabIndex = 71
    Me.Label3.Text = "Auswahl Benutzer oder Gruppe"
    '
    'frmBaumOERechte
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(673, 462)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.LabSel)
    Me.Controls.Add(Me.SplitContainer1)
    Me.Controls.Add(Me.LabelOE)
    Me.Controls.Add(Me.Splitter1)
    Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
    Me.Name = "frmBaumOERechte"
    Me.Text = "Setzen der Rechte einer Unternehmenseinheit"
    Me.Controls.SetChildIndex(Me.Splitter1, 0)
    Me.Controls.SetChildIndex(Me.LabelOE, 0)
    Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
    Me.Controls.SetChildIndex(Me.Panel1, 0)
    Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
    Me.Controls.SetChildIndex(Me.LabSel, 0)
    Me.Controls.SetChildIndex(Me.picF1, 0)
    Me.Controls.SetChildIndex(Me.Label2, 0)
    Me.Controls.SetChildIndex(Me.Label3, 0)
    CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer1.Panel1.ResumeLayout(false)
    Me.SplitContainer1.Panel2.ResumeLayout(false)
    Me.SplitContainer1.Panel2.PerformLayout
    CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer1.ResumeLayout(false)
    CType(Me.dgvOERechte, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(false)
    Me.GroupBox1.PerformLayout
    Me.ResumeLayout(false)
    Me.PerformLayout

End Sub
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Ganzerbaum As Wegweiser.Baumanzeige
    Friend WithEvents LabelOE As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbGruppe As System.Windows.Forms.RadioButton
    Friend WithEvents rbUser As System.Windows.Forms.RadioButton
    Friend WithEvents dgvOERechte As Wegweiser.jvRadioDataGridView
    Friend WithEvents ctlZweiButtons As Wegweiser.jvZweiButtons
    Friend WithEvents LabSel As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
