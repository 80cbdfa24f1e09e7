Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Declaring each control WithEvents lets any Handles clause in this class attach to it.
    ''' Assigning a new control to one of these fields moves those handlers from the old control to
    ''' the new one. Renaming a field breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents PrimaryMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' Each field holds Nothing until something assigns it, and the order of these declarations
    ''' sets neither the layout, the z-order nor the tab order of the controls.
    ''' </summary>
    Friend WithEvents LabelOne As Label
    Friend WithEvents LabelTwo As Label
    Friend WithEvents LabelThree As Label
    Friend WithEvents LabelFour As Label
    Friend WithEvents LabelFive As Label
    Friend WithEvents LabelSix As Label
    Friend WithEvents LabelSeven As Label
    Friend WithEvents LabelEight As Label
    Friend WithEvents LabelNine As Label
    Friend WithEvents TabPageOne As TabPage
    Friend WithEvents PanelOne As Panel
    Friend WithEvents PanelTwo As Panel
    Friend WithEvents PanelThree As Panel
    Friend WithEvents TableLayoutPanelOne As TableLayoutPanel
    Friend WithEvents PanelFour As Panel
    Friend WithEvents LabelTen As Label
    Friend WithEvents PanelFive As Panel
    ''' <summary>
    ''' Assigning Nothing to a WithEvents field detaches the handlers from its Handles clauses but
    ''' does not dispose the control it held.
    ''' </summary>
    Friend WithEvents SecondMenuItem2 As ToolStripMenuItem
    ''' <summary>
    ''' Declaring a TabPage field does not place the page anywhere; it shows only once it is in a
    ''' TabControl's TabPages collection.
    ''' </summary>
    Friend WithEvents TabPageTwo As TabPage
    Friend WithEvents ComboBoxOne As ComboBox
    Friend WithEvents LabelEleven As Label
    Friend WithEvents PanelSix As Panel
    Friend WithEvents PanelSeven As Panel
    Friend WithEvents GroupBoxOne As GroupBox
    Friend WithEvents LabelTwelve As Label
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or reassign these fields, not only
    ''' this form.
    ''' </summary>
    Friend WithEvents ButtonOne As Button
    Friend WithEvents LabelThirteen As Label
    Friend WithEvents ButtonTwo As Button
    Friend WithEvents LabelFourteen As Label
    Friend WithEvents ButtonThree As Button
    Friend WithEvents LabelFifteen As Label
    Friend WithEvents ButtonFour As Button
    Friend WithEvents ThirdMenuItem2 As ToolStripMenuItem
    Friend WithEvents LabelSixteen As Label
    Friend WithEvents FourthMenuItem2 As ToolStripMenuItem
    Friend WithEvents FifthMenuItem2 As ToolStripMenuItem
    Friend WithEvents SixthMenuItem2 As ToolStripMenuItem
    Friend WithEvents SeventhMenuItem2 As ToolStripMenuItem
    Friend WithEvents LabelSeventeen As Label
    Friend WithEvents EighthMenuItem2 As ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator is a ToolStripItem too, so it counts toward item indexes in any
    ''' collection it is added to.
    ''' </summary>
    Friend WithEvents SeparatorOne As ToolStripSeparator
    Friend WithEvents NinthMenuItem2 As ToolStripMenuItem
    Friend WithEvents TenthMenuItem2 As ToolStripMenuItem
    Friend WithEvents SeparatorTwo As ToolStripSeparator
    Friend WithEvents TableLayoutPanelTwo As TableLayoutPanel
    Friend WithEvents PanelEight As Panel
    Friend WithEvents LabelEighteen As Label
    Friend WithEvents PanelNine As Panel
    Friend WithEvents TabControlOne As TabControl
    Friend WithEvents TabPageThree As TabPage
    ''' <summary>
    ''' A TableLayoutPanel places each child by its row and column settings in that panel, not by
    ''' which field refers to it.
    ''' </summary>
    Friend WithEvents TableLayoutPanelThree As TableLayoutPanel
    Friend WithEvents PanelTen As Panel
    Friend WithEvents PanelEleven As Panel
    Friend WithEvents GroupBoxTwo As GroupBox
    Friend WithEvents LabelNineteen As Label
    Friend WithEvents ButtonFive As Button
    ''' <summary>
    ''' Handles clauses that name ButtonFive or ButtonSix fire only while these fields hold the
    ''' buttons actually shown on the form.
    ''' </summary>
    Friend WithEvents ButtonSix As Button
End Class
