<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLoeschAbfrage
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabAuswahl1 = New System.Windows.Forms.Label()
        Me.LabAuswahl2 = New System.Windows.Forms.Label()
        Me.LabAuswahl3 = New System.Windows.Forms.Label()
        Me.BtnLoeschAlle = New System.Windows.Forms.Button()
        Me.BtnLoeschEinzeln = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.LabNachricht = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LblLDat = New System.Windows.Forms.Label()
        Me.JvAusDatum = New lorreVel.jvDatum()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabAuswahl1
        '
        Me.LabAuswahl1.AutoSize = True
        Me.LabAuswahl1.Location = New System.Drawing.Point(14, 58)
        Me.LabAuswahl1.Name = "Label1"
        Me.LabAuswahl1.Size = New System.Drawing.Size(45, 15)
        Me.LabAuswahl1.TabIndex = 1
        Me.LabAuswahl1.Text = "Label1"
        '
        'LabAuswahl2
        '
        Me.LabAuswahl2.AutoSize = True
        Me.LabAuswahl2.Location = New System.Drawing.Point(14, 122)
        Me.LabAuswahl2.Name = "Label2"
        Me.LabAuswahl2.Size = New System.Drawing.Size(45, 15)
        Me.LabAuswahl2.TabIndex = 2
        Me.LabAuswahl2.Text = "Label2"
        '
        'LabAuswahl3
        '
        Me.LabAuswahl3.AutoSize = True
        Me.LabAuswahl3.Location = New System.Drawing.Point(14, 90)
        Me.LabAuswahl3.Name = "Label3"
        Me.LabAuswahl3.Size = New System.Drawing.Size(45, 15)
        Me.LabAuswahl3.TabIndex = 3
        Me.LabAuswahl3.Text = "Label3"
        '
        'BtnLoeschAlle
        '
        Me.BtnLoeschAlle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLoeschAlle.BackColor = System.Drawing.SystemColors.Control
        Me.BtnLoeschAlle.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLoeschAlle.Location = New System.Drawing.Point(11, 11)
        Me.BtnLoeschAlle.Name = "btnLoeschAlle"
        Me.BtnLoeschAlle.Size = New System.Drawing.Size(175, 32)
        Me.BtnLoeschAlle.TabIndex = 0
        Me.BtnLoeschAlle.Text = "   &Alle löschen"
        Me.BtnLoeschAlle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLoeschAlle.UseVisualStyleBackColor = True
        '
        'BtnLoeschEinzeln
        '
        Me.BtnLoeschEinzeln.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLoeschEinzeln.BackColor = System.Drawing.SystemColors.Control
        Me.BtnLoeschEinzeln.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLoeschEinzeln.Location = New System.Drawing.Point(194, 11)
        Me.BtnLoeschEinzeln.Name = "btnLoeschEinzeln"
        Me.BtnLoeschEinzeln.Size = New System.Drawing.Size(175, 32)
        Me.BtnLoeschEinzeln.TabIndex = 1
        Me.BtnLoeschEinzeln.Text = "   E&inzeln löschen"
        Me.BtnLoeschEinzeln.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnLoeschEinzeln.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnCancel.Location = New System.Drawing.Point(377, 11)
        Me.BtnCancel.Name = "btnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(175, 32)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "   A&bbrechen"
        Me.BtnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'LabNachricht
        '
        Me.LabNachricht.AutoSize = True
        Me.LabNachricht.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabNachricht.Location = New System.Drawing.Point(14, 14)
        Me.LabNachricht.Name = "LabNachricht"
        Me.LabNachricht.Size = New System.Drawing.Size(45, 15)
        Me.LabNachricht.TabIndex = 0
        Me.LabNachricht.Text = "Label1"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.BtnLoeschAlle)
        Me.Panel1.Controls.Add(Me.BtnLoeschEinzeln)
        Me.Panel1.Controls.Add(Me.BtnCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 194)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(567, 52)
        Me.Panel1.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.LabNachricht)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(567, 44)
        Me.Panel2.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(259, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(238, 30)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Achtung: bereits bestehende Einzelbewertungen " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bleiben durch Löschung unberü" &
    "hrt!"
        '
        'LblLDat
        '
        Me.LblLDat.AutoSize = True
        Me.LblLDat.Location = New System.Drawing.Point(14, 162)
        Me.LblLDat.Name = "lblLDat"
        Me.LblLDat.Size = New System.Drawing.Size(79, 15)
        Me.LblLDat.TabIndex = 6
        Me.LblLDat.Text = "Löschdatum:"
        '
        'JvAusDatum
        '
        Me.JvAusDatum.AnderesDatum = Nothing
        Me.JvAusDatum.AutoSize = True
        Me.JvAusDatum.BackColor = System.Drawing.Color.Transparent
        Me.JvAusDatum.Davor = False
        Me.JvAusDatum.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JvAusDatum.IstAufgeklappt = False
        Me.JvAusDatum.jvFormat = Nothing
        Me.JvAusDatum.Location = New System.Drawing.Point(134, 159)
        Me.JvAusDatum.Margin = New System.Windows.Forms.Padding(0)
        Me.JvAusDatum.Name = "JvAusDatum"
        Me.JvAusDatum.Size = New System.Drawing.Size(112, 21)
        Me.JvAusDatum.TabIndex = 7
        '
        'frmLoeschAbfrage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(560, 244)
        Me.ControlBox = False
        Me.Controls.Add(Me.JvAusDatum)
        Me.Controls.Add(Me.LblLDat)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabAuswahl3)
        Me.Controls.Add(Me.LabAuswahl2)
        Me.Controls.Add(Me.LabAuswahl1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmLoeschAbfrage", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = My.MySettings.Default.frmLoeschAbfrage
        Me.Name = "frmLoeschAbfrage"
        Me.Text = "Löschen von GBs"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabAuswahl1 As Label
    Friend WithEvents LabAuswahl2 As Label
    Friend WithEvents LabAuswahl3 As Label
    Friend WithEvents BtnLoeschAlle As Button
    Friend WithEvents BtnLoeschEinzeln As Button
    Friend WithEvents BtnCancel As Button
    Friend WithEvents LabNachricht As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents LblLDat As Label
    Friend WithEvents JvAusDatum As lorreVel.jvDatum
End Class
