<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModulAuswahlFenster
    Inherits BasisFenster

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

    Friend WithEvents lbStandardModule As System.Windows.Forms.ListBox
    Friend WithEvents lbAnwenderModule As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkRisikoBewertung As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Baum As System.Windows.Forms.TreeView
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox

#Region " Vom Windows Form Designer generierter Code "

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModulAuswahlFenster))
        Me.lbStandardModule = New System.Windows.Forms.ListBox()
        Me.lbAnwenderModule = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkRisikoBewertung = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Baum = New System.Windows.Forms.TreeView()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.PanelBaum.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout
        '
        'PanelBaum
        '
        Me.PanelBaum.Controls.Add(Me.Baum)
        Me.PanelBaum.Location = New System.Drawing.Point(477, 0)
        Me.PanelBaum.Size = New System.Drawing.Size(167, 538)
        Me.PanelBaum.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.PanelBaum.Controls.SetChildIndex(Me.Baum, 0)
        Me.PanelBaum.Controls.SetChildIndex(Me.btn1, 0)
        Me.PanelBaum.Controls.SetChildIndex(Me.btn2, 0)
        Me.PanelBaum.Controls.SetChildIndex(Me.btn3, 0)
        Me.PanelBaum.Controls.SetChildIndex(Me.btn4, 0)
        Me.PanelBaum.Controls.SetChildIndex(Me.btn5, 0)
        Me.PanelBaum.Controls.SetChildIndex(Me.btn6, 0)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(25, -16)
        '
        'lbStandardModule
        '
        Me.lbStandardModule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right,System.Windows.Forms.AnchorStyles)
        Me.lbStandardModule.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbStandardModule.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbStandardModule.FormattingEnabled = true
        Me.lbStandardModule.ItemHeight = 14
        Me.lbStandardModule.Location = New System.Drawing.Point(15, 34)
        Me.lbStandardModule.Name = "lbStandardModule"
        Me.lbStandardModule.Size = New System.Drawing.Size(432, 172)
        Me.lbStandardModule.TabIndex = 20
        '
        'lbAnwenderModule
        '
        Me.lbAnwenderModule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lbAnwenderModule.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbAnwenderModule.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbAnwenderModule.FormattingEnabled = true
        Me.lbAnwenderModule.ItemHeight = 14
        Me.lbAnwenderModule.Location = New System.Drawing.Point(15, 234)
        Me.lbAnwenderModule.Name = "lbAnwenderModule"
        Me.lbAnwenderModule.Size = New System.Drawing.Size(432, 172)
        Me.lbAnwenderModule.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 14)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Standardmodule"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(12, 215)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 14)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Anwenderdefinierte Module"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = true
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(13, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(276, 28)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Wählen Sie das zu wechselnde Modul aus und klicken Sie auf >> OK <<"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkRisikoBewertung
        '
        Me.chkRisikoBewertung.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.chkRisikoBewertung.AutoSize = true
        Me.chkRisikoBewertung.BackColor = System.Drawing.Color.Transparent
        Me.chkRisikoBewertung.Checked = true
        Me.chkRisikoBewertung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRisikoBewertung.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkRisikoBewertung.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRisikoBewertung.Location = New System.Drawing.Point(17, 513)
        Me.chkRisikoBewertung.Name = "chkRisikoBewertung"
        Me.chkRisikoBewertung.Size = New System.Drawing.Size(282, 18)
        Me.chkRisikoBewertung.TabIndex = 72
        Me.chkRisikoBewertung.Text = "Bearbeitungshistorie und Erledigungsvermerke aufzeichnen"
        Me.chkRisikoBewertung.UseVisualStyleBackColor = false
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lbStandardModule)
        Me.GroupBox1.Controls.Add(Me.lbAnwenderModule)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Bold)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(16, 81)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(465, 421)
        Me.GroupBox1.TabIndex = 73
        Me.GroupBox1.TabStop = false
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(10, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 19)
        Me.Label4.TabIndex = 74
        Me.Label4.Text = "Modulauswahl"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Baum
        '
        Me.Baum.Location = New System.Drawing.Point(34, 405)
        Me.Baum.Name = "Baum"
        Me.Baum.Size = New System.Drawing.Size(121, 97)
        Me.Baum.TabIndex = 75
        Me.Baum.Visible = false
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"),System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(443, 12)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(28, 22)
        Me.picF1.TabIndex = 1033
        Me.picF1.TabStop = false
        '
        'ModulAuswahlFenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(644, 538)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkRisikoBewertung)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MaximizeBox = false
        Me.Name = "ModulAuswahlFenster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modulauswahl"
        Me.Controls.SetChildIndex(Me.PanelBaum, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.chkRisikoBewertung, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.PanelBaum.ResumeLayout(false)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

    End Sub

#End Region

End Class
