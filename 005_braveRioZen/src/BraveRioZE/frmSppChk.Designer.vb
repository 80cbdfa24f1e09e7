Namespace BraveRioZE
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSppChk
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSppChk))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpWw12 = New System.Windows.Forms.GroupBox()
        Me.lblLastDwnTxt = New System.Windows.Forms.Label()
        Me.lblAutomode = New System.Windows.Forms.Label()
        Me.lblLastDwn = New System.Windows.Forms.Label()
        Me.BildRab10 = New System.Windows.Forms.PictureBox()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.grpInt = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbtnNever = New System.Windows.Forms.RadioButton()
        Me.rbtn6Mnt = New System.Windows.Forms.RadioButton()
        Me.rbtn3Mnt = New System.Windows.Forms.RadioButton()
        Me.rbtn1Mnt = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblTtl2 = New System.Windows.Forms.Label()
        Me.grpVur = New System.Windows.Forms.GroupBox()
        Me.lblLastDwnTxtVur = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpAul = New System.Windows.Forms.GroupBox()
        Me.lblLastDwnTxtAul = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.grpSym = New System.Windows.Forms.GroupBox()
        Me.lblLastDwnTxtSym = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btnSPP = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.grpWw12.SuspendLayout()
        CType(Me.BildRab10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInt.SuspendLayout()
        Me.grpVur.SuspendLayout()
        Me.grpAul.SuspendLayout()
        Me.grpSym.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(418, 464)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 30)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Затвори - Esc"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpWw12
        '
        Me.grpWw12.BackColor = System.Drawing.Color.Transparent
        Me.grpWw12.Controls.Add(Me.lblLastDwnTxt)
        Me.grpWw12.Controls.Add(Me.lblAutomode)
        Me.grpWw12.Controls.Add(Me.lblLastDwn)
        Me.grpWw12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpWw12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpWw12.Location = New System.Drawing.Point(11, 160)
        Me.grpWw12.Name = "grpWw12"
        Me.grpWw12.Size = New System.Drawing.Size(555, 72)
        Me.grpWw12.TabIndex = 132
        Me.grpWw12.TabStop = False
        Me.grpWw12.Text = "Промени във Вурдо модела по СПП. (Automode.wws)"
        '
        'lblLastDwnTxt
        '
        Me.lblLastDwnTxt.AutoSize = True
        Me.lblLastDwnTxt.BackColor = System.Drawing.Color.Transparent
        Me.lblLastDwnTxt.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblLastDwnTxt.ForeColor = System.Drawing.Color.Black
        Me.lblLastDwnTxt.Location = New System.Drawing.Point(175, 27)
        Me.lblLastDwnTxt.Name = "lblLastDwnTxt"
        Me.lblLastDwnTxt.Size = New System.Drawing.Size(191, 13)
        Me.lblLastDwnTxt.TabIndex = 123
        Me.lblLastDwnTxt.Text = "Изтеглен от:"
        '
        'lblAutomode
        '
        Me.lblAutomode.AutoSize = True
        Me.lblAutomode.BackColor = System.Drawing.Color.Transparent
        Me.lblAutomode.Font = New System.Drawing.Font("Arial", 7.0!)
        Me.lblAutomode.ForeColor = System.Drawing.Color.Black
        Me.lblAutomode.Location = New System.Drawing.Point(12, 48)
        Me.lblAutomode.Name = "lblAutomode"
        Me.lblAutomode.Size = New System.Drawing.Size(531, 13)
        Me.lblAutomode.TabIndex = 129
        Me.lblAutomode.Text = "-"
        '
        'lblLastDwn
        '
        Me.lblLastDwn.AutoSize = True
        Me.lblLastDwn.BackColor = System.Drawing.Color.Transparent
        Me.lblLastDwn.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblLastDwn.ForeColor = System.Drawing.Color.Black
        Me.lblLastDwn.Location = New System.Drawing.Point(38, 27)
        Me.lblLastDwn.Name = "lblLastDwn"
        Me.lblLastDwn.Size = New System.Drawing.Size(132, 14)
        Me.lblLastDwn.TabIndex = 109
        Me.lblLastDwn.Text = "неопределена дата"
        '
        'BildRab10
        '
        Me.BildRab10.BackColor = System.Drawing.Color.Transparent
        Me.BildRab10.Image = CType(resources.GetObject("BildRab10.Image"), System.Drawing.Image)
        Me.BildRab10.Location = New System.Drawing.Point(437, 12)
        Me.BildRab10.Name = "BildRab10"
        Me.BildRab10.Size = New System.Drawing.Size(22, 24)
        Me.BildRab10.TabIndex = 118
        Me.BildRab10.TabStop = False
        '
        'btnUpd
        '
        Me.btnUpd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnUpd.Location = New System.Drawing.Point(11, 471)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(150, 23)
        Me.btnUpd.TabIndex = 131
        Me.btnUpd.Text = "Актуализирай"
        Me.btnUpd.UseVisualStyleBackColor = True
        Me.btnUpd.Visible = False
        '
        'grpInt
        '
        Me.grpInt.BackColor = System.Drawing.Color.Transparent
        Me.grpInt.Controls.Add(Me.Label2)
        Me.grpInt.Controls.Add(Me.rbtnNever)
        Me.grpInt.Controls.Add(Me.rbtn6Mnt)
        Me.grpInt.Controls.Add(Me.rbtn3Mnt)
        Me.grpInt.Controls.Add(Me.rbtn1Mnt)
        Me.grpInt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpInt.Location = New System.Drawing.Point(11, 55)
        Me.grpInt.Name = "grpInt"
        Me.grpInt.Size = New System.Drawing.Size(555, 94)
        Me.grpInt.TabIndex = 127
        Me.grpInt.TabStop = False
        Me.grpInt.Text = "Изберете интересуващ ви времеви интервал"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(12, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(526, 28)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "С последното изтегляне броя на промените по СПП е  формиран от времевия интервал " & _
            "и броя кодировъчните работни места където са извършени промени.             Вижт" & _
            "е в програмата:  ZE_WW12_Rabotna_narejanica." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'rbtnNever
        '
        Me.rbtnNever.AutoSize = True
        Me.rbtnNever.Checked = True
        Me.rbtnNever.Location = New System.Drawing.Point(425, 66)
        Me.rbtnNever.Name = "rbtnNever"
        Me.rbtnNever.Size = New System.Drawing.Size(73, 18)
        Me.rbtnNever.TabIndex = 107
        Me.rbtnNever.TabStop = True
        Me.rbtnNever.Text = "винаги"
        Me.rbtnNever.UseVisualStyleBackColor = True
        '
        'rbtn6Mnt
        '
        Me.rbtn6Mnt.AutoSize = True
        Me.rbtn6Mnt.Checked = True
        Me.rbtn6Mnt.Location = New System.Drawing.Point(289, 66)
        Me.rbtn6Mnt.Name = "rbtn6Mnt"
        Me.rbtn6Mnt.Size = New System.Drawing.Size(75, 18)
        Me.rbtn6Mnt.TabIndex = 2
        Me.rbtn6Mnt.TabStop = True
        Me.rbtn6Mnt.Text = "6 месеца"
        Me.rbtn6Mnt.UseVisualStyleBackColor = True
        '
        'rbtn3Mnt
        '
        Me.rbtn3Mnt.AutoSize = True
        Me.rbtn3Mnt.Location = New System.Drawing.Point(154, 66)
        Me.rbtn3Mnt.Name = "rbtn3Mnt"
        Me.rbtn3Mnt.Size = New System.Drawing.Size(75, 18)
        Me.rbtn3Mnt.TabIndex = 1
        Me.rbtn3Mnt.Text = "3 месеца"
        Me.rbtn3Mnt.UseVisualStyleBackColor = True
        '
        'rbtn1Mnt
        '
        Me.rbtn1Mnt.AutoSize = True
        Me.rbtn1Mnt.Location = New System.Drawing.Point(22, 66)
        Me.rbtn1Mnt.Name = "rbtn1Mnt"
        Me.rbtn1Mnt.Size = New System.Drawing.Size(68, 18)
        Me.rbtn1Mnt.TabIndex = 0
        Me.rbtn1Mnt.Text = "1 месец"
        Me.rbtn1Mnt.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Location = New System.Drawing.Point(463, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(79, 43)
        Me.Panel2.TabIndex = 126
        '
        'lblTtl2
        '
        Me.lblTtl2.AutoSize = True
        Me.lblTtl2.BackColor = System.Drawing.Color.Transparent
        Me.lblTtl2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblTtl2.Location = New System.Drawing.Point(12, 9)
        Me.lblTtl2.Name = "lblTtl2"
        Me.lblTtl2.Size = New System.Drawing.Size(292, 19)
        Me.lblTtl2.TabIndex = 125
        Me.lblTtl2.Text = "Проверка за автоматична актуализация на:"
        '
        'grpVur
        '
        Me.grpVur.BackColor = System.Drawing.Color.Transparent
        Me.grpVur.Controls.Add(Me.lblLastDwnTxtVur)
        Me.grpVur.Controls.Add(Me.Label8)
        Me.grpVur.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpVur.Location = New System.Drawing.Point(11, 238)
        Me.grpVur.Name = "grpVur"
        Me.grpVur.Size = New System.Drawing.Size(555, 65)
        Me.grpVur.TabIndex = 133
        Me.grpVur.TabStop = False
        Me.grpVur.Text = "Промени в кодировъчни работни места от вурдо модела по СПП. (sppform.wws)"
        '
        'lblLastDwnTxtVur
        '
        Me.lblLastDwnTxtVur.AutoSize = True
        Me.lblLastDwnTxtVur.BackColor = System.Drawing.Color.Transparent
        Me.lblLastDwnTxtVur.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblLastDwnTxtVur.ForeColor = System.Drawing.Color.Black
        Me.lblLastDwnTxtVur.Location = New System.Drawing.Point(175, 27)
        Me.lblLastDwnTxtVur.Name = "lblLastDwnTxtVur"
        Me.lblLastDwnTxtVur.Size = New System.Drawing.Size(191, 13)
        Me.lblLastDwnTxtVur.TabIndex = 123
        Me.lblLastDwnTxtVur.Text = "Изтеглен от:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(38, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 14)
        Me.Label8.TabIndex = 109
        Me.Label8.Text = "неопределена дата"
        '
        'grpAul
        '
        Me.grpAul.BackColor = System.Drawing.Color.Transparent
        Me.grpAul.Controls.Add(Me.lblLastDwnTxtAul)
        Me.grpAul.Controls.Add(Me.Label15)
        Me.grpAul.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpAul.Location = New System.Drawing.Point(12, 386)
        Me.grpAul.Name = "grpAul"
        Me.grpAul.Size = New System.Drawing.Size(555, 65)
        Me.grpAul.TabIndex = 133
        Me.grpAul.TabStop = False
        Me.grpAul.Text = "Промени в настройки по СПП. (WindowsUser.objekti_ww6)"
        '
        'lblLastDwnTxtAul
        '
        Me.lblLastDwnTxtAul.AutoSize = True
        Me.lblLastDwnTxtAul.BackColor = System.Drawing.Color.Transparent
        Me.lblLastDwnTxtAul.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblLastDwnTxtAul.ForeColor = System.Drawing.Color.Black
        Me.lblLastDwnTxtAul.Location = New System.Drawing.Point(175, 27)
        Me.lblLastDwnTxtAul.Name = "lblLastDwnTxtAul"
        Me.lblLastDwnTxtAul.Size = New System.Drawing.Size(191, 13)
        Me.lblLastDwnTxtAul.TabIndex = 123
        Me.lblLastDwnTxtAul.Text = "Изтеглен от:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(38, 27)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(132, 14)
        Me.Label15.TabIndex = 109
        Me.Label15.Text = "неопределена дата"
        '
        'grpSym
        '
        Me.grpSym.BackColor = System.Drawing.Color.Transparent
        Me.grpSym.Controls.Add(Me.lblLastDwnTxtSym)
        Me.grpSym.Controls.Add(Me.Label22)
        Me.grpSym.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpSym.Location = New System.Drawing.Point(11, 315)
        Me.grpSym.Name = "grpSym"
        Me.grpSym.Size = New System.Drawing.Size(555, 65)
        Me.grpSym.TabIndex = 133
        Me.grpSym.TabStop = False
        Me.grpSym.Text = "Проверка за синхронизация в работните места между вурдо модела по СПП и пощинския" & _
            " модел."
        '
        'lblLastDwnTxtSym
        '
        Me.lblLastDwnTxtSym.AutoSize = True
        Me.lblLastDwnTxtSym.BackColor = System.Drawing.Color.Transparent
        Me.lblLastDwnTxtSym.Font = New System.Drawing.Font("Arial", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.lblLastDwnTxtSym.ForeColor = System.Drawing.Color.Black
        Me.lblLastDwnTxtSym.Location = New System.Drawing.Point(175, 27)
        Me.lblLastDwnTxtSym.Name = "lblLastDwnTxtSym"
        Me.lblLastDwnTxtSym.Size = New System.Drawing.Size(191, 13)
        Me.lblLastDwnTxtSym.TabIndex = 123
        Me.lblLastDwnTxtSym.Text = "Изтеглен от:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(38, 27)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(132, 14)
        Me.Label22.TabIndex = 109
        Me.Label22.Text = "неопределена дата"
        '
        'btnSPP
        '
        Me.btnSPP.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSPP.Location = New System.Drawing.Point(106, 464)
        Me.btnSPP.Name = "btnSPP"
        Me.btnSPP.Size = New System.Drawing.Size(150, 30)
        Me.btnSPP.TabIndex = 134
        Me.btnSPP.Text = "Веднага›"
        Me.btnSPP.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.Location = New System.Drawing.Point(262, 464)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(150, 30)
        Me.btnExit.TabIndex = 135
        Me.btnExit.Text = "Изход›"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmSppChk
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(578, 507)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSPP)
        Me.Controls.Add(Me.grpSym)
        Me.Controls.Add(Me.grpAul)
        Me.Controls.Add(Me.grpVur)
        Me.Controls.Add(Me.grpWw12)
        Me.Controls.Add(Me.BildRab10)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.grpInt)
        Me.Controls.Add(Me.lblTtl2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Panel2)
        Me.KeyPreview = True
        Me.Name = "frmSppChk"
        Me.ShowIcon = False
        Me.Text = "Проверка за автоматична актуализация на SPP"
        Me.grpWw12.ResumeLayout(False)
        Me.grpWw12.PerformLayout()
        CType(Me.BildRab10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInt.ResumeLayout(False)
        Me.grpInt.PerformLayout()
        Me.grpVur.ResumeLayout(False)
        Me.grpVur.PerformLayout()
        Me.grpAul.ResumeLayout(False)
        Me.grpAul.PerformLayout()
        Me.grpSym.ResumeLayout(False)
        Me.grpSym.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grpWw12 As System.Windows.Forms.GroupBox
    Friend WithEvents lblLastDwnTxt As System.Windows.Forms.Label
    Friend WithEvents BildRab10 As System.Windows.Forms.PictureBox
    Friend WithEvents lblLastDwn As System.Windows.Forms.Label
    Friend WithEvents lblAutomode As System.Windows.Forms.Label
    Friend WithEvents btnUpd As System.Windows.Forms.Button
    Friend WithEvents grpInt As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbtnNever As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn6Mnt As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn3Mnt As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn1Mnt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblTtl2 As System.Windows.Forms.Label
    Friend WithEvents grpVur As System.Windows.Forms.GroupBox
    Friend WithEvents lblLastDwnTxtVur As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpAul As System.Windows.Forms.GroupBox
    Friend WithEvents lblLastDwnTxtAul As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents grpSym As System.Windows.Forms.GroupBox
    Friend WithEvents lblLastDwnTxtSym As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnSPP As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
End Namespace
