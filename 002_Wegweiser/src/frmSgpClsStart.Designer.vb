<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSgpClsStart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSgpClsStart))
        Me.MenuBar = New System.Windows.Forms.MenuStrip()
        Me.ConstructionPlanItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SigeplanMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisualisationMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InspectionMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SigeplanNameBox = New System.Windows.Forms.TextBox()
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.picF1 = New System.Windows.Forms.PictureBox()
        Me.DocumentationButton = New System.Windows.Forms.Button()
        Me.HintProvider = New System.Windows.Forms.ToolTip(Me.components)
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.MenuBar.SuspendLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuBar
        '
        Me.MenuBar.AutoSize = False
        Me.MenuBar.BackColor = System.Drawing.SystemColors.Control
        Me.MenuBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MenuBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConstructionPlanItem, Me.SigeplanMenuItem, Me.VisualisationMenuItem, Me.InspectionMenuItem})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuBar"
        Me.MenuBar.Size = New System.Drawing.Size(1130, 45)
        Me.MenuBar.TabIndex = 1
        Me.MenuBar.Text = "MenuStrip1"
        '
        'ConstructionPlanItem
        '
        Me.ConstructionPlanItem.MergeIndex = 0
        Me.ConstructionPlanItem.Name = "ConstructionPlanItem"
        Me.ConstructionPlanItem.ShowShortcutKeys = False
        Me.ConstructionPlanItem.Size = New System.Drawing.Size(95, 41)
        Me.ConstructionPlanItem.Text = "&Projekt"
        '
        'SigeplanMenuItem
        '
        Me.SigeplanMenuItem.MergeIndex = 2
        Me.SigeplanMenuItem.Name = "SigeplanMenuItem"
        Me.SigeplanMenuItem.ShowShortcutKeys = False
        Me.SigeplanMenuItem.Size = New System.Drawing.Size(65, 41)
        Me.SigeplanMenuItem.Text = "&SiGe"
        '
        'VisualisationMenuItem
        '
        Me.VisualisationMenuItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.VisualisationMenuItem.CheckOnClick = True
        Me.VisualisationMenuItem.MergeIndex = 3
        Me.VisualisationMenuItem.Name = "VisualisationMenuItem"
        Me.VisualisationMenuItem.ShowShortcutKeys = False
        Me.VisualisationMenuItem.Size = New System.Drawing.Size(92, 41)
        Me.VisualisationMenuItem.Text = "Visu"
        '
        'InspectionMenuItem
        '
        Me.InspectionMenuItem.MergeIndex = 4
        Me.InspectionMenuItem.Name = "InspectionMenuItem"
        Me.InspectionMenuItem.ShowShortcutKeys = False
        Me.InspectionMenuItem.Size = New System.Drawing.Size(73, 41)
        Me.InspectionMenuItem.Text = "&Begehung"
        '
        'SigeplanNameBox
        '
        Me.SigeplanNameBox.Location = New System.Drawing.Point(517, 14)
        Me.SigeplanNameBox.Margin = New System.Windows.Forms.Padding(2)
        Me.SigeplanNameBox.MaxLength = 255
        Me.SigeplanNameBox.Name = "SigeplanNameBox"
        Me.SigeplanNameBox.Size = New System.Drawing.Size(321, 21)
        Me.SigeplanNameBox.TabIndex = 0
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.BackColor = System.Drawing.SystemColors.Control
        Me.NameLabel.Location = New System.Drawing.Point(467, 16)
        Me.NameLabel.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(44, 15)
        Me.NameLabel.TabIndex = 93
        Me.NameLabel.Text = "Projekt"
        '
        'picF1
        '
        Me.picF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picF1.BackColor = System.Drawing.SystemColors.Control
        Me.picF1.Image = CType(resources.GetObject("picF1.Image"), System.Drawing.Image)
        Me.picF1.Location = New System.Drawing.Point(861, 9)
        Me.picF1.Margin = New System.Windows.Forms.Padding(2)
        Me.picF1.Name = "picF1"
        Me.picF1.Size = New System.Drawing.Size(49, 30)
        Me.picF1.TabIndex = 97
        Me.picF1.TabStop = False
        '
        'DocumentationButton
        '
        Me.DocumentationButton.AllowDrop = True
        Me.DocumentationButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DocumentationButton.BackColor = System.Drawing.Color.Transparent
        Me.DocumentationButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DocumentationButton.Location = New System.Drawing.Point(914, 9)
        Me.DocumentationButton.Margin = New System.Windows.Forms.Padding(2)
        Me.DocumentationButton.Name = "DocumentationButton"
        Me.DocumentationButton.Size = New System.Drawing.Size(90, 29)
        Me.DocumentationButton.TabIndex = 98
        Me.DocumentationButton.Text = "Doku"
        Me.DocumentationButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DocumentationButton.UseVisualStyleBackColor = False
        Me.DocumentationButton.Visible = False
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.ColumnInfo = "0,0,0,0,0,-1,Columns:"
        Me.C1FlexGrid1.Location = New System.Drawing.Point(0, 0)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.DefaultSize = 19
        Me.C1FlexGrid1.Size = New System.Drawing.Size(240, 150)
        Me.C1FlexGrid1.TabIndex = 0
        '
        'ContentPanel
        '
        Me.ContentPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ContentPanel.BackgroundImage = Global.Wegweiser.My.Resources.Resources.vwt
        Me.ContentPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ContentPanel.Location = New System.Drawing.Point(1017, -5)
        Me.ContentPanel.Name = "ContentPanel"
        Me.ContentPanel.Size = New System.Drawing.Size(100, 50)
        Me.ContentPanel.TabIndex = 102
        '
        'frmSgpClsStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1130, 709)
        Me.Controls.Add(Me.ContentPanel)
        Me.Controls.Add(Me.DocumentationButton)
        Me.Controls.Add(Me.picF1)
        Me.Controls.Add(Me.SigeplanNameBox)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.MenuBar)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuBar
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1131, 718)
        Me.Name = "frmSgpClsStart"
        Me.ShowInTaskbar = False
        Me.Text = "Baubetriebsprozesse optimieren inkl. Materialwirtschaft"
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        CType(Me.picF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuBar As System.Windows.Forms.MenuStrip
    Friend WithEvents ConstructionPlanItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SigeplanNameBox As System.Windows.Forms.TextBox
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents SigeplanMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VisualisationMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected Friend WithEvents picF1 As System.Windows.Forms.PictureBox
    Friend WithEvents DocumentationButton As System.Windows.Forms.Button
    Friend WithEvents HintProvider As System.Windows.Forms.ToolTip
    Friend WithEvents InspectionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
End Class
