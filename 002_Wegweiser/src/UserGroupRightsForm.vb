Imports lorreVel.KernModule
Imports lorreVel.GlobUtils
Imports C1.Win.C1FlexGrid
Imports lorreVel
Imports System.DirectoryServices
Imports Wegweiser.XARRECHTE
Imports C1.Win.C1List
Imports C1.Win.C1SpellChecker

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UserGroupRightsForm
    Inherits System.Windows.Forms.Form

    'Requires by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field here is declared WithEvents, so a method that names one in a Handles
    ''' clause stays attached when the field gets a new instance. Assigning Nothing detaches those
    ''' handlers, and renaming a field breaks every Handles clause that uses the old name. Friend
    ''' access lets any code in the same assembly read or change these controls.
    ''' </summary>
    Friend WithEvents _navigationCombo As jvCboNavII
    ''' <summary>
    ''' Pointing this field at a new Label does not remove the old one from its parent's Controls
    ''' collection. The old Label stays on screen without its handlers, so a swap also needs the
    ''' parent's collection updated.
    ''' </summary>
    Friend WithEvents _titleLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents accepts only class or interface types, so jvZweiButtons, like jvCboNavII above,
    ''' must be one. Neither type is qualified, so each resolves through the project's root
    ''' namespace or the Imports at the top of the file.
    ''' </summary>
    Friend WithEvents _threeButtons As jvZweiButtons
    ''' <summary>
    ''' The order in which tabs appear, and which one shows first, follows the order of pages in
    ''' this control's TabPages collection, not the order of the TabPage fields. A TabPage that is
    ''' never added to that collection is never shown.
    ''' </summary>
    Friend WithEvents _kindTabs As System.Windows.Forms.TabControl
    Friend WithEvents _tabPageOne As System.Windows.Forms.TabPage
    Friend WithEvents _tabPageTwo As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Page fields go One, Two, Four, then TabPage3 and _tabPageFive much further down. Neither the
    ''' names nor the declaration order tell where a page sits among the tabs.
    ''' </summary>
    Friend WithEvents _tabPageFour As System.Windows.Forms.TabPage
    ''' <summary>
    ''' From here on the fields come in sets: a GroupBox, three RadioButtons for no, read and write
    ''' access, and a Label. With the default AutoCheck setting, RadioButtons clear each other only
    ''' when they share the same parent container. A set therefore keeps at most one access level
    ''' checked only while all three buttons sit in the same group box. Moving one button to another
    ''' parent lets two levels be checked at once.
    ''' </summary>
    Friend WithEvents _employeeGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Clicking the read button while this one is checked raises CheckedChanged twice: first here,
    ''' with Checked now False, then on the read button, with Checked now True. The write button
    ''' raises nothing, so a handler attached to all three sees two events per change.
    ''' </summary>
    Friend WithEvents _employeeNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _employeeReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _employeeWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFour As System.Windows.Forms.Label
    Friend WithEvents _subcontractorGroup As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' With the default AutoCheck, clicking a button that is already checked leaves it checked. A
    ''' level is cleared only by checking another button in the same container, or by setting
    ''' Checked to False in code, which can leave the whole set unchecked.
    ''' </summary>
    Friend WithEvents _subcontractorNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _subcontractorReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _subcontractorWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelSix As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Checked to True from code also clears the sibling buttons and raises the same
    ''' CheckedChanged events as a click. A handler therefore cannot tell a value loaded by code
    ''' from a user's choice by the event alone.
    ''' </summary>
    Friend WithEvents _psaGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _psaNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _psaReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _psaWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelSeven As System.Windows.Forms.Label
    ''' <summary>
    ''' All three buttons of a set read False until one of them is checked, and that is a valid
    ''' state for the controls. Code that maps a set to an access level has to handle the case where
    ''' none is selected.
    ''' </summary>
    Friend WithEvents _workEquipmentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _workEquipmentNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _workEquipmentReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _workEquipmentWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelEight As System.Windows.Forms.Label
    ''' <summary>
    ''' Inside one container the arrow keys move between radio buttons and check the button they
    ''' land on. Keyboard navigation therefore changes the chosen level and raises CheckedChanged
    ''' just as a mouse click does.
    ''' </summary>
    Friend WithEvents _hazardousSubstancesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _hazardousSubstancesNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardousSubstancesReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardousSubstancesWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelNine As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Enabled to False on a GroupBox disables every control it contains, so a whole set
    ''' can be locked without touching its three buttons, and the buttons keep their Checked values
    ''' while disabled.
    ''' </summary>
    Friend WithEvents _documentationGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _documentationNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _documentationReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _documentationWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTen As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Visible to False on the group hides its children as well. Their Checked values still
    ''' hold and can still be read or set from code while they are hidden.
    ''' </summary>
    Friend WithEvents _constructionSitesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _constructionSitesNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _constructionSitesReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _constructionSitesWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelEleven As System.Windows.Forms.Label
    ''' <summary>
    ''' Several sets on one page stay independent only while each set has its own GroupBox. Two sets
    ''' placed directly in the same group box or tab page would behave as one exclusive group of
    ''' six, with only one button checked across both.
    ''' </summary>
    Friend WithEvents _objectsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _objectsNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _objectsReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _objectsWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwelve As System.Windows.Forms.Label
    ''' <summary>
    ''' This button is declared ahead of the group box that follows it, but declaration order never
    ''' decides a parent. The button belongs to whichever container's Controls collection it is
    ''' added to, and only siblings there clear it.
    ''' </summary>
    Friend WithEvents _radioButtonThirtyFour As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Numbered names do not follow declaration order: _groupBoxEleven to _groupBoxNineteen come
    ''' before _groupBoxEight and _groupBoxNine. The number in a name therefore gives no position on
    ''' the form.
    ''' </summary>
    Friend WithEvents _groupBoxEleven As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonThirtyFive As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonThirtySix As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonThirtySeven As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFourteen As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwelve As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonThirtyEight As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonThirtyNine As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFourty As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFifteen As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirteen As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonFortyOne As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFortyTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFortyThree As System.Windows.Forms.RadioButton
    Friend WithEvents _labelSixteen As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFourteen As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonFortyFour As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFortyFive As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFortySix As System.Windows.Forms.RadioButton
    Friend WithEvents _labelSeventeen As System.Windows.Forms.Label
    ''' <summary>
    ''' Two radio buttons are declared between _labelSeventeen and _groupBoxFifteen, outside any set
    ''' that begins with a group box. As with _radioButtonThirtyFour, where they are declared says
    ''' nothing about their parent.
    ''' </summary>
    Friend WithEvents _radioButtonFortySeven As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFortyEight As System.Windows.Forms.RadioButton
    Friend WithEvents _groupBoxFifteen As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonFortyNine As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFifty As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFiftyOne As System.Windows.Forms.RadioButton
    Friend WithEvents _labelEighteen As System.Windows.Forms.Label
    Friend WithEvents _groupBoxSixteen As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonFiftyTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFiftyThree As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFiftyFour As System.Windows.Forms.RadioButton
    Friend WithEvents _labelNineteen As System.Windows.Forms.Label
    Friend WithEvents _groupBoxSeventeen As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonFiftyFive As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFiftySix As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFiftySeven As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwenty As System.Windows.Forms.Label
    Friend WithEvents _groupBoxEighteen As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonFiftyEight As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonFiftyNine As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonSixty As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwentyOne As System.Windows.Forms.Label
    Friend WithEvents _groupBoxNineteen As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonSixtyOne As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonSixtyTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonSixtyThree As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwentyTwo As System.Windows.Forms.Label
    ''' <summary>
    ''' Unlike the radio buttons, CheckBoxes are independent: checking one never clears another, so
    ''' all three of these can be checked together. With ThreeState at its default of False, each
    ''' one has only the Checked and Unchecked states.
    ''' </summary>
    Friend WithEvents _checkBoxOne As System.Windows.Forms.CheckBox
    Friend WithEvents _checkBoxTwo As System.Windows.Forms.CheckBox
    Friend WithEvents _checkBoxThree As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' In this run each group box is followed by three consecutively numbered buttons. The button
    ''' numbers run from NinetyOne for _groupBoxEight to HundredSeventeen for _groupBoxThirtyFour,
    ''' nine sets in all.
    ''' </summary>
    Friend WithEvents _groupBoxEight As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonNinetyOne As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonNinetyTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonNinetyThree As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortyOne As System.Windows.Forms.Label
    Friend WithEvents _groupBoxNine As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonNinetyFour As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonNinetyFive As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonNinetySix As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortyTwo As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwentyEight As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonNinetySeven As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonNinetyEight As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonNinetyNine As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortyThree As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwentyNine As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonHundred As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredOne As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredTwo As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortyFour As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirty As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonHundredThree As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredFour As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredFive As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortyFive As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtyOne As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonHundredSix As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredSeven As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredEight As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortySix As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtyTwo As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonHundredNine As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredTen As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredEleven As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortySeven As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtyThree As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonHundredTwelve As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredThirteen As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredFourteen As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortyEight As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtyFour As System.Windows.Forms.GroupBox
    Friend WithEvents _radioButtonHundredFifteen As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredSixteen As System.Windows.Forms.RadioButton
    Friend WithEvents _radioButtonHundredSeventeen As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFortyNine As System.Windows.Forms.Label
    ''' <summary>
    ''' From _groupBoxOne on, group boxes keep numbered names while their buttons carry descriptive
    ''' ones. Searching for a button's name does not reveal the field name of its group box.
    ''' </summary>
    Friend WithEvents _groupBoxOne As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A RadioButton adds only Checked and the CheckedChanged event. No number or enum for the
    ''' level is stored in the control, so any mapping from a set to a stored right has to be done
    ''' by code that reads these three fields.
    ''' </summary>
    Friend WithEvents _qualificationNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _qualificationReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _qualificationWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtyFour As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwo As System.Windows.Forms.GroupBox
    Friend WithEvents _trainingNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _trainingReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _trainingWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtyFive As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThree As System.Windows.Forms.GroupBox
    Friend WithEvents _trainingLocationNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _trainingLocationReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _trainingLocationWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtySix As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFour As System.Windows.Forms.GroupBox
    Friend WithEvents _proofNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _proofReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _proofWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtySeven As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFive As System.Windows.Forms.GroupBox
    Friend WithEvents _instructionNoneRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' This button has no leading underscore and a different naming form from _instructionNoneRadio
    ''' and _instructionWriteRadio beside it. Handles clauses and any code that sets it must use
    ''' this exact name, and a search on the common prefix misses it.
    ''' </summary>
    Friend WithEvents rbUnterweisunglesend As System.Windows.Forms.RadioButton
    Friend WithEvents _instructionWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtyEight As System.Windows.Forms.Label
    Friend WithEvents _groupBoxSix As System.Windows.Forms.GroupBox
    Friend WithEvents _precautionNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _precautionReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _precautionWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtyNine As System.Windows.Forms.Label
    Friend WithEvents _groupBoxSeven As System.Windows.Forms.GroupBox
    Friend WithEvents _userGroupNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _userGroupReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _userGroupWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelForty As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtyFive As System.Windows.Forms.GroupBox
    Friend WithEvents _employeeGroupNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _employeeGroupReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _employeeGroupWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFifty As System.Windows.Forms.Label
    ''' <summary>
    ''' TabPage3 is declared here, far from the other tab page fields, and without the underscore
    ''' form they use. Its place among the tabs still depends only on its index in
    ''' _kindTabs.TabPages.
    ''' </summary>
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents _groupBoxThirtySix As System.Windows.Forms.GroupBox
    Friend WithEvents _hazardNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThree As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtySeven As System.Windows.Forms.GroupBox
    Friend WithEvents _classicNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _classicReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _classicWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtyOne As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtyEight As System.Windows.Forms.GroupBox
    Friend WithEvents _alternativeNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _alternativeReadRadio As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' This is another field outside the underscore naming of its set. When all three levels of a
    ''' set are handled together, this one has to be named separately as rbAlternativeschreibend.
    ''' </summary>
    Friend WithEvents rbAlternativeschreibend As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtyTwo As System.Windows.Forms.Label
    Friend WithEvents _groupBoxThirtyNine As System.Windows.Forms.GroupBox
    Friend WithEvents _documentsNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _documentsReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _documentsWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirtyThree As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFourtyTwo As System.Windows.Forms.GroupBox
    Friend WithEvents _signatureCopyNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _signatureCopyReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _signatureCopyWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFiftyThree As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFourtyThree As System.Windows.Forms.GroupBox
    Friend WithEvents _dataExportNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _dataExportReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _dataExportWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFiftyFour As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFifty As System.Windows.Forms.GroupBox
    Friend WithEvents _companyNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _companyReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _companyWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelThirteen As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFiftyOne As System.Windows.Forms.GroupBox
    Friend WithEvents _signatureEditorNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _signatureEditorReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _signatureEditorWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelSixty As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFiftyTwo As System.Windows.Forms.GroupBox
    Friend WithEvents _hazardEditorNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardEditorReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardEditorWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelSixtyOne As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwenty As System.Windows.Forms.GroupBox
    Friend WithEvents _documentManagementNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _documentManagementReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _documentManagementWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwentyThree As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwentyOne As System.Windows.Forms.GroupBox
    Friend WithEvents _suitabilityNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _suitabilityReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _suitabilityWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwentyFour As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwentyFour As System.Windows.Forms.GroupBox
    Friend WithEvents _ownGroupNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _ownGroupReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _ownGroupWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwentySeven As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwentyFive As System.Windows.Forms.GroupBox
    Friend WithEvents _firstOwnGroupNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _firstOwnGroupReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _firstOwnGroupWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwentyEight As System.Windows.Forms.Label
    Friend WithEvents _groupBoxTwentySix As System.Windows.Forms.GroupBox
    Friend WithEvents _hazardQuantityNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardQuantityReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _hazardQuantityWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelTwentyNine As System.Windows.Forms.Label
    ''' <summary>
    ''' _labelThirty, _labelFiftyOne, _labelFiftyFive and _labelFiftySeven are declared together,
    ''' with no group box or buttons of their own, so their declarations tie them to no set.
    ''' </summary>
    Friend WithEvents _labelThirty As System.Windows.Forms.Label
    Friend WithEvents _labelFiftyOne As System.Windows.Forms.Label
    Friend WithEvents _labelFiftyFive As System.Windows.Forms.Label
    Friend WithEvents _labelFiftySeven As System.Windows.Forms.Label
    ''' <summary>
    ''' These two CheckBoxes are independent of each other and of every radio set. Nothing in the
    ''' controls stops both from being checked, so any rule between them has to be kept by the
    ''' form's handlers.
    ''' </summary>
    Friend WithEvents _checkDbAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents _checkDbUserAdmin As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' No radio buttons follow these two group boxes in the declarations. What they contain is
    ''' decided only by what is added to their Controls collections.
    ''' </summary>
    Friend WithEvents _groupBoxTwentySeven As System.Windows.Forms.GroupBox
    Friend WithEvents _groupBoxTen As System.Windows.Forms.GroupBox
    Friend WithEvents _labelFiftyEight As System.Windows.Forms.Label
    ''' <summary>
    ''' A Panel is a container like a GroupBox. Radio buttons placed directly in it clear only each
    ''' other, not buttons inside a group box nested in it or anywhere else on the form.
    ''' </summary>
    Friend WithEvents _panelOne As System.Windows.Forms.Panel
    ''' <summary>
    ''' A PictureBox takes no keyboard focus, so handlers on it react only to mouse or programmatic
    ''' events.
    ''' </summary>
    Friend WithEvents _pictureF1 As System.Windows.Forms.PictureBox
    Friend WithEvents _groupBoxFourty As System.Windows.Forms.GroupBox
    Friend WithEvents _masterQualificationNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _masterQualificationReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _masterQualificationWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelOne As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFourtyFour As System.Windows.Forms.GroupBox
    Friend WithEvents _masterUnverifiedNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _masterUnverifiedReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _masterUnverifiedWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFiftyNine As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFourtyFive As System.Windows.Forms.GroupBox
    Friend WithEvents _advanceWarningNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _advanceWarningReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _advanceWarningWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelSixtyTwo As System.Windows.Forms.Label
    ''' <summary>
    ''' _ownerCheck is a CheckBox, so it holds a yes or no value that is independent of every
    ''' three-way set above it.
    ''' </summary>
    Friend WithEvents _ownerCheck As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A Button has no checked state of its own. Clicking one raises Click and changes no radio
    ''' button unless its handler does, so the fifteen buttons from here to _writeSnsButton act only
    ''' through the code attached to them. Their write, read and none order differs from set to set,
    ''' so position cannot stand in for the name.
    ''' </summary>
    Friend WithEvents _writeDbButton As System.Windows.Forms.Button
    Friend WithEvents _readDbButton As System.Windows.Forms.Button
    Friend WithEvents _noneDbButton As System.Windows.Forms.Button
    Friend WithEvents _writeStammButton As System.Windows.Forms.Button
    Friend WithEvents _readStammButton As System.Windows.Forms.Button
    Friend WithEvents _noneStammButton As System.Windows.Forms.Button
    Friend WithEvents _readAsmButton As System.Windows.Forms.Button
    Friend WithEvents _noneAsmButton As System.Windows.Forms.Button
    Friend WithEvents _writeAsmButton As System.Windows.Forms.Button
    Friend WithEvents _readGbButton As System.Windows.Forms.Button
    Friend WithEvents _noneGbButton As System.Windows.Forms.Button
    Friend WithEvents _writeGbButton As System.Windows.Forms.Button
    Friend WithEvents _readSnsButton As System.Windows.Forms.Button
    Friend WithEvents _noneSnsButton As System.Windows.Forms.Button
    Friend WithEvents _writeSnsButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Label64 and Label65 keep the plain numbered form without an underscore, so any reference
    ''' must use these exact names.
    ''' </summary>
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents _groupBoxFourtyOne As System.Windows.Forms.GroupBox
    Friend WithEvents _cardNoneRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _cardReadRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _cardWriteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _labelFiftyTwo As System.Windows.Forms.Label
    Friend WithEvents _labelSixtySeven As System.Windows.Forms.Label
    Friend WithEvents _tabPageFive As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The type is fully qualified with the Wegweiser namespace, so it resolves without an Imports
    ''' for that namespace. Imports Wegweiser.XARRECHTE at the top brings in only the members of
    ''' that nested name.
    ''' </summary>
    Friend WithEvents _treeRightsView As Wegweiser.Baumanzeige
    ''' <summary>
    ''' Like the other group boxes, _rightsGroup draws its Text as a caption on its border, and its
    ''' Enabled and Visible settings pass down to every control it contains.
    ''' </summary>
    Friend WithEvents _rightsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents _orgStructureLabel As System.Windows.Forms.Label
    Friend WithEvents _labelSixtyEight As System.Windows.Forms.Label
    Friend WithEvents _labelSeventy As System.Windows.Forms.Label
    Friend WithEvents _labelSixtyNine As System.Windows.Forms.Label
    Friend WithEvents _labelFiftySix As System.Windows.Forms.Label
    ''' <summary>
    ''' From here on the control types are written without the System.Windows.Forms prefix, so they
    ''' resolve through the imports in effect. If any imported namespace, such as those of the C1
    ''' libraries, declared a type with the same name, the reference would be ambiguous and would
    ''' not compile.
    ''' </summary>
    Friend WithEvents _resetNoneButton As Button
    Friend WithEvents _resetReadButton As Button
    Friend WithEvents _resetWriteButton As Button
    Friend WithEvents _groupBoxTwentyTwo As GroupBox
    Friend WithEvents _sgpNoneRadio As RadioButton
    Friend WithEvents _sgpReadRadio As RadioButton
    Friend WithEvents _sgpWriteRadio As RadioButton
    Friend WithEvents _labelTwentyFive As Label
    Friend WithEvents _cameraPicture As PictureBox
    ''' <summary>
    ''' A ToolTip is a component rather than a control. It is never placed in a Controls collection,
    ''' and the text it shows for a control is set by calling SetToolTip on this instance.
    ''' </summary>
    Friend WithEvents _toolTip As ToolTip
    Friend WithEvents _groupBoxFourtyEight As GroupBox
    Friend WithEvents _funkQualificationNoneRadio As RadioButton
    Friend WithEvents _funkQualificationReadRadio As RadioButton
    Friend WithEvents _funkQualificationWriteRadio As RadioButton
    Friend WithEvents _labelSeventyOne As Label
    Friend WithEvents _groupBoxFourtyNine As GroupBox
    Friend WithEvents _funkUnverifiedNoneRadio As RadioButton
    Friend WithEvents _funkUnverifiedReadRadio As RadioButton
    Friend WithEvents _funkUnverifiedWriteRadio As RadioButton
    Friend WithEvents _labelSeventyTwo As Label
    Friend WithEvents _groupBoxFiftyThree As GroupBox
    Friend WithEvents _funkDeploymentNoneRadio As RadioButton
    Friend WithEvents _funkDeploymentReadRadio As RadioButton
    Friend WithEvents _funkDeploymentWriteRadio As RadioButton
    Friend WithEvents _labelSeventyThree As Label
    ''' <summary>
    ''' Field names in this set do not share a stem: the group is _companyGroup, while its buttons
    ''' start with _main. _companyNoneRadio, which does use the company stem, is declared with
    ''' _groupBoxFifty further up.
    ''' </summary>
    Friend WithEvents _companyGroup As GroupBox
    Friend WithEvents _mainNoneRadio As RadioButton
    Friend WithEvents _mainReadRadio As RadioButton
    Friend WithEvents _mainWriteRadio As RadioButton
    Friend WithEvents _labelTwo As Label
    Friend WithEvents _staffGroup As GroupBox
    Friend WithEvents _staffNoneRadio As RadioButton
    Friend WithEvents _staffReadRadio As RadioButton
    Friend WithEvents _staffWriteRadio As RadioButton
    Friend WithEvents _labelFive As Label
    Friend WithEvents _groupBoxFourtySeven As GroupBox
    Friend WithEvents _seldario3NoneRadio As RadioButton
    Friend WithEvents _seldario3ReadRadio As RadioButton
    Friend WithEvents _seldario3WriteRadio As RadioButton
    Friend WithEvents _labelSixtySix As Label
    Friend WithEvents _groupBoxFiftyFour As GroupBox
    Friend WithEvents _classic20NoneRadio As RadioButton
    Friend WithEvents _classic20ReadRadio As RadioButton
    Friend WithEvents _classic20WriteRadio As RadioButton
    Friend WithEvents _labelSeventyFour As Label
    Friend WithEvents _groupBoxFiftyFive As GroupBox
    Friend WithEvents _cloudNoneRadio As RadioButton
    Friend WithEvents _cloudReadRadio As RadioButton
    Friend WithEvents _cloudWriteRadio As RadioButton
    Friend WithEvents _labelSeventyFive As Label
    Friend WithEvents _groupBoxFiftySeven As GroupBox
    Friend WithEvents _mobileNoneRadio As RadioButton
    Friend WithEvents _mobileReadRadio As RadioButton
    Friend WithEvents _mobileWriteRadio As RadioButton
    Friend WithEvents _labelSeventySeven As Label
    Friend WithEvents _groupBoxFiftySix As GroupBox
    ''' <summary>
    ''' These three buttons have only numbered names and follow _groupBoxFiftySix, so which access
    ''' level each stands for cannot be read from the names.
    ''' </summary>
    Friend WithEvents _radioButtonOne As RadioButton
    Friend WithEvents _radioButtonTwo As RadioButton
    Friend WithEvents _radioButtonThree As RadioButton
    Friend WithEvents _labelSeventySix As Label
    Friend WithEvents _groupBoxFiftyEight As GroupBox
    Friend WithEvents _advanceNoneRadio As RadioButton
    Friend WithEvents _advanceReadRadio As RadioButton
    Friend WithEvents _advanceWriteRadio As RadioButton
    Friend WithEvents _labelSeventyEight As Label
    Friend WithEvents _groupBoxFourtySix As GroupBox
    Friend WithEvents _noticeNoneRadio As RadioButton
    Friend WithEvents _noticeReadRadio As RadioButton
    Friend WithEvents _noticeWriteRadio As RadioButton
    Friend WithEvents _labelSixtyThree As Label
    Friend WithEvents _groupBoxFiftyNine As GroupBox
    Friend WithEvents _mobileGNoneRadio As RadioButton
    Friend WithEvents _mobileGReadRadio As RadioButton
    Friend WithEvents _mobileGWriteRadio As RadioButton
    Friend WithEvents _labelSeventyNine As Label
    Friend WithEvents _groupBoxTwentyThree As GroupBox
    Friend WithEvents _accidentNoneRadio As RadioButton
    Friend WithEvents _accidentReadRadio As RadioButton
    Friend WithEvents _accidentWriteRadio As RadioButton
    Friend WithEvents _labelTwentySix As Label
    Friend WithEvents _labelEighty As Label
    Friend WithEvents _labelEightyOne As Label
    Friend WithEvents _labelEightyTwo As Label
    Friend WithEvents _labelEightyThree As Label
    Friend WithEvents _labelEightyFive As Label
    Friend WithEvents _labelEightyFour As Label
    Friend WithEvents _groupBoxSixty As GroupBox
    Friend WithEvents _module20NoneRadio As RadioButton
    Friend WithEvents _module20ReadRadio As RadioButton
    Friend WithEvents _module20WriteRadio As RadioButton
    Friend WithEvents _labelEightySix As Label
    ''' <summary>
    ''' _groupBoxArmExam and _groupBoxPsaExam below break the numbered group box naming. The write
    ''' button of this set is the differently named rbArbmPruefschreibend.
    ''' </summary>
    Friend WithEvents _groupBoxArmExam As GroupBox
    Friend WithEvents _armExamNoneRadio As RadioButton
    Friend WithEvents _armExamReadRadio As RadioButton
    Friend WithEvents rbArbmPruefschreibend As RadioButton
    Friend WithEvents _labelEightySeven As Label
    ''' <summary>
    ''' _asteriskLabel is a plain Label between two sets. A Label takes no keyboard focus, so it
    ''' never interrupts tab or arrow-key movement through the radio buttons.
    ''' </summary>
    Friend WithEvents _asteriskLabel As Label
    Friend WithEvents _groupBoxPsaExam As GroupBox
    Friend WithEvents _psaExamNoneRadio As RadioButton
    Friend WithEvents _psaExamReadRadio As RadioButton
    Friend WithEvents _psaExamWriteRadio As RadioButton
    Friend WithEvents _labelEightyEight As Label
    ''' <summary>
    ''' The last five labels, _labelEightyNine to _labelNinetyThree, are declared after every set
    ''' and belong to none by declaration.
    ''' </summary>
    Friend WithEvents _labelEightyNine As Label
    Friend WithEvents _labelNinety As Label
    Friend WithEvents _labelNinetyOne As Label
    Friend WithEvents _labelNinetyTwo As Label
    Friend WithEvents _labelNinetyThree As Label

    ''' <summary>
    ''' ID, bPerson and txtSubject are Public fields without initializers, so they start at 0, False
    ''' and Nothing. Any code holding a reference to the form can overwrite them at any time.
    ''' </summary>
    Public ID As Integer
    ''' <summary>
    ''' Because bPerson is a field and not a property, no code can run when it is assigned. A caller
    ''' can change it after the form is shown, and nothing on the form reacts unless it reads the
    ''' value again.
    ''' </summary>
    Public bPerson As Boolean

    ''' <summary>
    ''' _databaseConnection starts as Nothing, and until something assigns it, any member access
    ''' through it throws a NullReferenceException. Every use therefore depends on an assignment
    ''' having run first.
    ''' </summary>
    Private _databaseConnection As DatenbankVerbindung

    ''' <summary>
    ''' Starts at 0 until assigned, the same as any Integer field without an initializer.
    ''' </summary>
    Private _currentUserGroupId As Integer

    ''' <summary>
    ''' Both flags start False and are independent fields: setting one never changes the other, so
    ''' code that tests only one does not see the other change.
    ''' </summary>
    Private _isDirty As Boolean

    ''' <summary>
    ''' Dim at class level declares a Private field in Visual Basic, so _databaseCache has the same
    ''' access as the Private fields above despite the different keyword.
    ''' </summary>
    Dim _databaseCache As DBDaten

End Class
