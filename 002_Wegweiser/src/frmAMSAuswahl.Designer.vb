<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAMSAuswahl
    Inherits Wegweiser.frmParGrand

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAMSAuswahl))
        Me.LiVorhanden = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.LiMuster = New System.Windows.Forms.ListBox
        Me.LabMuster = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.LvVorhanden = New System.Windows.Forms.ListView
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(288, 6)
        Me.Panel1.Size = New System.Drawing.Size(91, 54)
        '
        'JvLblTtl1
        '
        Me.JvLblTtl1.Location = New System.Drawing.Point(43, 16)
        '
        'LiVorhanden
        '
        Me.LiVorhanden.FormattingEnabled = True
        Me.LiVorhanden.ItemHeight = 14
        Me.LiVorhanden.Location = New System.Drawing.Point(12, 243)
        Me.LiVorhanden.Name = "LiVorhanden"
        Me.LiVorhanden.Size = New System.Drawing.Size(178, 18)
        Me.LiVorhanden.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(186, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "In Datenbank vorhandene Dokumente"
        '
        'LiMuster
        '
        Me.LiMuster.FormattingEnabled = True
        Me.LiMuster.ItemHeight = 14
        Me.LiMuster.Location = New System.Drawing.Point(197, 107)
        Me.LiMuster.Name = "LiMuster"
        Me.LiMuster.Size = New System.Drawing.Size(180, 130)
        Me.LiMuster.TabIndex = 2
        '
        'LabMuster
        '
        Me.LabMuster.AutoSize = True
        Me.LabMuster.BackColor = System.Drawing.Color.Transparent
        Me.LabMuster.Location = New System.Drawing.Point(194, 89)
        Me.LabMuster.Name = "LabMuster"
        Me.LabMuster.Size = New System.Drawing.Size(146, 14)
        Me.LabMuster.TabIndex = 3
        Me.LabMuster.Text = "Musterdokumente (Vorlagen)"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(163, 267)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(105, 25)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(272, 267)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(105, 25)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(7, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(279, 44)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Um ein vorhandenes Dokument zu bearbeiten, wählen Sie es aus. Um ein neues Dokume" & _
            "nt anzulegen, wählen Sie ein Musterdokument."
        '
        'LvVorhanden
        '
        Me.LvVorhanden.Location = New System.Drawing.Point(10, 107)
        Me.LvVorhanden.Name = "LvVorhanden"
        Me.LvVorhanden.Size = New System.Drawing.Size(180, 130)
        Me.LvVorhanden.TabIndex = 66
        Me.LvVorhanden.UseCompatibleStateImageBehavior = False
        '
        'frmAMSAuswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 301)
        Me.Controls.Add(Me.LvVorhanden)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LiVorhanden)
        Me.Controls.Add(Me.LiMuster)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabMuster)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAMSAuswahl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dokumentauswahl"
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.JvLblTtl1, 0)
        Me.Controls.SetChildIndex(Me.btnOk, 0)
        Me.Controls.SetChildIndex(Me.LabMuster, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.LiMuster, 0)
        Me.Controls.SetChildIndex(Me.LiVorhanden, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.picF1, 0)
        Me.Controls.SetChildIndex(Me.LvVorhanden, 0)
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LiVorhanden As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LiMuster As System.Windows.Forms.ListBox
    Friend WithEvents LabMuster As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LvVorhanden As System.Windows.Forms.ListView
End Class
