<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaFunktionen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaFunktionen))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me._lblTtl2 = New System.Windows.Forms.Label()
        Me.dgvQua = New System.Windows.Forms.DataGridView()
        Me.dgvUnt = New System.Windows.Forms.DataGridView()
        Me.dgvEig = New System.Windows.Forms.DataGridView()
        Me.dgvVor = New System.Windows.Forms.DataGridView()
        Me._lblMaName = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.JvCboNavII1_ = New Wegweiser.jvCboNavII()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvQua, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvUnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvEig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvVor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Panel2.Location = New System.Drawing.Point(631, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(120, 60)
        Me.Panel2.TabIndex = 88
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(593, 11)
        Me.picF1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(33, 30)
        Me.picF1.TabIndex = 89
        Me.picF1.TabStop = False
        '
        '_lblTtl2
        '
        Me._lblTtl2.AutoSize = True
        Me._lblTtl2.BackColor = System.Drawing.Color.Transparent
        Me._lblTtl2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblTtl2.Location = New System.Drawing.Point(12, 14)
        Me._lblTtl2.Name = "lblTtl2"
        Me._lblTtl2.Size = New System.Drawing.Size(152, 19)
        Me._lblTtl2.TabIndex = 87
        Me._lblTtl2.Text = "Funktionen Gefährdungen"
        '
        'dgvQua
        '
        Me.dgvQua.AllowUserToAddRows = False
        Me.dgvQua.AllowUserToDeleteRows = False
        Me.dgvQua.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvQua.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvQua.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvQua.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvQua.EnableHeadersVisualStyles = False
        Me.dgvQua.Location = New System.Drawing.Point(12, 98)
        Me.dgvQua.MultiSelect = False
        Me.dgvQua.Name = "dgvQua"
        Me.dgvQua.RowHeadersVisible = False
        Me.dgvQua.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvQua.Size = New System.Drawing.Size(363, 153)
        Me.dgvQua.TabIndex = 107
        '
        'dgvUnt
        '
        Me.dgvUnt.AllowUserToAddRows = False
        Me.dgvUnt.AllowUserToDeleteRows = False
        Me.dgvUnt.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvUnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvUnt.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUnt.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvUnt.EnableHeadersVisualStyles = False
        Me.dgvUnt.Location = New System.Drawing.Point(389, 98)
        Me.dgvUnt.MultiSelect = False
        Me.dgvUnt.Name = "dgvUnt"
        Me.dgvUnt.RowHeadersVisible = False
        Me.dgvUnt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUnt.Size = New System.Drawing.Size(363, 153)
        Me.dgvUnt.TabIndex = 108
        '
        'dgvEig
        '
        Me.dgvEig.AllowUserToAddRows = False
        Me.dgvEig.AllowUserToDeleteRows = False
        Me.dgvEig.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvEig.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvEig.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEig.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvEig.EnableHeadersVisualStyles = False
        Me.dgvEig.Location = New System.Drawing.Point(389, 263)
        Me.dgvEig.MultiSelect = False
        Me.dgvEig.Name = "dgvEig"
        Me.dgvEig.RowHeadersVisible = False
        Me.dgvEig.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEig.Size = New System.Drawing.Size(363, 153)
        Me.dgvEig.TabIndex = 110
        '
        'dgvVor
        '
        Me.dgvVor.AllowUserToAddRows = False
        Me.dgvVor.AllowUserToDeleteRows = False
        Me.dgvVor.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvVor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvVor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVor.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvVor.EnableHeadersVisualStyles = False
        Me.dgvVor.Location = New System.Drawing.Point(12, 263)
        Me.dgvVor.MultiSelect = False
        Me.dgvVor.Name = "dgvVor"
        Me.dgvVor.RowHeadersVisible = False
        Me.dgvVor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVor.Size = New System.Drawing.Size(363, 153)
        Me.dgvVor.TabIndex = 109
        '
        '_lblMaName
        '
        Me._lblMaName.AutoSize = True
        Me._lblMaName.BackColor = System.Drawing.Color.Transparent
        Me._lblMaName.ForeColor = System.Drawing.Color.Black
        Me._lblMaName.Location = New System.Drawing.Point(13, 60)
        Me._lblMaName.Name = "lblMaName"
        Me._lblMaName.Size = New System.Drawing.Size(57, 15)
        Me._lblMaName.TabIndex = 111
        Me._lblMaName.Text = "Label Ma:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.Location = New System.Drawing.Point(577, 424)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(175, 32)
        Me.btnClose.TabIndex = 112
        Me.btnClose.Text = "Fenster schließen [Esc]"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(556, 15)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "Abwählen die in dem Lebenslauf zu sehen sind, Doppelklick auf Linie öffnet den L" & _
    "ebenslauf"
        '
        'JvCboNavII1_
        '
        Me.JvCboNavII1_.AutoSize = True
        Me.JvCboNavII1_.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.JvCboNavII1_.BackColor = System.Drawing.Color.Transparent
        Me.JvCboNavII1_.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.JvCboNavII1_.Location = New System.Drawing.Point(16, 11)
        Me.JvCboNavII1_.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.JvCboNavII1_.Name = "JvCboNavII1_"
        Me.JvCboNavII1_.Size = New System.Drawing.Size(350, 26)
        Me.JvCboNavII1_.TabIndex = 114
        '
        'frmMaFunktionen
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(764, 466)
        Me.Controls.Add(Me.JvCboNavII1_)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me._lblMaName)
        Me.Controls.Add(Me.dgvEig)
        Me.Controls.Add(Me.dgvVor)
        Me.Controls.Add(Me.dgvUnt)
        Me.Controls.Add(Me.dgvQua)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me._lblTtl2)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(780, 505)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(780, 505)
        Me.Name = "frmMaFunktionen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Funktionen Gefährdungen"
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvQua, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvUnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvEig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvVor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents _lblTtl2 As System.Windows.Forms.Label
    Protected WithEvents dgvQua As System.Windows.Forms.DataGridView
    Protected WithEvents dgvUnt As System.Windows.Forms.DataGridView
    Protected WithEvents dgvEig As System.Windows.Forms.DataGridView
    Protected WithEvents dgvVor As System.Windows.Forms.DataGridView
    Friend WithEvents _lblMaName As System.Windows.Forms.Label
    Public WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents JvCboNavII1_ As jvCboNavII

End Class
