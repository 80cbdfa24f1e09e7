<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmObjekt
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
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmObjekt))
            Me.LblBisTo = New System.Windows.Forms.Label()
            Me.LblVon = New System.Windows.Forms.Label()
            Me.LblDauer = New System.Windows.Forms.Label()
            Me.LblLeiter = New System.Windows.Forms.Label()
            Me.TxtBauherrName = New System.Windows.Forms.TextBox()
            Me.LblBauherrNameTitle = New System.Windows.Forms.Label()
            Me.TxtBauherrOrt = New System.Windows.Forms.TextBox()
            Me.TxtBauherrPlz = New System.Windows.Forms.TextBox()
            Me.TxtBauherrStrasse = New System.Windows.Forms.TextBox()
            Me.LblBauherrPlzTitle = New System.Windows.Forms.Label()
            Me.LblBauherrOrtTitle = New System.Windows.Forms.Label()
            Me.LblBauherrStrasseTitle = New System.Windows.Forms.Label()
            Me.LblObjektTitle = New System.Windows.Forms.Label()
            Me.LblObjekt = New System.Windows.Forms.Label()
            Me.TxtBstName = New System.Windows.Forms.TextBox()
            Me.LblBstNameTitle = New System.Windows.Forms.Label()
            Me.TxtBstOrt = New System.Windows.Forms.TextBox()
            Me.TxtBstPlz = New System.Windows.Forms.TextBox()
            Me.TxtBstStrasse = New System.Windows.Forms.TextBox()
            Me.TxtBaustelle = New System.Windows.Forms.TextBox()
            Me.LblBstPlzTitle = New System.Windows.Forms.Label()
            Me.LblBstOrtTitle = New System.Windows.Forms.Label()
            Me.LblBstStrasseTitle = New System.Windows.Forms.Label()
            Me.LblBaustelleTitle = New System.Windows.Forms.Label()
            Me.BtnDokumente = New System.Windows.Forms.Button()
            Me.BtnGoogleMaps = New System.Windows.Forms.Button()
            Me.Tooltips = New System.Windows.Forms.ToolTip(Me.components)
            Me.BtnStammdaten = New System.Windows.Forms.Button()
            Me.picF1 = New System.Windows.Forms.PictureBox()
            Me.TxtTyp = New System.Windows.Forms.TextBox()
            Me.BtnDesign = New System.Windows.Forms.Button()
            Me.PnlHeader = New System.Windows.Forms.Panel()
            Me.LblDetail = New System.Windows.Forms.Label()
            Me.TxtBauvorhaben = New System.Windows.Forms.TextBox()
            Me.BstBeginn = New lorreVel.jvDatum()
            Me.BstEnde = New lorreVel.jvDatum()
            Me.JvCboNavII1 = New jvCboNavII()
            Me.LblTitle = New TitleLabelControl()
            Me.CtlButtons = New jvZweiButtons()
            Me.PicCam = New System.Windows.Forms.PictureBox()
            CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PicCam, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'LblBisTo
            '
            Me.LblBisTo.AutoSize = True
            Me.LblBisTo.BackColor = System.Drawing.Color.Transparent
            Me.LblBisTo.Location = New System.Drawing.Point(206, 366)
            Me.LblBisTo.Name = "Label16"
            Me.LblBisTo.Size = New System.Drawing.Size(36, 15)
            Me.LblBisTo.TabIndex = 31
            Me.LblBisTo.Text = "bis   "
            '
            'LblVon
            '
            Me.LblVon.AutoSize = True
            Me.LblVon.BackColor = System.Drawing.Color.Transparent
            Me.LblVon.Location = New System.Drawing.Point(12, 366)
            Me.LblVon.Name = "Label15"
            Me.LblVon.Size = New System.Drawing.Size(46, 15)
            Me.LblVon.TabIndex = 29
            Me.LblVon.Text = "Dauer "
            '
            'LblDauer
            '
            Me.LblDauer.AutoSize = True
            Me.LblDauer.BackColor = System.Drawing.Color.Transparent
            Me.LblDauer.Location = New System.Drawing.Point(12, 340)
            Me.LblDauer.Name = "lblDauer"
            Me.LblDauer.Size = New System.Drawing.Size(109, 15)
            Me.LblDauer.TabIndex = 28
            Me.LblDauer.Text = "Durchführungstermin "
            '
            'LblLeiter
            '
            Me.LblLeiter.AutoSize = True
            Me.LblLeiter.BackColor = System.Drawing.Color.Transparent
            Me.LblLeiter.Location = New System.Drawing.Point(383, 161)
            Me.LblLeiter.Name = "lblLeiter"
            Me.LblLeiter.Size = New System.Drawing.Size(88, 15)
            Me.LblLeiter.TabIndex = 19
            Me.LblLeiter.Text = "Baustellenleiter"
            '
            'TxtBauherrName
            '
            Me.TxtBauherrName.Location = New System.Drawing.Point(383, 197)
            Me.TxtBauherrName.Name = "txtBauherrName"
            Me.TxtBauherrName.Size = New System.Drawing.Size(354, 21)
            Me.TxtBauherrName.TabIndex = 21
            '
            'LblBauherrNameTitle
            '
            Me.LblBauherrNameTitle.AutoSize = True
            Me.LblBauherrNameTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBauherrNameTitle.Location = New System.Drawing.Point(383, 179)
            Me.LblBauherrNameTitle.Name = "Label10"
            Me.LblBauherrNameTitle.Size = New System.Drawing.Size(41, 15)
            Me.LblBauherrNameTitle.TabIndex = 20
            Me.LblBauherrNameTitle.Text = ResourceStrings.LookupString(16170)
            '
            'TxtBauherrOrt
            '
            Me.TxtBauherrOrt.Location = New System.Drawing.Point(482, 292)
            Me.TxtBauherrOrt.Name = "txtBauherrOrt"
            Me.TxtBauherrOrt.Size = New System.Drawing.Size(255, 21)
            Me.TxtBauherrOrt.TabIndex = 27
            '
            'TxtBauherrPlz
            '
            Me.TxtBauherrPlz.Location = New System.Drawing.Point(383, 292)
            Me.TxtBauherrPlz.Name = "txtBauherrPLZ"
            Me.TxtBauherrPlz.Size = New System.Drawing.Size(91, 21)
            Me.TxtBauherrPlz.TabIndex = 25
            '
            'TxtBauherrStrasse
            '
            Me.TxtBauherrStrasse.Location = New System.Drawing.Point(383, 245)
            Me.TxtBauherrStrasse.Name = "txtBauherrStrasse"
            Me.TxtBauherrStrasse.Size = New System.Drawing.Size(354, 21)
            Me.TxtBauherrStrasse.TabIndex = 23
            '
            'LblBauherrPlzTitle
            '
            Me.LblBauherrPlzTitle.AutoSize = True
            Me.LblBauherrPlzTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBauherrPlzTitle.Location = New System.Drawing.Point(483, 274)
            Me.LblBauherrPlzTitle.Name = "Label11"
            Me.LblBauherrPlzTitle.Size = New System.Drawing.Size(23, 15)
            Me.LblBauherrPlzTitle.TabIndex = 26
            Me.LblBauherrPlzTitle.Text = "PLZ"
            '
            'LblBauherrOrtTitle
            '
            Me.LblBauherrOrtTitle.AutoSize = True
            Me.LblBauherrOrtTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBauherrOrtTitle.Location = New System.Drawing.Point(383, 274)
            Me.LblBauherrOrtTitle.Name = "Label12"
            Me.LblBauherrOrtTitle.Size = New System.Drawing.Size(29, 15)
            Me.LblBauherrOrtTitle.TabIndex = 24
            Me.LblBauherrOrtTitle.Text = "Straße"
            '
            'LblBauherrStrasseTitle
            '
            Me.LblBauherrStrasseTitle.AutoSize = True
            Me.LblBauherrStrasseTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBauherrStrasseTitle.Location = New System.Drawing.Point(383, 227)
            Me.LblBauherrStrasseTitle.Name = "Label13"
            Me.LblBauherrStrasseTitle.Size = New System.Drawing.Size(130, 15)
            Me.LblBauherrStrasseTitle.TabIndex = 22
            Me.LblBauherrStrasseTitle.Text = ResourceStrings.LookupString(168294)
            '
            'LblObjektTitle
            '
            Me.LblObjektTitle.AutoSize = True
            Me.LblObjektTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblObjektTitle.Location = New System.Drawing.Point(383, 92)
            Me.LblObjektTitle.Name = "Label4"
            Me.LblObjektTitle.Size = New System.Drawing.Size(166, 15)
            Me.LblObjektTitle.TabIndex = 17
            Me.LblObjektTitle.Text = "Name des Bauherrn / Bauträgers"
            '
            'LblObjekt
            '
            Me.LblObjekt.AutoSize = True
            Me.LblObjekt.BackColor = System.Drawing.Color.Transparent
            Me.LblObjekt.Location = New System.Drawing.Point(12, 161)
            Me.LblObjekt.Name = "lblObjekt"
            Me.LblObjekt.Size = New System.Drawing.Size(92, 15)
            Me.LblObjekt.TabIndex = 8
            Me.LblObjekt.Text = "Baustellenleiter"
            '
            'TxtBstName
            '
            Me.TxtBstName.Location = New System.Drawing.Point(12, 197)
            Me.TxtBstName.Name = "txtBstName"
            Me.TxtBstName.Size = New System.Drawing.Size(354, 21)
            Me.TxtBstName.TabIndex = 10
            '
            'LblBstNameTitle
            '
            Me.LblBstNameTitle.AutoSize = True
            Me.LblBstNameTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBstNameTitle.Location = New System.Drawing.Point(12, 180)
            Me.LblBstNameTitle.Name = "Label9"
            Me.LblBstNameTitle.Size = New System.Drawing.Size(41, 15)
            Me.LblBstNameTitle.TabIndex = 9
            Me.LblBstNameTitle.Text = ResourceStrings.LookupString(16170)
            '
            'TxtBstOrt
            '
            Me.TxtBstOrt.Location = New System.Drawing.Point(117, 292)
            Me.TxtBstOrt.Name = "txtBstOrt"
            Me.TxtBstOrt.Size = New System.Drawing.Size(249, 21)
            Me.TxtBstOrt.TabIndex = 16
            '
            'TxtBstPlz
            '
            Me.TxtBstPlz.Location = New System.Drawing.Point(12, 292)
            Me.TxtBstPlz.Name = "txtBstPLZ"
            Me.TxtBstPlz.Size = New System.Drawing.Size(97, 21)
            Me.TxtBstPlz.TabIndex = 14
            '
            'TxtBstStrasse
            '
            Me.TxtBstStrasse.Location = New System.Drawing.Point(12, 245)
            Me.TxtBstStrasse.Name = "txtBstStrasse"
            Me.TxtBstStrasse.Size = New System.Drawing.Size(354, 21)
            Me.TxtBstStrasse.TabIndex = 12
            '
            'TxtBaustelle
            '
            Me.TxtBaustelle.BackColor = System.Drawing.SystemColors.Window
            Me.TxtBaustelle.Location = New System.Drawing.Point(12, 110)
            Me.TxtBaustelle.Name = "txtBaustelle"
            Me.TxtBaustelle.Size = New System.Drawing.Size(354, 21)
            Me.TxtBaustelle.TabIndex = 7
            '
            'LblBstPlzTitle
            '
            Me.LblBstPlzTitle.AutoSize = True
            Me.LblBstPlzTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBstPlzTitle.Location = New System.Drawing.Point(113, 274)
            Me.LblBstPlzTitle.Name = "Label7"
            Me.LblBstPlzTitle.Size = New System.Drawing.Size(23, 15)
            Me.LblBstPlzTitle.TabIndex = 15
            Me.LblBstPlzTitle.Text = "PLZ"
            '
            'LblBstOrtTitle
            '
            Me.LblBstOrtTitle.AutoSize = True
            Me.LblBstOrtTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBstOrtTitle.Location = New System.Drawing.Point(12, 274)
            Me.LblBstOrtTitle.Name = "Label6"
            Me.LblBstOrtTitle.Size = New System.Drawing.Size(29, 15)
            Me.LblBstOrtTitle.TabIndex = 13
            Me.LblBstOrtTitle.Text = "Straße"
            '
            'LblBstStrasseTitle
            '
            Me.LblBstStrasseTitle.AutoSize = True
            Me.LblBstStrasseTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBstStrasseTitle.Location = New System.Drawing.Point(12, 227)
            Me.LblBstStrasseTitle.Name = "Label5"
            Me.LblBstStrasseTitle.Size = New System.Drawing.Size(130, 15)
            Me.LblBstStrasseTitle.TabIndex = 11
            Me.LblBstStrasseTitle.Text = ResourceStrings.LookupString(168294)
            '
            'LblBaustelleTitle
            '
            Me.LblBaustelleTitle.AutoSize = True
            Me.LblBaustelleTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblBaustelleTitle.Location = New System.Drawing.Point(12, 92)
            Me.LblBaustelleTitle.Name = "Label3"
            Me.LblBaustelleTitle.Size = New System.Drawing.Size(78, 15)
            Me.LblBaustelleTitle.TabIndex = 6
            Me.LblBaustelleTitle.Text = "Baustelle X"
            '
            'BtnDokumente
            '
            Me.BtnDokumente.AllowDrop = True
            Me.BtnDokumente.BackColor = System.Drawing.SystemColors.Control
            Me.BtnDokumente.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.BtnDokumente.Location = New System.Drawing.Point(12, 414)
            Me.BtnDokumente.Name = "btnDokumente"
            Me.BtnDokumente.Size = New System.Drawing.Size(175, 32)
            Me.BtnDokumente.TabIndex = 34
            Me.BtnDokumente.Text = "  Baustellen&daten"
            Me.BtnDokumente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.BtnDokumente.UseVisualStyleBackColor = True
            '
            'BtnGoogleMaps
            '
            Me.BtnGoogleMaps.BackColor = System.Drawing.SystemColors.Control
            Me.BtnGoogleMaps.Location = New System.Drawing.Point(562, 358)
            Me.BtnGoogleMaps.Name = "cmdShowInGoogleMaps"
            Me.BtnGoogleMaps.Size = New System.Drawing.Size(175, 32)
            Me.BtnGoogleMaps.TabIndex = 33
            Me.BtnGoogleMaps.Text = "Location Suchen"
            Me.Tooltips.SetToolTip(Me.BtnGoogleMaps, "Baustellenmappe aufrufen")
            Me.BtnGoogleMaps.UseVisualStyleBackColor = True
            '
            'BtnStammdaten
            '
            Me.BtnStammdaten.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
            Me.BtnStammdaten.Location = New System.Drawing.Point(191, 414)
            Me.BtnStammdaten.Name = "btnStammdaten"
            Me.BtnStammdaten.Size = New System.Drawing.Size(175, 32)
            Me.BtnStammdaten.TabIndex = 35
            Me.BtnStammdaten.Text = "  D&okumente"
            Me.BtnStammdaten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.Tooltips.SetToolTip(Me.BtnStammdaten, "Baustellenmappe aufrufen")
            Me.BtnStammdaten.UseVisualStyleBackColor = True
            '
            'picF1
            '
            Me.picF1.BackColor = System.Drawing.Color.Transparent
            Me.picF1.Cursor = System.Windows.Forms.Cursors.Hand
            Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
            Me.picF1.Location = New System.Drawing.Point(556, 18)
            Me.picF1.Name = "picF1"
            Me.picF1.Size = New System.Drawing.Size(33, 24)
            Me.picF1.TabIndex = 67
            Me.picF1.TabStop = False
            Me.Tooltips.SetToolTip(Me.picF1, "zur Hilfe hier klicken")
            '
            'TxtTyp
            '
            Me.TxtTyp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
            Me.TxtTyp.Location = New System.Drawing.Point(306, 15)
            Me.TxtTyp.Name = "txtTyp"
            Me.TxtTyp.Size = New System.Drawing.Size(76, 20)
            Me.TxtTyp.TabIndex = 3
            Me.TxtTyp.Text = "Baustelle"
            Me.TxtTyp.Visible = False
            '
            'BtnDesign
            '
            Me.BtnDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
            Me.BtnDesign.Location = New System.Drawing.Point(252, 17)
            Me.BtnDesign.Name = "bntDesign"
            Me.BtnDesign.Size = New System.Drawing.Size(23, 21)
            Me.BtnDesign.TabIndex = 2
            Me.BtnDesign.Text = "/"
            Me.BtnDesign.UseVisualStyleBackColor = True
            Me.BtnDesign.Visible = False
            '
            'PnlHeader
            '
            Me.PnlHeader.BackColor = System.Drawing.Color.Transparent
            Me.PnlHeader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
            Me.PnlHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
            Me.PnlHeader.Location = New System.Drawing.Point(615, 0)
            Me.PnlHeader.Name = "Panel1"
            Me.PnlHeader.Size = New System.Drawing.Size(120, 60)
            Me.PnlHeader.TabIndex = 4
            '
            'LblDetail
            '
            Me.LblDetail.AutoSize = True
            Me.LblDetail.BackColor = System.Drawing.Color.Transparent
            Me.LblDetail.Location = New System.Drawing.Point(12, 70)
            Me.LblDetail.Name = "lblDetail"
            Me.LblDetail.Size = New System.Drawing.Size(88, 15)
            Me.LblDetail.TabIndex = 5
            Me.LblDetail.Text = "Baustellennam:"
            '
            'TxtBauvorhaben
            '
            Me.TxtBauvorhaben.BackColor = System.Drawing.SystemColors.Window
            Me.TxtBauvorhaben.Location = New System.Drawing.Point(383, 110)
            Me.TxtBauvorhaben.Name = "cboBauvorhaben"
            Me.TxtBauvorhaben.Size = New System.Drawing.Size(354, 21)
            Me.TxtBauvorhaben.TabIndex = 18
            '
            'BstBeginn
            '
            Me.BstBeginn.AnderesDatum = Nothing
            Me.BstBeginn.AutoSize = True
            Me.BstBeginn.BackColor = System.Drawing.Color.Transparent
            Me.BstBeginn.Davor = False
            Me.BstBeginn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.BstBeginn.IstAufgeklappt = False
            Me.BstBeginn.jvFormat = Nothing
            Me.BstBeginn.Location = New System.Drawing.Point(65, 363)
            Me.BstBeginn.Margin = New System.Windows.Forms.Padding(0)
            Me.BstBeginn.Name = "jedBstBeginn"
            Me.BstBeginn.Size = New System.Drawing.Size(112, 22)
            Me.BstBeginn.TabIndex = 30
            '
            'BstEnde
            '
            Me.BstEnde.AnderesDatum = Nothing
            Me.BstEnde.AutoSize = True
            Me.BstEnde.BackColor = System.Drawing.Color.Transparent
            Me.BstEnde.Davor = False
            Me.BstEnde.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.BstEnde.IstAufgeklappt = False
            Me.BstEnde.jvFormat = Nothing
            Me.BstEnde.Location = New System.Drawing.Point(250, 363)
            Me.BstEnde.Margin = New System.Windows.Forms.Padding(0)
            Me.BstEnde.Name = "jedBstEnde"
            Me.BstEnde.Size = New System.Drawing.Size(112, 22)
            Me.BstEnde.TabIndex = 32
            '
            'JvCboNavII1
            '
            Me.JvCboNavII1.AutoSize = True
            Me.JvCboNavII1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.JvCboNavII1.BackColor = System.Drawing.Color.Transparent
            Me.JvCboNavII1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
            Me.JvCboNavII1.Location = New System.Drawing.Point(12, 16)
            Me.JvCboNavII1.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
            Me.JvCboNavII1.Name = "JvCboNavII1"
            Me.JvCboNavII1.Size = New System.Drawing.Size(350, 26)
            Me.JvCboNavII1.TabIndex = 0
            '
            'LblTitle
            '
            Me.LblTitle.AutoSize = True
            Me.LblTitle.BackColor = System.Drawing.Color.Transparent
            Me.LblTitle.Location = New System.Drawing.Point(12, 16)
            Me.LblTitle.Margin = New System.Windows.Forms.Padding(0)
            Me.LblTitle.Name = "JvLblTtl1"
            Me.LblTitle.Size = New System.Drawing.Size(66, 26)
            Me.LblTitle.TabIndex = 1
            Me.LblTitle.Visible = False
            '
            'CtlButtons
            '
            Me.CtlButtons.AutoSize = True
            Me.CtlButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.CtlButtons.BackColor = System.Drawing.Color.Transparent
            Me.CtlButtons.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.CtlButtons.HasChanged = False
            Me.CtlButtons.Location = New System.Drawing.Point(385, 414)
            Me.CtlButtons.Margin = New System.Windows.Forms.Padding(0)
            Me.CtlButtons.Name = "ctlDreiButtons"
            Me.CtlButtons.Size = New System.Drawing.Size(353, 32)
            Me.CtlButtons.TabIndex = 36
            '
            'PicCam
            '
            Me.PicCam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.PicCam.BackColor = System.Drawing.Color.Transparent
            Me.PicCam.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
            Me.PicCam.Cursor = System.Windows.Forms.Cursors.Hand
            Me.PicCam.Image = CType(resources.GetObject("picCam.Image"), System.Drawing.Image)
            Me.PicCam.Location = New System.Drawing.Point(517, 18)
            Me.PicCam.Name = "picCam"
            Me.PicCam.Padding = New System.Windows.Forms.Padding(3, 3, 3, 2)
            Me.PicCam.Size = New System.Drawing.Size(33, 24)
            Me.PicCam.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
            Me.PicCam.TabIndex = 86
            Me.PicCam.TabStop = False
            Me.PicCam.Visible = False
            '
            'frmObjekt
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
            Me.BackColor = System.Drawing.SystemColors.Control
            Me.ClientSize = New System.Drawing.Size(747, 455)
            Me.Controls.Add(Me.PicCam)
            Me.Controls.Add(Me.picF1)
            Me.Controls.Add(Me.JvCboNavII1)
            Me.Controls.Add(Me.BstEnde)
            Me.Controls.Add(Me.BstBeginn)
            Me.Controls.Add(Me.TxtBauvorhaben)
            Me.Controls.Add(Me.LblTitle)
            Me.Controls.Add(Me.LblDetail)
            Me.Controls.Add(Me.PnlHeader)
            Me.Controls.Add(Me.BtnDesign)
            Me.Controls.Add(Me.BtnStammdaten)
            Me.Controls.Add(Me.TxtTyp)
            Me.Controls.Add(Me.CtlButtons)
            Me.Controls.Add(Me.BtnGoogleMaps)
            Me.Controls.Add(Me.BtnDokumente)
            Me.Controls.Add(Me.LblBisTo)
            Me.Controls.Add(Me.LblVon)
            Me.Controls.Add(Me.LblDauer)
            Me.Controls.Add(Me.LblLeiter)
            Me.Controls.Add(Me.TxtBauherrName)
            Me.Controls.Add(Me.LblBauherrNameTitle)
            Me.Controls.Add(Me.TxtBauherrOrt)
            Me.Controls.Add(Me.TxtBauherrPlz)
            Me.Controls.Add(Me.TxtBauherrStrasse)
            Me.Controls.Add(Me.LblBauherrPlzTitle)
            Me.Controls.Add(Me.LblBauherrOrtTitle)
            Me.Controls.Add(Me.LblBauherrStrasseTitle)
            Me.Controls.Add(Me.LblObjektTitle)
            Me.Controls.Add(Me.LblObjekt)
            Me.Controls.Add(Me.TxtBstName)
            Me.Controls.Add(Me.LblBstNameTitle)
            Me.Controls.Add(Me.TxtBstOrt)
            Me.Controls.Add(Me.TxtBstPlz)
            Me.Controls.Add(Me.TxtBstStrasse)
            Me.Controls.Add(Me.TxtBaustelle)
            Me.Controls.Add(Me.LblBstPlzTitle)
            Me.Controls.Add(Me.LblBstOrtTitle)
            Me.Controls.Add(Me.LblBstStrasseTitle)
            Me.Controls.Add(Me.LblBaustelleTitle)
            Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "frmObjekt", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
            Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.KeyPreview = True
            Me.Location = My.MySettings.Default.frmObjekt
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmObjekt"
            Me.ShowInTaskbar = False
            Me.Text = "Baustelle"
            CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PicCam, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
    Friend WithEvents LblBisTo As System.Windows.Forms.Label
    Friend WithEvents LblVon As System.Windows.Forms.Label
    Friend WithEvents LblDauer As System.Windows.Forms.Label
    Friend WithEvents LblLeiter As System.Windows.Forms.Label
    Friend WithEvents TxtBauherrName As System.Windows.Forms.TextBox
    Friend WithEvents LblBauherrNameTitle As System.Windows.Forms.Label
    Friend WithEvents TxtBauherrOrt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBauherrPlz As System.Windows.Forms.TextBox
    Friend WithEvents TxtBauherrStrasse As System.Windows.Forms.TextBox
    Friend WithEvents LblBauherrPlzTitle As System.Windows.Forms.Label
    Friend WithEvents LblBauherrOrtTitle As System.Windows.Forms.Label
    Friend WithEvents LblBauherrStrasseTitle As System.Windows.Forms.Label
    Friend WithEvents LblObjektTitle As System.Windows.Forms.Label
    Friend WithEvents LblObjekt As System.Windows.Forms.Label
    Friend WithEvents TxtBstName As System.Windows.Forms.TextBox
    Friend WithEvents LblBstNameTitle As System.Windows.Forms.Label
    Friend WithEvents TxtBstOrt As System.Windows.Forms.TextBox
    Friend WithEvents TxtBstPlz As System.Windows.Forms.TextBox
    Friend WithEvents TxtBstStrasse As System.Windows.Forms.TextBox
    Friend WithEvents TxtBaustelle As System.Windows.Forms.TextBox
    Friend WithEvents LblBstPlzTitle As System.Windows.Forms.Label
    Friend WithEvents LblBstOrtTitle As System.Windows.Forms.Label
    Friend WithEvents LblBstStrasseTitle As System.Windows.Forms.Label
    Friend WithEvents LblBaustelleTitle As System.Windows.Forms.Label
    Friend WithEvents BtnDokumente As System.Windows.Forms.Button
    Friend WithEvents BtnGoogleMaps As System.Windows.Forms.Button
    Friend WithEvents Tooltips As System.Windows.Forms.ToolTip
    Friend WithEvents CtlButtons As jvZweiButtons
    Friend WithEvents TxtTyp As System.Windows.Forms.TextBox
    Friend WithEvents BtnDesign As System.Windows.Forms.Button
    Friend WithEvents BtnStammdaten As System.Windows.Forms.Button
    Friend WithEvents PnlHeader As System.Windows.Forms.Panel
    Friend WithEvents LblDetail As System.Windows.Forms.Label
    Friend WithEvents LblTitle As TitleLabelControl
    Friend WithEvents TxtBauvorhaben As System.Windows.Forms.TextBox
    Friend WithEvents BstBeginn As lorreVel.jvDatum
    Public WithEvents JvCboNavII1 As jvCboNavII
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents BstEnde As lorreVel.jvDatum
    Friend WithEvents PicCam As System.Windows.Forms.PictureBox
End Class
