<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUsrGuiExpert
    Inherits Wegweiser.frmParGrand

    ''' <summary>
    ''' The field's type is jvZweiButtons rather than a Windows Forms class. WithEvents accepts any
    ''' class type, but a Handles _buttonPanel clause compiles only for events that type declares.
    ''' Like every field here, it holds Nothing until something assigns it, so reading it before
    ''' then throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents _buttonPanel As jvZweiButtons
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields. Assigning another control to a field
    ''' moves its handlers to that control. Renaming a field means changing every Handles clause
    ''' that names it.
    ''' </summary>
    Friend WithEvents _radioButton34 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Radio buttons exclude each other only among siblings in the same parent container. Checking
    ''' one clears the others in that container but leaves radio buttons in other group boxes alone,
    ''' so moving a button to another parent changes which choices compete.
    ''' </summary>
    Friend WithEvents _groupBox11 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These declarations hold references only. Their order says nothing about layout, parent or
    ''' tab order. Which group box a radio button belongs to is decided by adding it to that box's
    ''' Controls collection, not by where its field sits in this list.
    ''' </summary>
    Friend WithEvents _radioButton35 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton36 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton37 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A Label never takes focus. When UseMnemonic is on and its Text holds an ampersand, pressing
    ''' that access key moves focus to the control after the label in tab order. The label and its
    ''' partner therefore have to stay next to each other in that order.
    ''' </summary>
    Friend WithEvents _label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting a group box's Enabled to False disables every control inside it, and hiding the box
    ''' hides them too. So a whole set of radio buttons can be switched off through its box alone,
    ''' without touching each button.
    ''' </summary>
    Friend WithEvents _groupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton38 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton39 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton40 As System.Windows.Forms.RadioButton
    Friend WithEvents _label15 As System.Windows.Forms.Label
    Friend WithEvents _groupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton41 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton42 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton43 As System.Windows.Forms.RadioButton
    Friend WithEvents _label16 As System.Windows.Forms.Label
    Friend WithEvents _groupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton44 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton45 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton46 As System.Windows.Forms.RadioButton
    Friend WithEvents _label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the runs of three that follow each group box, _radioButton47 and _radioButton48 are
    ''' declared on their own. Which buttons they exclude depends only on the Controls collection
    ''' they are added to, not on this position in the list.
    ''' </summary>
    Friend WithEvents _radioButton47 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton48 As System.Windows.Forms.RadioButton
    Friend WithEvents _groupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton49 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton50 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton51 As System.Windows.Forms.RadioButton
    Friend WithEvents _label18 As System.Windows.Forms.Label
    Friend WithEvents _groupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton52 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton53 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton54 As System.Windows.Forms.RadioButton
    Friend WithEvents _label19 As System.Windows.Forms.Label
    Friend WithEvents _groupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton55 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton56 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton57 As System.Windows.Forms.RadioButton
    Friend WithEvents _label20 As System.Windows.Forms.Label
    Friend WithEvents _groupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton58 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton59 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton60 As System.Windows.Forms.RadioButton
    Friend WithEvents _label21 As System.Windows.Forms.Label
    Friend WithEvents _groupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton61 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton62 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton63 As System.Windows.Forms.RadioButton
    Friend WithEvents _label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Check boxes do not exclude each other. Each of these three toggles and keeps its state
    ''' regardless of the others, unlike the radio buttons around them. With ThreeState off,
    ''' CheckState moves only between Checked and Unchecked.
    ''' </summary>
    Friend WithEvents _checkBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents _checkBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents _checkBox3 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The numbers in these names jump: group boxes go 8, 9, then 28 onward, and radio buttons go
    ''' from 63 to 91. The code treats each one as a plain identifier, so Handles clauses and any
    ''' other references must spell the field exactly as declared here.
    ''' </summary>
    Friend WithEvents _groupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton91 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton92 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton93 As System.Windows.Forms.RadioButton
    Friend WithEvents _label41 As System.Windows.Forms.Label
    Friend WithEvents _groupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton94 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton95 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton96 As System.Windows.Forms.RadioButton
    Friend WithEvents _label42 As System.Windows.Forms.Label
    Friend WithEvents _groupBox28 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton97 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton98 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton99 As System.Windows.Forms.RadioButton
    Friend WithEvents _label43 As System.Windows.Forms.Label
    Friend WithEvents _groupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton100 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton101 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton102 As System.Windows.Forms.RadioButton
    Friend WithEvents _label44 As System.Windows.Forms.Label
    Friend WithEvents _groupBox30 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton103 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton104 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton105 As System.Windows.Forms.RadioButton
    Friend WithEvents _label45 As System.Windows.Forms.Label
    Friend WithEvents _groupBox31 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton106 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton107 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton108 As System.Windows.Forms.RadioButton
    Friend WithEvents _label46 As System.Windows.Forms.Label
    Friend WithEvents _groupBox32 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton109 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton110 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton111 As System.Windows.Forms.RadioButton
    Friend WithEvents _label47 As System.Windows.Forms.Label
    Friend WithEvents _groupBox33 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton112 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton113 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton114 As System.Windows.Forms.RadioButton
    Friend WithEvents _label48 As System.Windows.Forms.Label
    Friend WithEvents _groupBox34 As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButton115 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton116 As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButton117 As System.Windows.Forms.RadioButton
    Friend WithEvents _label49 As System.Windows.Forms.Label
    Friend WithEvents _label58 As System.Windows.Forms.Label
    Friend WithEvents _label64 As System.Windows.Forms.Label
    ''' <summary>
    ''' A tab page shows only once it is in the TabControl's TabPages collection. The order of that
    ''' collection, not the order of these fields, decides the left-to-right order of the tabs;
    ''' _tabPage5, for example, is declared well apart from the other four.
    ''' </summary>
    Friend WithEvents _tabPage4 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A Button raises Click on a mouse click, on Enter or space while it has focus, and when
    ''' PerformClick is called. A handler bound with Handles to this field's Click therefore runs
    ''' for every one of those paths, not only for the mouse.
    ''' </summary>
    Friend WithEvents _unvSgpButton As System.Windows.Forms.Button
    Friend WithEvents _visSgpButton As System.Windows.Forms.Button
    Friend WithEvents _label57 As System.Windows.Forms.Label
    Friend WithEvents _tabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents _unvGusButton As System.Windows.Forms.Button
    Friend WithEvents _visGusButton As System.Windows.Forms.Button
    Friend WithEvents _label55 As System.Windows.Forms.Label
    Friend WithEvents _tabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents _unvAsmButton As System.Windows.Forms.Button
    Friend WithEvents _label51 As System.Windows.Forms.Label
    Friend WithEvents _visAsmButton As System.Windows.Forms.Button
    Friend WithEvents _tabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents _visStmButton As System.Windows.Forms.Button
    Friend WithEvents _label30 As System.Windows.Forms.Label
    Friend WithEvents _unvStmButton As System.Windows.Forms.Button
    ''' <summary>
    ''' When the TabControl switches pages, the controls on the hidden pages keep their properties.
    ''' Reading Checked or Text from a control on an unselected tab still returns its current value
    ''' rather than a default.
    ''' </summary>
    Friend WithEvents _tabArtenControl As System.Windows.Forms.TabControl
    Friend WithEvents _label56 As System.Windows.Forms.Label
    Friend WithEvents _label70 As System.Windows.Forms.Label
    Friend WithEvents _label71 As System.Windows.Forms.Label
    Friend WithEvents _label68 As System.Windows.Forms.Label
    Friend WithEvents _label69 As System.Windows.Forms.Label
    Friend WithEvents _label59 As System.Windows.Forms.Label
    Friend WithEvents _label62 As System.Windows.Forms.Label
    Friend WithEvents _label52 As System.Windows.Forms.Label
    Friend WithEvents _label50 As System.Windows.Forms.Label
    Friend WithEvents _label72 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each of these buttons raises its own events, and nothing here connects one to another. Code
    ''' reacting to several of them needs either one handler per button or one handler whose Handles
    ''' clause lists every button it serves.
    ''' </summary>
    Friend WithEvents _msgStmButton As System.Windows.Forms.Button
    Friend WithEvents _label3 As System.Windows.Forms.Label
    Friend WithEvents _msgSgpButton As System.Windows.Forms.Button
    Friend WithEvents _label2 As System.Windows.Forms.Label
    Friend WithEvents _msgGusButton As System.Windows.Forms.Button
    Friend WithEvents _label1 As System.Windows.Forms.Label
    Friend WithEvents _msgAsmButton As System.Windows.Forms.Button
    Friend WithEvents _tabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents _label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its Click event works like that of the buttons declared above. A Handles clause naming it
    ''' must use the field exactly as declared, including the leading underscore.
    ''' </summary>
    Friend WithEvents _msgSnsButton As System.Windows.Forms.Button
    ''' <summary>
    ''' The short type names Label and Button resolve only through an import of
    ''' System.Windows.Forms. Without that import these declarations stop compiling, while the fully
    ''' qualified ones above still build.
    ''' </summary>
    Friend WithEvents _label5 As Label
    Friend WithEvents _label6 As Label
    ''' <summary>
    ''' Assigning a different Button to a WithEvents field unhooks the Handles-bound handlers from
    ''' the old button. It does not dispose that button or take it out of any Controls collection it
    ''' sits in, so the old button stays visible until removed.
    ''' </summary>
    Friend WithEvents _unvSnsButton As Button
    Friend WithEvents _visSnsButton As Button
    Friend WithEvents _label7 As Label
    Friend WithEvents _btnSgpAlVis As Button
    ''' <summary>
    ''' Disposing the form disposes every control in its Controls tree. A control that is only
    ''' referenced by one of these fields, and never added to that tree, is not disposed that way
    ''' and must be disposed separately.
    ''' </summary>
    Friend WithEvents _btnSgpClVis As Button

#Region "module wide variables"

#End Region

End Class
