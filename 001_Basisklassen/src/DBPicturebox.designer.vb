<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBPicturebox
	Inherits DBCombobox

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
		Me.components = New System.ComponentModel.Container
		Me.pictureBox = New System.Windows.Forms.PictureBox
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		CType(Me.pictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ComboBox
		'
		Me.ComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ComboBox.Dock = System.Windows.Forms.DockStyle.None
		Me.ComboBox.Location = New System.Drawing.Point(0, 75)
		Me.ComboBox.Size = New System.Drawing.Size(73, 21)
		'
		'pictureBox
		'
		Me.pictureBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pictureBox.Location = New System.Drawing.Point(0, 0)
		Me.pictureBox.Name = "pictureBox"
		Me.pictureBox.Size = New System.Drawing.Size(73, 74)
		Me.pictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.pictureBox.TabIndex = 1
		Me.pictureBox.TabStop = False
		'
		'DBPicturebox
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.Controls.Add(Me.pictureBox)
		Me.Name = "DBPicturebox"
		Me.Size = New System.Drawing.Size(73, 96)
		Me.Controls.SetChildIndex(Me.ComboBox, 0)
		Me.Controls.SetChildIndex(Me.pictureBox, 0)
		CType(Me.pictureBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents pictureBox As System.Windows.Forms.PictureBox
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
