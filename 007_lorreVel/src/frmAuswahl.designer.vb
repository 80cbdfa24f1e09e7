<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuswahl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAuswahl))
        Me.lblAuswahl = New System.Windows.Forms.Label()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkHinweisAus = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblShop = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAuswahl
        '
        Me.lblAuswahl.AutoSize = True
        Me.lblAuswahl.BackColor = System.Drawing.Color.Transparent
        Me.lblAuswahl.Location = New System.Drawing.Point(14, 12)
        Me.lblAuswahl.Name = "lblAuswahl"
        Me.lblAuswahl.Size = New System.Drawing.Size(98, 15)
        Me.lblAuswahl.TabIndex = 0
        Me.lblAuswahl.Text = "lblAuswahl"
        '
        'btn1
        '
        Me.btn1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn1.Location = New System.Drawing.Point(13, 88)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(140, 32)
        Me.btn1.TabIndex = 1
        Me.btn1.Text = "btn1"
        Me.btn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn1.UseVisualStyleBackColor = False
        '
        'btn2
        '
        Me.btn2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn2.Location = New System.Drawing.Point(161, 88)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(140, 32)
        Me.btn2.TabIndex = 2
        Me.btn2.Text = "btn2"
        Me.btn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn2.UseVisualStyleBackColor = True
        '
        'btn3
        '
        Me.btn3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn3.Location = New System.Drawing.Point(309, 88)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(140, 32)
        Me.btn3.TabIndex = 3
        Me.btn3.Text = "btn3"
        Me.btn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn3.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(427, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(29, 42)
        Me.PictureBox1.TabIndex = 116
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'chkHinweisAus
        '
        Me.chkHinweisAus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkHinweisAus.AutoSize = True
        Me.chkHinweisAus.BackColor = System.Drawing.Color.Transparent
        Me.chkHinweisAus.Font = New System.Drawing.Font("Verdana", 7.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHinweisAus.ForeColor = System.Drawing.Color.Black
        Me.chkHinweisAus.Location = New System.Drawing.Point(14, 96)
        Me.chkHinweisAus.Name = "chkHinweisAus"
        Me.chkHinweisAus.Size = New System.Drawing.Size(219, 18)
        Me.chkHinweisAus.TabIndex = 117
        Me.chkHinweisAus.Text = "HInweis nicht mehr anzeigen"
        Me.chkHinweisAus.UseVisualStyleBackColor = False
        Me.chkHinweisAus.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(411, 44)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(29, 42)
        Me.PictureBox2.TabIndex = 118
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'lblShop
        '
        Me.lblShop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblShop.AutoSize = True
        Me.lblShop.BackColor = System.Drawing.Color.Transparent
        Me.lblShop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShop.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShop.ForeColor = System.Drawing.Color.Blue
        Me.lblShop.Location = New System.Drawing.Point(12, 59)
        Me.lblShop.Name = "lblShop"
        Me.lblShop.Size = New System.Drawing.Size(193, 15)
        Me.lblShop.TabIndex = 119
        Me.lblShop.Text = "zwar Unterschiede aber kaum ..."
        Me.lblShop.Visible = False
        '
        'frmAuswahl
        '
        Me.AcceptButton = Me.btn3
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(460, 131)
        Me.Controls.Add(Me.lblShop)
        Me.Controls.Add(Me.btn3)
        Me.Controls.Add(Me.chkHinweisAus)
        Me.Controls.Add(Me.btn2)
        Me.Controls.Add(Me.btn1)
        Me.Controls.Add(Me.lblAuswahl)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAuswahl"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAuswahl"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents lblAuswahl As Label
    Public WithEvents btn1 As Button
    Public WithEvents btn2 As Button
    Public WithEvents btn3 As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkHinweisAus As CheckBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents lblShop As Label
    Friend WithEvents PictureBox1 As PictureBox
End Class
