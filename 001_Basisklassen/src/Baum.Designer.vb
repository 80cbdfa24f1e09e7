<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Baum
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Baum))
    Me.tvBaum = New System.Windows.Forms.TreeView
    Me.OEBitMaps = New System.Windows.Forms.ImageList(Me.components)
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.Fußleiste = New System.Windows.Forms.ToolStrip
    Me.btnAktualisieren = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'tvBaum
    '
    Me.tvBaum.AllowDrop = True
    Me.tvBaum.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tvBaum.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tvBaum.HideSelection = False
    Me.tvBaum.ImageIndex = 0
    Me.tvBaum.ImageList = Me.OEBitMaps
    Me.tvBaum.Location = New System.Drawing.Point(0, 0)
    Me.tvBaum.Name = "tvBaum"
    Me.tvBaum.SelectedImageIndex = 0
    Me.tvBaum.Size = New System.Drawing.Size(290, 346)
    Me.tvBaum.TabIndex = 0
    '
    'OEBitMaps
    '
    Me.OEBitMaps.ImageStream = CType(resources.GetObject("OEBitMaps.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.OEBitMaps.TransparentColor = System.Drawing.Color.Transparent
    Me.OEBitMaps.Images.SetKeyName(0, "KeineZuordnung")
    Me.OEBitMaps.Images.SetKeyName(1, "Unternehmen")
    Me.OEBitMaps.Images.SetKeyName(2, "Niederlassung")
    Me.OEBitMaps.Images.SetKeyName(3, "Betrieb")
    Me.OEBitMaps.Images.SetKeyName(4, "Arbeitsbereich")
    Me.OEBitMaps.Images.SetKeyName(5, "Betriebsanweisung")
    Me.OEBitMaps.Images.SetKeyName(6, "Funktionsgruppe")
    Me.OEBitMaps.Images.SetKeyName(7, "Tätigkeit")
    '
    'Fußleiste
    '
    Me.Fußleiste.AutoSize = False
    Me.Fußleiste.BackColor = System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(206, Byte), Integer))
    Me.Fußleiste.BackgroundImage = CType(resources.GetObject("Fußleiste.BackgroundImage"), System.Drawing.Image)
    Me.Fußleiste.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.Fußleiste.CanOverflow = False
    Me.Fußleiste.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Fußleiste.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
    Me.Fußleiste.Location = New System.Drawing.Point(0, 301)
    Me.Fußleiste.Name = "Fußleiste"
    Me.Fußleiste.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
    Me.Fußleiste.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.Fußleiste.Size = New System.Drawing.Size(290, 45)
    Me.Fußleiste.Stretch = True
    Me.Fußleiste.TabIndex = 1000
    Me.Fußleiste.TabStop = True
    '
    'btnAktualisieren
    '
    Me.btnAktualisieren.BackColor = System.Drawing.Color.White
    Me.btnAktualisieren.FlatAppearance.BorderSize = 0
    Me.btnAktualisieren.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.btnAktualisieren.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.btnAktualisieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnAktualisieren.Image = CType(resources.GetObject("btnAktualisieren.Image"), System.Drawing.Image)
    Me.btnAktualisieren.Location = New System.Drawing.Point(252, 3)
    Me.btnAktualisieren.Name = "btnAktualisieren"
    Me.btnAktualisieren.Size = New System.Drawing.Size(35, 25)
    Me.btnAktualisieren.TabIndex = 1001
    Me.btnAktualisieren.UseVisualStyleBackColor = False
    '
    'Baum
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Transparent
    Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
    Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
    Me.Controls.Add(Me.btnAktualisieren)
    Me.Controls.Add(Me.Fußleiste)
    Me.Controls.Add(Me.tvBaum)
    Me.Name = "Baum"
    Me.Size = New System.Drawing.Size(290, 346)
    Me.ResumeLayout(False)

  End Sub
  Public WithEvents tvBaum As System.Windows.Forms.TreeView
  Friend WithEvents OEBitMaps As System.Windows.Forms.ImageList
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Public WithEvents Fußleiste As System.Windows.Forms.ToolStrip
  Public WithEvents btnAktualisieren As System.Windows.Forms.Button

End Class
