Partial Class frmMain
	Inherits System.Windows.Forms.Form

	Friend WithEvents MainPanel As System.Windows.Forms.Panel
	Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
	Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
	Friend WithEvents TitleLabel As System.Windows.Forms.Label
	Friend WithEvents FooterPanel As System.Windows.Forms.Panel
	Friend WithEvents MenuEntryOne As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuSeparatorOne As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents MenuSeparatorTwo As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents MenuEntryTwo As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryThree As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryFour As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents LayoutPanel As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents ViewPanel As System.Windows.Forms.Panel
	Friend WithEvents DetailLabel As System.Windows.Forms.Label
	Friend WithEvents DetailsTabPage As System.Windows.Forms.TabPage
	Friend WithEvents SecondLayoutPanel As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents SidePanel As System.Windows.Forms.Panel
	Friend WithEvents BottomPanel As System.Windows.Forms.Panel
	Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
	Friend WithEvents HintLabel As System.Windows.Forms.Label
	Friend WithEvents ActionButton As System.Windows.Forms.Button
	Friend WithEvents MenuEntryFive As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntrySix As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntrySeven As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryEight As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryNine As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryTen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryEleven As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryTwelve As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryThirteen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryFourteen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryFifteen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntrySixteen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntrySeventeen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryEighteen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryNineteen As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
	Friend WithEvents MenuEntryTwenty As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryTwentyOne As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents MenuEntryTwentyTwo As System.Windows.Forms.ToolStripMenuItem
End Class
