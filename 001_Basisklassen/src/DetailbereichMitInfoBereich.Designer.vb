<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DetailbereichMitInfoBereich
    Inherits Detailbereich

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DetailbereichMitInfoBereich))
        Me.PanelBeschreibung = New Basisklassen.ErweitertesPanel
        Me.lblDetail = New System.Windows.Forms.Label
        Me.picDetail = New System.Windows.Forms.PictureBox
        CType(Me._Dataset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBeschreibung.SuspendLayout()
        CType(Me.picDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBeschreibung
        '
        Me.PanelBeschreibung.BackColor = System.Drawing.Color.Transparent
        Me.PanelBeschreibung.BackgroundImage = CType(resources.GetObject("PanelBeschreibung.BackgroundImage"), System.Drawing.Image)
        Me.PanelBeschreibung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PanelBeschreibung.BorderColor = System.Drawing.Color.Black
        Me.PanelBeschreibung.BorderLines = Basisklassen.BorderLineType.None
        Me.PanelBeschreibung.BorderSize = 1
        Me.PanelBeschreibung.Controls.Add(Me.lblDetail)
        Me.PanelBeschreibung.Controls.Add(Me.picDetail)
        Me.PanelBeschreibung.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelBeschreibung.Location = New System.Drawing.Point(0, 0)
        Me.PanelBeschreibung.Name = "PanelBeschreibung"
        Me.PanelBeschreibung.Size = New System.Drawing.Size(112, 196)
        Me.PanelBeschreibung.TabIndex = 1
        '
        'lblDetail
        '
        Me.lblDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDetail.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetail.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblDetail.Location = New System.Drawing.Point(3, 75)
        Me.lblDetail.Name = "lblDetail"
        Me.lblDetail.Size = New System.Drawing.Size(106, 121)
        Me.lblDetail.TabIndex = 2
        Me.lblDetail.Text = "Label1"
        '
        'picDetail
        '
        Me.picDetail.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picDetail.Location = New System.Drawing.Point(21, 8)
        Me.picDetail.Name = "picDetail"
        Me.picDetail.Size = New System.Drawing.Size(66, 55)
        Me.picDetail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picDetail.TabIndex = 0
        Me.picDetail.TabStop = False
        '
        'DetailbereichMitInfoBereich
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelBeschreibung)
        Me.Name = "DetailbereichMitInfoBereich"
        Me.Size = New System.Drawing.Size(362, 196)
        CType(Me._Dataset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBeschreibung.ResumeLayout(False)
        CType(Me.picDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picDetail As System.Windows.Forms.PictureBox
    Public WithEvents PanelBeschreibung As Basisklassen.ErweitertesPanel
    Public WithEvents lblDetail As System.Windows.Forms.Label

End Class
