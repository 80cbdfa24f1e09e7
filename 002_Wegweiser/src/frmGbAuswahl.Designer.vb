<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGbAuswahl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGbAuswahl))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSeldario = New System.Windows.Forms.Button()
        Me.btnDienst = New System.Windows.Forms.Button()
        Me.chkDontShowGbSelect = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label2.Location = New System.Drawing.Point(12, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(224, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Erstelle Wegweiser für :"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(274, 162)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(125, 30)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Zurück"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSeldario
        '
        Me.btnSeldario.Location = New System.Drawing.Point(12, 162)
        Me.btnSeldario.Name = "btnSeldario"
        Me.btnSeldario.Size = New System.Drawing.Size(125, 30)
        Me.btnSeldario.TabIndex = 7
        Me.btnSeldario.Text = "Baustelle"
        Me.btnSeldario.UseVisualStyleBackColor = True
        '
        'btnDienst
        '
        Me.btnDienst.Location = New System.Drawing.Point(143, 162)
        Me.btnDienst.Name = "btnDienst"
        Me.btnDienst.Size = New System.Drawing.Size(125, 30)
        Me.btnDienst.TabIndex = 8
        Me.btnDienst.Text = "Dienststelle"
        Me.btnDienst.UseVisualStyleBackColor = True
        '
        'chkDontShowGbSelect
        '
        Me.chkDontShowGbSelect.AutoSize = True
        Me.chkDontShowGbSelect.BackColor = System.Drawing.Color.Transparent
        Me.chkDontShowGbSelect.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDontShowGbSelect.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkDontShowGbSelect.Location = New System.Drawing.Point(12, 126)
        Me.chkDontShowGbSelect.Name = "chkDontShowGbSelect"
        Me.chkDontShowGbSelect.Size = New System.Drawing.Size(368, 30)
        Me.chkDontShowGbSelect.TabIndex = 10
        Me.chkDontShowGbSelect.Text = "Diese Auswahl nicht mehr zeigen"
        Me.chkDontShowGbSelect.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(343, 28)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Die Gefährdungsbeurteilung ist für (wenn verwendet wird) eine Baustelle" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "oder eine Dienststelle angelegt?"
        '
        'picF1
        '
        Me.picF1.BackColor = System.Drawing.Color.Transparent
        Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(326, 12)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(28, 22)
        Me.picF1.TabIndex = 92
        Me.picF1.TabStop = False
        '
        'frmGbAuswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(413, 204)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSeldario)
        Me.Controls.Add(Me.btnDienst)
        Me.Controls.Add(Me.chkDontShowGbSelect)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGbAuswahl"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGbAuswahl"
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSeldario As System.Windows.Forms.Button
    Friend WithEvents btnDienst As System.Windows.Forms.Button
    Friend WithEvents chkDontShowGbSelect As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picF1 As PictureBox
End Class
