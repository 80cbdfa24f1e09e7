Partial Public Class UserGroupRightsForm
    Inherits System.Windows.Forms.Form

    'The controls of UserGroupRightsForm.vb (the set the window's code and callers name), one
    'page of the tab control per kind of right and the buttons below; the two designer files
    'declare other versions' names of the same controls.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me._navigationCombo = New Wegweiser.jvCboNavII()
        Me._titleLabel = New System.Windows.Forms.Label()
        Me._threeButtons = New Wegweiser.jvZweiButtons()
        Me._kindTabs = New System.Windows.Forms.TabControl()
        Me._tabPageOne = New System.Windows.Forms.TabPage()
        Me._tabPageTwo = New System.Windows.Forms.TabPage()
        Me._tabPageFour = New System.Windows.Forms.TabPage()
        Me._employeeGroup = New System.Windows.Forms.GroupBox()
        Me._employeeNoneRadio = New System.Windows.Forms.RadioButton()
        Me._employeeReadRadio = New System.Windows.Forms.RadioButton()
        Me._employeeWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelFour = New System.Windows.Forms.Label()
        Me._subcontractorGroup = New System.Windows.Forms.GroupBox()
        Me._subcontractorNoneRadio = New System.Windows.Forms.RadioButton()
        Me._subcontractorReadRadio = New System.Windows.Forms.RadioButton()
        Me._subcontractorWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSix = New System.Windows.Forms.Label()
        Me._psaGroup = New System.Windows.Forms.GroupBox()
        Me._psaNoneRadio = New System.Windows.Forms.RadioButton()
        Me._psaReadRadio = New System.Windows.Forms.RadioButton()
        Me._psaWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeven = New System.Windows.Forms.Label()
        Me._workEquipmentGroup = New System.Windows.Forms.GroupBox()
        Me._workEquipmentNoneRadio = New System.Windows.Forms.RadioButton()
        Me._workEquipmentReadRadio = New System.Windows.Forms.RadioButton()
        Me._workEquipmentWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelEight = New System.Windows.Forms.Label()
        Me._hazardousSubstancesGroup = New System.Windows.Forms.GroupBox()
        Me._hazardousSubstancesNoneRadio = New System.Windows.Forms.RadioButton()
        Me._hazardousSubstancesReadRadio = New System.Windows.Forms.RadioButton()
        Me._hazardousSubstancesWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelNine = New System.Windows.Forms.Label()
        Me._documentationGroup = New System.Windows.Forms.GroupBox()
        Me._documentationNoneRadio = New System.Windows.Forms.RadioButton()
        Me._documentationReadRadio = New System.Windows.Forms.RadioButton()
        Me._documentationWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTen = New System.Windows.Forms.Label()
        Me._constructionSitesGroup = New System.Windows.Forms.GroupBox()
        Me._constructionSitesNoneRadio = New System.Windows.Forms.RadioButton()
        Me._constructionSitesReadRadio = New System.Windows.Forms.RadioButton()
        Me._constructionSitesWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelEleven = New System.Windows.Forms.Label()
        Me._objectsGroup = New System.Windows.Forms.GroupBox()
        Me._objectsNoneRadio = New System.Windows.Forms.RadioButton()
        Me._objectsReadRadio = New System.Windows.Forms.RadioButton()
        Me._objectsWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwelve = New System.Windows.Forms.Label()
        Me._radioButtonThirtyFour = New System.Windows.Forms.RadioButton()
        Me._groupBoxEleven = New System.Windows.Forms.GroupBox()
        Me._radioButtonThirtyFive = New System.Windows.Forms.RadioButton()
        Me._radioButtonThirtySix = New System.Windows.Forms.RadioButton()
        Me._radioButtonThirtySeven = New System.Windows.Forms.RadioButton()
        Me._labelFourteen = New System.Windows.Forms.Label()
        Me._groupBoxTwelve = New System.Windows.Forms.GroupBox()
        Me._radioButtonThirtyEight = New System.Windows.Forms.RadioButton()
        Me._radioButtonThirtyNine = New System.Windows.Forms.RadioButton()
        Me._radioButtonFourty = New System.Windows.Forms.RadioButton()
        Me._labelFifteen = New System.Windows.Forms.Label()
        Me._groupBoxThirteen = New System.Windows.Forms.GroupBox()
        Me._radioButtonFortyOne = New System.Windows.Forms.RadioButton()
        Me._radioButtonFortyTwo = New System.Windows.Forms.RadioButton()
        Me._radioButtonFortyThree = New System.Windows.Forms.RadioButton()
        Me._labelSixteen = New System.Windows.Forms.Label()
        Me._groupBoxFourteen = New System.Windows.Forms.GroupBox()
        Me._radioButtonFortyFour = New System.Windows.Forms.RadioButton()
        Me._radioButtonFortyFive = New System.Windows.Forms.RadioButton()
        Me._radioButtonFortySix = New System.Windows.Forms.RadioButton()
        Me._labelSeventeen = New System.Windows.Forms.Label()
        Me._radioButtonFortySeven = New System.Windows.Forms.RadioButton()
        Me._radioButtonFortyEight = New System.Windows.Forms.RadioButton()
        Me._groupBoxFifteen = New System.Windows.Forms.GroupBox()
        Me._radioButtonFortyNine = New System.Windows.Forms.RadioButton()
        Me._radioButtonFifty = New System.Windows.Forms.RadioButton()
        Me._radioButtonFiftyOne = New System.Windows.Forms.RadioButton()
        Me._labelEighteen = New System.Windows.Forms.Label()
        Me._groupBoxSixteen = New System.Windows.Forms.GroupBox()
        Me._radioButtonFiftyTwo = New System.Windows.Forms.RadioButton()
        Me._radioButtonFiftyThree = New System.Windows.Forms.RadioButton()
        Me._radioButtonFiftyFour = New System.Windows.Forms.RadioButton()
        Me._labelNineteen = New System.Windows.Forms.Label()
        Me._groupBoxSeventeen = New System.Windows.Forms.GroupBox()
        Me._radioButtonFiftyFive = New System.Windows.Forms.RadioButton()
        Me._radioButtonFiftySix = New System.Windows.Forms.RadioButton()
        Me._radioButtonFiftySeven = New System.Windows.Forms.RadioButton()
        Me._labelTwenty = New System.Windows.Forms.Label()
        Me._groupBoxEighteen = New System.Windows.Forms.GroupBox()
        Me._radioButtonFiftyEight = New System.Windows.Forms.RadioButton()
        Me._radioButtonFiftyNine = New System.Windows.Forms.RadioButton()
        Me._radioButtonSixty = New System.Windows.Forms.RadioButton()
        Me._labelTwentyOne = New System.Windows.Forms.Label()
        Me._groupBoxNineteen = New System.Windows.Forms.GroupBox()
        Me._radioButtonSixtyOne = New System.Windows.Forms.RadioButton()
        Me._radioButtonSixtyTwo = New System.Windows.Forms.RadioButton()
        Me._radioButtonSixtyThree = New System.Windows.Forms.RadioButton()
        Me._labelTwentyTwo = New System.Windows.Forms.Label()
        Me._checkBoxOne = New System.Windows.Forms.CheckBox()
        Me._checkBoxTwo = New System.Windows.Forms.CheckBox()
        Me._checkBoxThree = New System.Windows.Forms.CheckBox()
        Me._groupBoxEight = New System.Windows.Forms.GroupBox()
        Me._radioButtonNinetyOne = New System.Windows.Forms.RadioButton()
        Me._radioButtonNinetyTwo = New System.Windows.Forms.RadioButton()
        Me._radioButtonNinetyThree = New System.Windows.Forms.RadioButton()
        Me._labelFortyOne = New System.Windows.Forms.Label()
        Me._groupBoxNine = New System.Windows.Forms.GroupBox()
        Me._radioButtonNinetyFour = New System.Windows.Forms.RadioButton()
        Me._radioButtonNinetyFive = New System.Windows.Forms.RadioButton()
        Me._radioButtonNinetySix = New System.Windows.Forms.RadioButton()
        Me._labelFortyTwo = New System.Windows.Forms.Label()
        Me._groupBoxTwentyEight = New System.Windows.Forms.GroupBox()
        Me._radioButtonNinetySeven = New System.Windows.Forms.RadioButton()
        Me._radioButtonNinetyEight = New System.Windows.Forms.RadioButton()
        Me._radioButtonNinetyNine = New System.Windows.Forms.RadioButton()
        Me._labelFortyThree = New System.Windows.Forms.Label()
        Me._groupBoxTwentyNine = New System.Windows.Forms.GroupBox()
        Me._radioButtonHundred = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredOne = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredTwo = New System.Windows.Forms.RadioButton()
        Me._labelFortyFour = New System.Windows.Forms.Label()
        Me._groupBoxThirty = New System.Windows.Forms.GroupBox()
        Me._radioButtonHundredThree = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredFour = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredFive = New System.Windows.Forms.RadioButton()
        Me._labelFortyFive = New System.Windows.Forms.Label()
        Me._groupBoxThirtyOne = New System.Windows.Forms.GroupBox()
        Me._radioButtonHundredSix = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredSeven = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredEight = New System.Windows.Forms.RadioButton()
        Me._labelFortySix = New System.Windows.Forms.Label()
        Me._groupBoxThirtyTwo = New System.Windows.Forms.GroupBox()
        Me._radioButtonHundredNine = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredTen = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredEleven = New System.Windows.Forms.RadioButton()
        Me._labelFortySeven = New System.Windows.Forms.Label()
        Me._groupBoxThirtyThree = New System.Windows.Forms.GroupBox()
        Me._radioButtonHundredTwelve = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredThirteen = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredFourteen = New System.Windows.Forms.RadioButton()
        Me._labelFortyEight = New System.Windows.Forms.Label()
        Me._groupBoxThirtyFour = New System.Windows.Forms.GroupBox()
        Me._radioButtonHundredFifteen = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredSixteen = New System.Windows.Forms.RadioButton()
        Me._radioButtonHundredSeventeen = New System.Windows.Forms.RadioButton()
        Me._labelFortyNine = New System.Windows.Forms.Label()
        Me._groupBoxOne = New System.Windows.Forms.GroupBox()
        Me._qualificationNoneRadio = New System.Windows.Forms.RadioButton()
        Me._qualificationReadRadio = New System.Windows.Forms.RadioButton()
        Me._qualificationWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtyFour = New System.Windows.Forms.Label()
        Me._groupBoxTwo = New System.Windows.Forms.GroupBox()
        Me._trainingNoneRadio = New System.Windows.Forms.RadioButton()
        Me._trainingReadRadio = New System.Windows.Forms.RadioButton()
        Me._trainingWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtyFive = New System.Windows.Forms.Label()
        Me._groupBoxThree = New System.Windows.Forms.GroupBox()
        Me._trainingLocationNoneRadio = New System.Windows.Forms.RadioButton()
        Me._trainingLocationReadRadio = New System.Windows.Forms.RadioButton()
        Me._trainingLocationWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtySix = New System.Windows.Forms.Label()
        Me._groupBoxFour = New System.Windows.Forms.GroupBox()
        Me._proofNoneRadio = New System.Windows.Forms.RadioButton()
        Me._proofReadRadio = New System.Windows.Forms.RadioButton()
        Me._proofWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtySeven = New System.Windows.Forms.Label()
        Me._groupBoxFive = New System.Windows.Forms.GroupBox()
        Me._instructionNoneRadio = New System.Windows.Forms.RadioButton()
        Me.rbUnterweisunglesend = New System.Windows.Forms.RadioButton()
        Me._instructionWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtyEight = New System.Windows.Forms.Label()
        Me._groupBoxSix = New System.Windows.Forms.GroupBox()
        Me._precautionNoneRadio = New System.Windows.Forms.RadioButton()
        Me._precautionReadRadio = New System.Windows.Forms.RadioButton()
        Me._precautionWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtyNine = New System.Windows.Forms.Label()
        Me._groupBoxSeven = New System.Windows.Forms.GroupBox()
        Me._userGroupNoneRadio = New System.Windows.Forms.RadioButton()
        Me._userGroupReadRadio = New System.Windows.Forms.RadioButton()
        Me._userGroupWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelForty = New System.Windows.Forms.Label()
        Me._groupBoxThirtyFive = New System.Windows.Forms.GroupBox()
        Me._employeeGroupNoneRadio = New System.Windows.Forms.RadioButton()
        Me._employeeGroupReadRadio = New System.Windows.Forms.RadioButton()
        Me._employeeGroupWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelFifty = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me._groupBoxThirtySix = New System.Windows.Forms.GroupBox()
        Me._hazardNoneRadio = New System.Windows.Forms.RadioButton()
        Me._hazardReadRadio = New System.Windows.Forms.RadioButton()
        Me._hazardWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThree = New System.Windows.Forms.Label()
        Me._groupBoxThirtySeven = New System.Windows.Forms.GroupBox()
        Me._classicNoneRadio = New System.Windows.Forms.RadioButton()
        Me._classicReadRadio = New System.Windows.Forms.RadioButton()
        Me._classicWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtyOne = New System.Windows.Forms.Label()
        Me._groupBoxThirtyEight = New System.Windows.Forms.GroupBox()
        Me._alternativeNoneRadio = New System.Windows.Forms.RadioButton()
        Me._alternativeReadRadio = New System.Windows.Forms.RadioButton()
        Me.rbAlternativeschreibend = New System.Windows.Forms.RadioButton()
        Me._labelThirtyTwo = New System.Windows.Forms.Label()
        Me._groupBoxThirtyNine = New System.Windows.Forms.GroupBox()
        Me._documentsNoneRadio = New System.Windows.Forms.RadioButton()
        Me._documentsReadRadio = New System.Windows.Forms.RadioButton()
        Me._documentsWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirtyThree = New System.Windows.Forms.Label()
        Me._groupBoxFourtyTwo = New System.Windows.Forms.GroupBox()
        Me._signatureCopyNoneRadio = New System.Windows.Forms.RadioButton()
        Me._signatureCopyReadRadio = New System.Windows.Forms.RadioButton()
        Me._signatureCopyWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelFiftyThree = New System.Windows.Forms.Label()
        Me._groupBoxFourtyThree = New System.Windows.Forms.GroupBox()
        Me._dataExportNoneRadio = New System.Windows.Forms.RadioButton()
        Me._dataExportReadRadio = New System.Windows.Forms.RadioButton()
        Me._dataExportWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelFiftyFour = New System.Windows.Forms.Label()
        Me._groupBoxFifty = New System.Windows.Forms.GroupBox()
        Me._companyNoneRadio = New System.Windows.Forms.RadioButton()
        Me._companyReadRadio = New System.Windows.Forms.RadioButton()
        Me._companyWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelThirteen = New System.Windows.Forms.Label()
        Me._groupBoxFiftyOne = New System.Windows.Forms.GroupBox()
        Me._signatureEditorNoneRadio = New System.Windows.Forms.RadioButton()
        Me._signatureEditorReadRadio = New System.Windows.Forms.RadioButton()
        Me._signatureEditorWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSixty = New System.Windows.Forms.Label()
        Me._groupBoxFiftyTwo = New System.Windows.Forms.GroupBox()
        Me._hazardEditorNoneRadio = New System.Windows.Forms.RadioButton()
        Me._hazardEditorReadRadio = New System.Windows.Forms.RadioButton()
        Me._hazardEditorWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSixtyOne = New System.Windows.Forms.Label()
        Me._groupBoxTwenty = New System.Windows.Forms.GroupBox()
        Me._documentManagementNoneRadio = New System.Windows.Forms.RadioButton()
        Me._documentManagementReadRadio = New System.Windows.Forms.RadioButton()
        Me._documentManagementWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwentyThree = New System.Windows.Forms.Label()
        Me._groupBoxTwentyOne = New System.Windows.Forms.GroupBox()
        Me._suitabilityNoneRadio = New System.Windows.Forms.RadioButton()
        Me._suitabilityReadRadio = New System.Windows.Forms.RadioButton()
        Me._suitabilityWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwentyFour = New System.Windows.Forms.Label()
        Me._groupBoxTwentyFour = New System.Windows.Forms.GroupBox()
        Me._ownGroupNoneRadio = New System.Windows.Forms.RadioButton()
        Me._ownGroupReadRadio = New System.Windows.Forms.RadioButton()
        Me._ownGroupWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwentySeven = New System.Windows.Forms.Label()
        Me._groupBoxTwentyFive = New System.Windows.Forms.GroupBox()
        Me._firstOwnGroupNoneRadio = New System.Windows.Forms.RadioButton()
        Me._firstOwnGroupReadRadio = New System.Windows.Forms.RadioButton()
        Me._firstOwnGroupWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwentyEight = New System.Windows.Forms.Label()
        Me._groupBoxTwentySix = New System.Windows.Forms.GroupBox()
        Me._hazardQuantityNoneRadio = New System.Windows.Forms.RadioButton()
        Me._hazardQuantityReadRadio = New System.Windows.Forms.RadioButton()
        Me._hazardQuantityWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwentyNine = New System.Windows.Forms.Label()
        Me._labelThirty = New System.Windows.Forms.Label()
        Me._labelFiftyOne = New System.Windows.Forms.Label()
        Me._labelFiftyFive = New System.Windows.Forms.Label()
        Me._labelFiftySeven = New System.Windows.Forms.Label()
        Me._checkDbAdmin = New System.Windows.Forms.CheckBox()
        Me._checkDbUserAdmin = New System.Windows.Forms.CheckBox()
        Me._groupBoxTwentySeven = New System.Windows.Forms.GroupBox()
        Me._groupBoxTen = New System.Windows.Forms.GroupBox()
        Me._labelFiftyEight = New System.Windows.Forms.Label()
        Me._panelOne = New System.Windows.Forms.Panel()
        Me._pictureF1 = New System.Windows.Forms.PictureBox()
        Me._groupBoxFourty = New System.Windows.Forms.GroupBox()
        Me._masterQualificationNoneRadio = New System.Windows.Forms.RadioButton()
        Me._masterQualificationReadRadio = New System.Windows.Forms.RadioButton()
        Me._masterQualificationWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelOne = New System.Windows.Forms.Label()
        Me._groupBoxFourtyFour = New System.Windows.Forms.GroupBox()
        Me._masterUnverifiedNoneRadio = New System.Windows.Forms.RadioButton()
        Me._masterUnverifiedReadRadio = New System.Windows.Forms.RadioButton()
        Me._masterUnverifiedWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelFiftyNine = New System.Windows.Forms.Label()
        Me._groupBoxFourtyFive = New System.Windows.Forms.GroupBox()
        Me._advanceWarningNoneRadio = New System.Windows.Forms.RadioButton()
        Me._advanceWarningReadRadio = New System.Windows.Forms.RadioButton()
        Me._advanceWarningWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSixtyTwo = New System.Windows.Forms.Label()
        Me._ownerCheck = New System.Windows.Forms.CheckBox()
        Me._writeDbButton = New System.Windows.Forms.Button()
        Me._readDbButton = New System.Windows.Forms.Button()
        Me._noneDbButton = New System.Windows.Forms.Button()
        Me._writeStammButton = New System.Windows.Forms.Button()
        Me._readStammButton = New System.Windows.Forms.Button()
        Me._noneStammButton = New System.Windows.Forms.Button()
        Me._readAsmButton = New System.Windows.Forms.Button()
        Me._noneAsmButton = New System.Windows.Forms.Button()
        Me._writeAsmButton = New System.Windows.Forms.Button()
        Me._readGbButton = New System.Windows.Forms.Button()
        Me._noneGbButton = New System.Windows.Forms.Button()
        Me._writeGbButton = New System.Windows.Forms.Button()
        Me._readSnsButton = New System.Windows.Forms.Button()
        Me._noneSnsButton = New System.Windows.Forms.Button()
        Me._writeSnsButton = New System.Windows.Forms.Button()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me._groupBoxFourtyOne = New System.Windows.Forms.GroupBox()
        Me._cardNoneRadio = New System.Windows.Forms.RadioButton()
        Me._cardReadRadio = New System.Windows.Forms.RadioButton()
        Me._cardWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelFiftyTwo = New System.Windows.Forms.Label()
        Me._labelSixtySeven = New System.Windows.Forms.Label()
        Me._tabPageFive = New System.Windows.Forms.TabPage()
        Me._treeRightsView = New Wegweiser.Baumanzeige()
        Me._rightsGroup = New System.Windows.Forms.GroupBox()
        Me._orgStructureLabel = New System.Windows.Forms.Label()
        Me._labelSixtyEight = New System.Windows.Forms.Label()
        Me._labelSeventy = New System.Windows.Forms.Label()
        Me._labelSixtyNine = New System.Windows.Forms.Label()
        Me._labelFiftySix = New System.Windows.Forms.Label()
        Me._resetNoneButton = New System.Windows.Forms.Button()
        Me._resetReadButton = New System.Windows.Forms.Button()
        Me._resetWriteButton = New System.Windows.Forms.Button()
        Me._groupBoxTwentyTwo = New System.Windows.Forms.GroupBox()
        Me._sgpNoneRadio = New System.Windows.Forms.RadioButton()
        Me._sgpReadRadio = New System.Windows.Forms.RadioButton()
        Me._sgpWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwentyFive = New System.Windows.Forms.Label()
        Me._cameraPicture = New System.Windows.Forms.PictureBox()
        Me._toolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me._groupBoxFourtyEight = New System.Windows.Forms.GroupBox()
        Me._funkQualificationNoneRadio = New System.Windows.Forms.RadioButton()
        Me._funkQualificationReadRadio = New System.Windows.Forms.RadioButton()
        Me._funkQualificationWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventyOne = New System.Windows.Forms.Label()
        Me._groupBoxFourtyNine = New System.Windows.Forms.GroupBox()
        Me._funkUnverifiedNoneRadio = New System.Windows.Forms.RadioButton()
        Me._funkUnverifiedReadRadio = New System.Windows.Forms.RadioButton()
        Me._funkUnverifiedWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventyTwo = New System.Windows.Forms.Label()
        Me._groupBoxFiftyThree = New System.Windows.Forms.GroupBox()
        Me._funkDeploymentNoneRadio = New System.Windows.Forms.RadioButton()
        Me._funkDeploymentReadRadio = New System.Windows.Forms.RadioButton()
        Me._funkDeploymentWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventyThree = New System.Windows.Forms.Label()
        Me._companyGroup = New System.Windows.Forms.GroupBox()
        Me._mainNoneRadio = New System.Windows.Forms.RadioButton()
        Me._mainReadRadio = New System.Windows.Forms.RadioButton()
        Me._mainWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwo = New System.Windows.Forms.Label()
        Me._staffGroup = New System.Windows.Forms.GroupBox()
        Me._staffNoneRadio = New System.Windows.Forms.RadioButton()
        Me._staffReadRadio = New System.Windows.Forms.RadioButton()
        Me._staffWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelFive = New System.Windows.Forms.Label()
        Me._groupBoxFourtySeven = New System.Windows.Forms.GroupBox()
        Me._seldario3NoneRadio = New System.Windows.Forms.RadioButton()
        Me._seldario3ReadRadio = New System.Windows.Forms.RadioButton()
        Me._seldario3WriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSixtySix = New System.Windows.Forms.Label()
        Me._groupBoxFiftyFour = New System.Windows.Forms.GroupBox()
        Me._classic20NoneRadio = New System.Windows.Forms.RadioButton()
        Me._classic20ReadRadio = New System.Windows.Forms.RadioButton()
        Me._classic20WriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventyFour = New System.Windows.Forms.Label()
        Me._groupBoxFiftyFive = New System.Windows.Forms.GroupBox()
        Me._cloudNoneRadio = New System.Windows.Forms.RadioButton()
        Me._cloudReadRadio = New System.Windows.Forms.RadioButton()
        Me._cloudWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventyFive = New System.Windows.Forms.Label()
        Me._groupBoxFiftySeven = New System.Windows.Forms.GroupBox()
        Me._mobileNoneRadio = New System.Windows.Forms.RadioButton()
        Me._mobileReadRadio = New System.Windows.Forms.RadioButton()
        Me._mobileWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventySeven = New System.Windows.Forms.Label()
        Me._groupBoxFiftySix = New System.Windows.Forms.GroupBox()
        Me._radioButtonOne = New System.Windows.Forms.RadioButton()
        Me._radioButtonTwo = New System.Windows.Forms.RadioButton()
        Me._radioButtonThree = New System.Windows.Forms.RadioButton()
        Me._labelSeventySix = New System.Windows.Forms.Label()
        Me._groupBoxFiftyEight = New System.Windows.Forms.GroupBox()
        Me._advanceNoneRadio = New System.Windows.Forms.RadioButton()
        Me._advanceReadRadio = New System.Windows.Forms.RadioButton()
        Me._advanceWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventyEight = New System.Windows.Forms.Label()
        Me._groupBoxFourtySix = New System.Windows.Forms.GroupBox()
        Me._noticeNoneRadio = New System.Windows.Forms.RadioButton()
        Me._noticeReadRadio = New System.Windows.Forms.RadioButton()
        Me._noticeWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSixtyThree = New System.Windows.Forms.Label()
        Me._groupBoxFiftyNine = New System.Windows.Forms.GroupBox()
        Me._mobileGNoneRadio = New System.Windows.Forms.RadioButton()
        Me._mobileGReadRadio = New System.Windows.Forms.RadioButton()
        Me._mobileGWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelSeventyNine = New System.Windows.Forms.Label()
        Me._groupBoxTwentyThree = New System.Windows.Forms.GroupBox()
        Me._accidentNoneRadio = New System.Windows.Forms.RadioButton()
        Me._accidentReadRadio = New System.Windows.Forms.RadioButton()
        Me._accidentWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelTwentySix = New System.Windows.Forms.Label()
        Me._labelEighty = New System.Windows.Forms.Label()
        Me._labelEightyOne = New System.Windows.Forms.Label()
        Me._labelEightyTwo = New System.Windows.Forms.Label()
        Me._labelEightyThree = New System.Windows.Forms.Label()
        Me._labelEightyFive = New System.Windows.Forms.Label()
        Me._labelEightyFour = New System.Windows.Forms.Label()
        Me._groupBoxSixty = New System.Windows.Forms.GroupBox()
        Me._module20NoneRadio = New System.Windows.Forms.RadioButton()
        Me._module20ReadRadio = New System.Windows.Forms.RadioButton()
        Me._module20WriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelEightySix = New System.Windows.Forms.Label()
        Me._groupBoxArmExam = New System.Windows.Forms.GroupBox()
        Me._armExamNoneRadio = New System.Windows.Forms.RadioButton()
        Me._armExamReadRadio = New System.Windows.Forms.RadioButton()
        Me.rbArbmPruefschreibend = New System.Windows.Forms.RadioButton()
        Me._labelEightySeven = New System.Windows.Forms.Label()
        Me._asteriskLabel = New System.Windows.Forms.Label()
        Me._groupBoxPsaExam = New System.Windows.Forms.GroupBox()
        Me._psaExamNoneRadio = New System.Windows.Forms.RadioButton()
        Me._psaExamReadRadio = New System.Windows.Forms.RadioButton()
        Me._psaExamWriteRadio = New System.Windows.Forms.RadioButton()
        Me._labelEightyEight = New System.Windows.Forms.Label()
        Me._labelEightyNine = New System.Windows.Forms.Label()
        Me._labelNinety = New System.Windows.Forms.Label()
        Me._labelNinetyOne = New System.Windows.Forms.Label()
        Me._labelNinetyTwo = New System.Windows.Forms.Label()
        Me._labelNinetyThree = New System.Windows.Forms.Label()
        Dim Flaechen(4) As System.Windows.Forms.FlowLayoutPanel
        Dim Knoepfe As New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        Me._panelOne.Dock = System.Windows.Forms.DockStyle.Top
        Me._panelOne.Height = 56
        Me._panelOne.Name = "Panel1"
        Me._titleLabel.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold)
        Me._titleLabel.Location = New System.Drawing.Point(12, 8)
        Me._titleLabel.Size = New System.Drawing.Size(600, 22)
        Me._titleLabel.Name = "JvLblTtl1"
        Me._navigationCombo.Location = New System.Drawing.Point(12, 28)
        Me._navigationCombo.Size = New System.Drawing.Size(420, 26)
        Me._navigationCombo.Name = "JvCboNavII1"
        Me._cameraPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._cameraPicture.Location = New System.Drawing.Point(800, 14)
        Me._cameraPicture.Size = New System.Drawing.Size(28, 28)
        Me._cameraPicture.Name = "picCam"
        Me._pictureF1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._pictureF1.Location = New System.Drawing.Point(836, 14)
        Me._pictureF1.Size = New System.Drawing.Size(28, 28)
        Me._pictureF1.Name = "picF1"
        Me._panelOne.Controls.Add(Me._titleLabel)
        Me._panelOne.Controls.Add(Me._navigationCombo)
        Me._panelOne.Controls.Add(Me._cameraPicture)
        Me._panelOne.Controls.Add(Me._pictureF1)
        Me._kindTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me._kindTabs.Name = "TabControl1"
        Me._tabPageOne.Text = "Stammdaten"
        Me._tabPageOne.Name = "tabPageOne"
        Me._kindTabs.TabPages.Add(Me._tabPageOne)
        Flaechen(0) = New System.Windows.Forms.FlowLayoutPanel()
        Flaechen(0).Dock = System.Windows.Forms.DockStyle.Fill
        Flaechen(0).AutoScroll = True
        Me._tabPageOne.Controls.Add(Flaechen(0))
        Me._tabPageTwo.Text = "Personal"
        Me._tabPageTwo.Name = "tabPageTwo"
        Me._kindTabs.TabPages.Add(Me._tabPageTwo)
        Flaechen(1) = New System.Windows.Forms.FlowLayoutPanel()
        Flaechen(1).Dock = System.Windows.Forms.DockStyle.Fill
        Flaechen(1).AutoScroll = True
        Me._tabPageTwo.Controls.Add(Flaechen(1))
        Me._tabPageFour.Text = "Dokumente"
        Me._tabPageFour.Name = "tabPageFour"
        Me._kindTabs.TabPages.Add(Me._tabPageFour)
        Flaechen(2) = New System.Windows.Forms.FlowLayoutPanel()
        Flaechen(2).Dock = System.Windows.Forms.DockStyle.Fill
        Flaechen(2).AutoScroll = True
        Me._tabPageFour.Controls.Add(Flaechen(2))
        Me.TabPage3.Text = "Gefährdungen und SiGePlan"
        Me.TabPage3.Name = "TabPage3"
        Me._kindTabs.TabPages.Add(Me.TabPage3)
        Flaechen(3) = New System.Windows.Forms.FlowLayoutPanel()
        Flaechen(3).Dock = System.Windows.Forms.DockStyle.Fill
        Flaechen(3).AutoScroll = True
        Me.TabPage3.Controls.Add(Flaechen(3))
        Me._tabPageFive.Text = "Organisation"
        Me._tabPageFive.Name = "tabPageFive"
        Me._kindTabs.TabPages.Add(Me._tabPageFive)
        Flaechen(4) = New System.Windows.Forms.FlowLayoutPanel()
        Flaechen(4).Dock = System.Windows.Forms.DockStyle.Fill
        Flaechen(4).AutoScroll = True
        Me._tabPageFive.Controls.Add(Flaechen(4))
        Me._employeeGroup.Size = New System.Drawing.Size(400, 44)
        Me._employeeGroup.Name = "employeeGroup"
        Me._employeeGroup.TabStop = False
        Me._labelFour.Location = New System.Drawing.Point(6, 18)
        Me._labelFour.Size = New System.Drawing.Size(170, 20)
        Me._labelFour.Name = "labelFour"
        Me._employeeGroup.Controls.Add(Me._labelFour)
        Me._employeeNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._employeeNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._employeeNoneRadio.Text = "kein"
        Me._employeeNoneRadio.Name = "employeeNoneRadio"
        Me._employeeGroup.Controls.Add(Me._employeeNoneRadio)
        Me._employeeReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._employeeReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._employeeReadRadio.Text = "lesen"
        Me._employeeReadRadio.Name = "employeeReadRadio"
        Me._employeeGroup.Controls.Add(Me._employeeReadRadio)
        Me._employeeWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._employeeWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._employeeWriteRadio.Text = "schreiben"
        Me._employeeWriteRadio.Name = "employeeWriteRadio"
        Me._employeeGroup.Controls.Add(Me._employeeWriteRadio)
        Flaechen(0).Controls.Add(Me._employeeGroup)
        Me._subcontractorGroup.Size = New System.Drawing.Size(400, 44)
        Me._subcontractorGroup.Name = "subcontractorGroup"
        Me._subcontractorGroup.TabStop = False
        Me._labelSix.Location = New System.Drawing.Point(6, 18)
        Me._labelSix.Size = New System.Drawing.Size(170, 20)
        Me._labelSix.Name = "labelSix"
        Me._subcontractorGroup.Controls.Add(Me._labelSix)
        Me._subcontractorNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._subcontractorNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._subcontractorNoneRadio.Text = "kein"
        Me._subcontractorNoneRadio.Name = "subcontractorNoneRadio"
        Me._subcontractorGroup.Controls.Add(Me._subcontractorNoneRadio)
        Me._subcontractorReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._subcontractorReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._subcontractorReadRadio.Text = "lesen"
        Me._subcontractorReadRadio.Name = "subcontractorReadRadio"
        Me._subcontractorGroup.Controls.Add(Me._subcontractorReadRadio)
        Me._subcontractorWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._subcontractorWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._subcontractorWriteRadio.Text = "schreiben"
        Me._subcontractorWriteRadio.Name = "subcontractorWriteRadio"
        Me._subcontractorGroup.Controls.Add(Me._subcontractorWriteRadio)
        Flaechen(0).Controls.Add(Me._subcontractorGroup)
        Me._psaGroup.Size = New System.Drawing.Size(400, 44)
        Me._psaGroup.Name = "psaGroup"
        Me._psaGroup.TabStop = False
        Me._labelSeven.Location = New System.Drawing.Point(6, 18)
        Me._labelSeven.Size = New System.Drawing.Size(170, 20)
        Me._labelSeven.Name = "labelSeven"
        Me._psaGroup.Controls.Add(Me._labelSeven)
        Me._psaNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._psaNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._psaNoneRadio.Text = "kein"
        Me._psaNoneRadio.Name = "psaNoneRadio"
        Me._psaGroup.Controls.Add(Me._psaNoneRadio)
        Me._psaReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._psaReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._psaReadRadio.Text = "lesen"
        Me._psaReadRadio.Name = "psaReadRadio"
        Me._psaGroup.Controls.Add(Me._psaReadRadio)
        Me._psaWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._psaWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._psaWriteRadio.Text = "schreiben"
        Me._psaWriteRadio.Name = "psaWriteRadio"
        Me._psaGroup.Controls.Add(Me._psaWriteRadio)
        Flaechen(0).Controls.Add(Me._psaGroup)
        Me._workEquipmentGroup.Size = New System.Drawing.Size(400, 44)
        Me._workEquipmentGroup.Name = "workEquipmentGroup"
        Me._workEquipmentGroup.TabStop = False
        Me._labelEight.Location = New System.Drawing.Point(6, 18)
        Me._labelEight.Size = New System.Drawing.Size(170, 20)
        Me._labelEight.Name = "labelEight"
        Me._workEquipmentGroup.Controls.Add(Me._labelEight)
        Me._workEquipmentNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._workEquipmentNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._workEquipmentNoneRadio.Text = "kein"
        Me._workEquipmentNoneRadio.Name = "workEquipmentNoneRadio"
        Me._workEquipmentGroup.Controls.Add(Me._workEquipmentNoneRadio)
        Me._workEquipmentReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._workEquipmentReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._workEquipmentReadRadio.Text = "lesen"
        Me._workEquipmentReadRadio.Name = "workEquipmentReadRadio"
        Me._workEquipmentGroup.Controls.Add(Me._workEquipmentReadRadio)
        Me._workEquipmentWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._workEquipmentWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._workEquipmentWriteRadio.Text = "schreiben"
        Me._workEquipmentWriteRadio.Name = "workEquipmentWriteRadio"
        Me._workEquipmentGroup.Controls.Add(Me._workEquipmentWriteRadio)
        Flaechen(0).Controls.Add(Me._workEquipmentGroup)
        Me._hazardousSubstancesGroup.Size = New System.Drawing.Size(400, 44)
        Me._hazardousSubstancesGroup.Name = "hazardousSubstancesGroup"
        Me._hazardousSubstancesGroup.TabStop = False
        Me._labelNine.Location = New System.Drawing.Point(6, 18)
        Me._labelNine.Size = New System.Drawing.Size(170, 20)
        Me._labelNine.Name = "labelNine"
        Me._hazardousSubstancesGroup.Controls.Add(Me._labelNine)
        Me._hazardousSubstancesNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._hazardousSubstancesNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardousSubstancesNoneRadio.Text = "kein"
        Me._hazardousSubstancesNoneRadio.Name = "hazardousSubstancesNoneRadio"
        Me._hazardousSubstancesGroup.Controls.Add(Me._hazardousSubstancesNoneRadio)
        Me._hazardousSubstancesReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._hazardousSubstancesReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardousSubstancesReadRadio.Text = "lesen"
        Me._hazardousSubstancesReadRadio.Name = "hazardousSubstancesReadRadio"
        Me._hazardousSubstancesGroup.Controls.Add(Me._hazardousSubstancesReadRadio)
        Me._hazardousSubstancesWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._hazardousSubstancesWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardousSubstancesWriteRadio.Text = "schreiben"
        Me._hazardousSubstancesWriteRadio.Name = "hazardousSubstancesWriteRadio"
        Me._hazardousSubstancesGroup.Controls.Add(Me._hazardousSubstancesWriteRadio)
        Flaechen(0).Controls.Add(Me._hazardousSubstancesGroup)
        Me._documentationGroup.Size = New System.Drawing.Size(400, 44)
        Me._documentationGroup.Name = "documentationGroup"
        Me._documentationGroup.TabStop = False
        Me._labelTen.Location = New System.Drawing.Point(6, 18)
        Me._labelTen.Size = New System.Drawing.Size(170, 20)
        Me._labelTen.Name = "labelTen"
        Me._documentationGroup.Controls.Add(Me._labelTen)
        Me._documentationNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._documentationNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentationNoneRadio.Text = "kein"
        Me._documentationNoneRadio.Name = "documentationNoneRadio"
        Me._documentationGroup.Controls.Add(Me._documentationNoneRadio)
        Me._documentationReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._documentationReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentationReadRadio.Text = "lesen"
        Me._documentationReadRadio.Name = "documentationReadRadio"
        Me._documentationGroup.Controls.Add(Me._documentationReadRadio)
        Me._documentationWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._documentationWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentationWriteRadio.Text = "schreiben"
        Me._documentationWriteRadio.Name = "documentationWriteRadio"
        Me._documentationGroup.Controls.Add(Me._documentationWriteRadio)
        Flaechen(0).Controls.Add(Me._documentationGroup)
        Me._constructionSitesGroup.Size = New System.Drawing.Size(400, 44)
        Me._constructionSitesGroup.Name = "constructionSitesGroup"
        Me._constructionSitesGroup.TabStop = False
        Me._labelEleven.Location = New System.Drawing.Point(6, 18)
        Me._labelEleven.Size = New System.Drawing.Size(170, 20)
        Me._labelEleven.Name = "labelEleven"
        Me._constructionSitesGroup.Controls.Add(Me._labelEleven)
        Me._constructionSitesNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._constructionSitesNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._constructionSitesNoneRadio.Text = "kein"
        Me._constructionSitesNoneRadio.Name = "constructionSitesNoneRadio"
        Me._constructionSitesGroup.Controls.Add(Me._constructionSitesNoneRadio)
        Me._constructionSitesReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._constructionSitesReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._constructionSitesReadRadio.Text = "lesen"
        Me._constructionSitesReadRadio.Name = "constructionSitesReadRadio"
        Me._constructionSitesGroup.Controls.Add(Me._constructionSitesReadRadio)
        Me._constructionSitesWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._constructionSitesWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._constructionSitesWriteRadio.Text = "schreiben"
        Me._constructionSitesWriteRadio.Name = "constructionSitesWriteRadio"
        Me._constructionSitesGroup.Controls.Add(Me._constructionSitesWriteRadio)
        Flaechen(0).Controls.Add(Me._constructionSitesGroup)
        Me._objectsGroup.Size = New System.Drawing.Size(400, 44)
        Me._objectsGroup.Name = "objectsGroup"
        Me._objectsGroup.TabStop = False
        Me._labelTwelve.Location = New System.Drawing.Point(6, 18)
        Me._labelTwelve.Size = New System.Drawing.Size(170, 20)
        Me._labelTwelve.Name = "labelTwelve"
        Me._objectsGroup.Controls.Add(Me._labelTwelve)
        Me._objectsNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._objectsNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._objectsNoneRadio.Text = "kein"
        Me._objectsNoneRadio.Name = "objectsNoneRadio"
        Me._objectsGroup.Controls.Add(Me._objectsNoneRadio)
        Me._objectsReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._objectsReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._objectsReadRadio.Text = "lesen"
        Me._objectsReadRadio.Name = "objectsReadRadio"
        Me._objectsGroup.Controls.Add(Me._objectsReadRadio)
        Me._objectsWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._objectsWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._objectsWriteRadio.Text = "schreiben"
        Me._objectsWriteRadio.Name = "objectsWriteRadio"
        Me._objectsGroup.Controls.Add(Me._objectsWriteRadio)
        Flaechen(0).Controls.Add(Me._objectsGroup)
        Me._groupBoxEleven.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxEleven.Name = "groupBoxEleven"
        Me._groupBoxEleven.TabStop = False
        Me._labelFourteen.Location = New System.Drawing.Point(6, 18)
        Me._labelFourteen.Size = New System.Drawing.Size(170, 20)
        Me._labelFourteen.Name = "labelFourteen"
        Me._groupBoxEleven.Controls.Add(Me._labelFourteen)
        Me._radioButtonThirtyFive.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonThirtyFive.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonThirtyFive.Text = "kein"
        Me._radioButtonThirtyFive.Name = "radioButtonThirtyFive"
        Me._groupBoxEleven.Controls.Add(Me._radioButtonThirtyFive)
        Me._radioButtonThirtySix.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonThirtySix.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonThirtySix.Text = "lesen"
        Me._radioButtonThirtySix.Name = "radioButtonThirtySix"
        Me._groupBoxEleven.Controls.Add(Me._radioButtonThirtySix)
        Me._radioButtonThirtySeven.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonThirtySeven.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonThirtySeven.Text = "schreiben"
        Me._radioButtonThirtySeven.Name = "radioButtonThirtySeven"
        Me._groupBoxEleven.Controls.Add(Me._radioButtonThirtySeven)
        Flaechen(0).Controls.Add(Me._groupBoxEleven)
        Me._groupBoxTwelve.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwelve.Name = "groupBoxTwelve"
        Me._groupBoxTwelve.TabStop = False
        Me._labelFifteen.Location = New System.Drawing.Point(6, 18)
        Me._labelFifteen.Size = New System.Drawing.Size(170, 20)
        Me._labelFifteen.Name = "labelFifteen"
        Me._groupBoxTwelve.Controls.Add(Me._labelFifteen)
        Me._radioButtonThirtyEight.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonThirtyEight.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonThirtyEight.Text = "kein"
        Me._radioButtonThirtyEight.Name = "radioButtonThirtyEight"
        Me._groupBoxTwelve.Controls.Add(Me._radioButtonThirtyEight)
        Me._radioButtonThirtyNine.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonThirtyNine.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonThirtyNine.Text = "lesen"
        Me._radioButtonThirtyNine.Name = "radioButtonThirtyNine"
        Me._groupBoxTwelve.Controls.Add(Me._radioButtonThirtyNine)
        Me._radioButtonFourty.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonFourty.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFourty.Text = "schreiben"
        Me._radioButtonFourty.Name = "radioButtonFourty"
        Me._groupBoxTwelve.Controls.Add(Me._radioButtonFourty)
        Flaechen(0).Controls.Add(Me._groupBoxTwelve)
        Me._groupBoxThirteen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirteen.Name = "groupBoxThirteen"
        Me._groupBoxThirteen.TabStop = False
        Me._labelSixteen.Location = New System.Drawing.Point(6, 18)
        Me._labelSixteen.Size = New System.Drawing.Size(170, 20)
        Me._labelSixteen.Name = "labelSixteen"
        Me._groupBoxThirteen.Controls.Add(Me._labelSixteen)
        Me._radioButtonFortyOne.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonFortyOne.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFortyOne.Text = "kein"
        Me._radioButtonFortyOne.Name = "radioButtonFortyOne"
        Me._groupBoxThirteen.Controls.Add(Me._radioButtonFortyOne)
        Me._radioButtonFortyTwo.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonFortyTwo.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFortyTwo.Text = "lesen"
        Me._radioButtonFortyTwo.Name = "radioButtonFortyTwo"
        Me._groupBoxThirteen.Controls.Add(Me._radioButtonFortyTwo)
        Me._radioButtonFortyThree.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonFortyThree.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFortyThree.Text = "schreiben"
        Me._radioButtonFortyThree.Name = "radioButtonFortyThree"
        Me._groupBoxThirteen.Controls.Add(Me._radioButtonFortyThree)
        Flaechen(0).Controls.Add(Me._groupBoxThirteen)
        Me._groupBoxFourteen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourteen.Name = "groupBoxFourteen"
        Me._groupBoxFourteen.TabStop = False
        Me._labelSeventeen.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventeen.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventeen.Name = "labelSeventeen"
        Me._groupBoxFourteen.Controls.Add(Me._labelSeventeen)
        Me._radioButtonFortyFour.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonFortyFour.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFortyFour.Text = "kein"
        Me._radioButtonFortyFour.Name = "radioButtonFortyFour"
        Me._groupBoxFourteen.Controls.Add(Me._radioButtonFortyFour)
        Me._radioButtonFortyFive.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonFortyFive.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFortyFive.Text = "lesen"
        Me._radioButtonFortyFive.Name = "radioButtonFortyFive"
        Me._groupBoxFourteen.Controls.Add(Me._radioButtonFortyFive)
        Me._radioButtonFortySix.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonFortySix.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFortySix.Text = "schreiben"
        Me._radioButtonFortySix.Name = "radioButtonFortySix"
        Me._groupBoxFourteen.Controls.Add(Me._radioButtonFortySix)
        Flaechen(0).Controls.Add(Me._groupBoxFourteen)
        Me._groupBoxFifteen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFifteen.Name = "groupBoxFifteen"
        Me._groupBoxFifteen.TabStop = False
        Me._labelEighteen.Location = New System.Drawing.Point(6, 18)
        Me._labelEighteen.Size = New System.Drawing.Size(170, 20)
        Me._labelEighteen.Name = "labelEighteen"
        Me._groupBoxFifteen.Controls.Add(Me._labelEighteen)
        Me._radioButtonFortyNine.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonFortyNine.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFortyNine.Text = "kein"
        Me._radioButtonFortyNine.Name = "radioButtonFortyNine"
        Me._groupBoxFifteen.Controls.Add(Me._radioButtonFortyNine)
        Me._radioButtonFifty.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonFifty.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFifty.Text = "lesen"
        Me._radioButtonFifty.Name = "radioButtonFifty"
        Me._groupBoxFifteen.Controls.Add(Me._radioButtonFifty)
        Me._radioButtonFiftyOne.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonFiftyOne.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftyOne.Text = "schreiben"
        Me._radioButtonFiftyOne.Name = "radioButtonFiftyOne"
        Me._groupBoxFifteen.Controls.Add(Me._radioButtonFiftyOne)
        Flaechen(0).Controls.Add(Me._groupBoxFifteen)
        Me._groupBoxSixteen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxSixteen.Name = "groupBoxSixteen"
        Me._groupBoxSixteen.TabStop = False
        Me._labelNineteen.Location = New System.Drawing.Point(6, 18)
        Me._labelNineteen.Size = New System.Drawing.Size(170, 20)
        Me._labelNineteen.Name = "labelNineteen"
        Me._groupBoxSixteen.Controls.Add(Me._labelNineteen)
        Me._radioButtonFiftyTwo.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonFiftyTwo.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftyTwo.Text = "kein"
        Me._radioButtonFiftyTwo.Name = "radioButtonFiftyTwo"
        Me._groupBoxSixteen.Controls.Add(Me._radioButtonFiftyTwo)
        Me._radioButtonFiftyThree.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonFiftyThree.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftyThree.Text = "lesen"
        Me._radioButtonFiftyThree.Name = "radioButtonFiftyThree"
        Me._groupBoxSixteen.Controls.Add(Me._radioButtonFiftyThree)
        Me._radioButtonFiftyFour.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonFiftyFour.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftyFour.Text = "schreiben"
        Me._radioButtonFiftyFour.Name = "radioButtonFiftyFour"
        Me._groupBoxSixteen.Controls.Add(Me._radioButtonFiftyFour)
        Flaechen(0).Controls.Add(Me._groupBoxSixteen)
        Me._groupBoxSeventeen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxSeventeen.Name = "groupBoxSeventeen"
        Me._groupBoxSeventeen.TabStop = False
        Me._labelTwenty.Location = New System.Drawing.Point(6, 18)
        Me._labelTwenty.Size = New System.Drawing.Size(170, 20)
        Me._labelTwenty.Name = "labelTwenty"
        Me._groupBoxSeventeen.Controls.Add(Me._labelTwenty)
        Me._radioButtonFiftyFive.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonFiftyFive.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftyFive.Text = "kein"
        Me._radioButtonFiftyFive.Name = "radioButtonFiftyFive"
        Me._groupBoxSeventeen.Controls.Add(Me._radioButtonFiftyFive)
        Me._radioButtonFiftySix.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonFiftySix.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftySix.Text = "lesen"
        Me._radioButtonFiftySix.Name = "radioButtonFiftySix"
        Me._groupBoxSeventeen.Controls.Add(Me._radioButtonFiftySix)
        Me._radioButtonFiftySeven.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonFiftySeven.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftySeven.Text = "schreiben"
        Me._radioButtonFiftySeven.Name = "radioButtonFiftySeven"
        Me._groupBoxSeventeen.Controls.Add(Me._radioButtonFiftySeven)
        Flaechen(0).Controls.Add(Me._groupBoxSeventeen)
        Me._groupBoxEighteen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxEighteen.Name = "groupBoxEighteen"
        Me._groupBoxEighteen.TabStop = False
        Me._labelTwentyOne.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentyOne.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentyOne.Name = "labelTwentyOne"
        Me._groupBoxEighteen.Controls.Add(Me._labelTwentyOne)
        Me._radioButtonFiftyEight.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonFiftyEight.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftyEight.Text = "kein"
        Me._radioButtonFiftyEight.Name = "radioButtonFiftyEight"
        Me._groupBoxEighteen.Controls.Add(Me._radioButtonFiftyEight)
        Me._radioButtonFiftyNine.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonFiftyNine.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonFiftyNine.Text = "lesen"
        Me._radioButtonFiftyNine.Name = "radioButtonFiftyNine"
        Me._groupBoxEighteen.Controls.Add(Me._radioButtonFiftyNine)
        Me._radioButtonSixty.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonSixty.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonSixty.Text = "schreiben"
        Me._radioButtonSixty.Name = "radioButtonSixty"
        Me._groupBoxEighteen.Controls.Add(Me._radioButtonSixty)
        Flaechen(0).Controls.Add(Me._groupBoxEighteen)
        Me._groupBoxNineteen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxNineteen.Name = "groupBoxNineteen"
        Me._groupBoxNineteen.TabStop = False
        Me._labelTwentyTwo.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentyTwo.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentyTwo.Name = "labelTwentyTwo"
        Me._groupBoxNineteen.Controls.Add(Me._labelTwentyTwo)
        Me._radioButtonSixtyOne.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonSixtyOne.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonSixtyOne.Text = "kein"
        Me._radioButtonSixtyOne.Name = "radioButtonSixtyOne"
        Me._groupBoxNineteen.Controls.Add(Me._radioButtonSixtyOne)
        Me._radioButtonSixtyTwo.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonSixtyTwo.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonSixtyTwo.Text = "lesen"
        Me._radioButtonSixtyTwo.Name = "radioButtonSixtyTwo"
        Me._groupBoxNineteen.Controls.Add(Me._radioButtonSixtyTwo)
        Me._radioButtonSixtyThree.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonSixtyThree.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonSixtyThree.Text = "schreiben"
        Me._radioButtonSixtyThree.Name = "radioButtonSixtyThree"
        Me._groupBoxNineteen.Controls.Add(Me._radioButtonSixtyThree)
        Flaechen(0).Controls.Add(Me._groupBoxNineteen)
        Me._groupBoxEight.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxEight.Name = "groupBoxEight"
        Me._groupBoxEight.TabStop = False
        Me._labelFortyOne.Location = New System.Drawing.Point(6, 18)
        Me._labelFortyOne.Size = New System.Drawing.Size(170, 20)
        Me._labelFortyOne.Name = "labelFortyOne"
        Me._groupBoxEight.Controls.Add(Me._labelFortyOne)
        Me._radioButtonNinetyOne.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonNinetyOne.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetyOne.Text = "kein"
        Me._radioButtonNinetyOne.Name = "radioButtonNinetyOne"
        Me._groupBoxEight.Controls.Add(Me._radioButtonNinetyOne)
        Me._radioButtonNinetyTwo.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonNinetyTwo.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetyTwo.Text = "lesen"
        Me._radioButtonNinetyTwo.Name = "radioButtonNinetyTwo"
        Me._groupBoxEight.Controls.Add(Me._radioButtonNinetyTwo)
        Me._radioButtonNinetyThree.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonNinetyThree.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetyThree.Text = "schreiben"
        Me._radioButtonNinetyThree.Name = "radioButtonNinetyThree"
        Me._groupBoxEight.Controls.Add(Me._radioButtonNinetyThree)
        Flaechen(0).Controls.Add(Me._groupBoxEight)
        Me._groupBoxNine.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxNine.Name = "groupBoxNine"
        Me._groupBoxNine.TabStop = False
        Me._labelFortyTwo.Location = New System.Drawing.Point(6, 18)
        Me._labelFortyTwo.Size = New System.Drawing.Size(170, 20)
        Me._labelFortyTwo.Name = "labelFortyTwo"
        Me._groupBoxNine.Controls.Add(Me._labelFortyTwo)
        Me._radioButtonNinetyFour.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonNinetyFour.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetyFour.Text = "kein"
        Me._radioButtonNinetyFour.Name = "radioButtonNinetyFour"
        Me._groupBoxNine.Controls.Add(Me._radioButtonNinetyFour)
        Me._radioButtonNinetyFive.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonNinetyFive.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetyFive.Text = "lesen"
        Me._radioButtonNinetyFive.Name = "radioButtonNinetyFive"
        Me._groupBoxNine.Controls.Add(Me._radioButtonNinetyFive)
        Me._radioButtonNinetySix.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonNinetySix.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetySix.Text = "schreiben"
        Me._radioButtonNinetySix.Name = "radioButtonNinetySix"
        Me._groupBoxNine.Controls.Add(Me._radioButtonNinetySix)
        Flaechen(1).Controls.Add(Me._groupBoxNine)
        Me._groupBoxTwentyEight.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentyEight.Name = "groupBoxTwentyEight"
        Me._groupBoxTwentyEight.TabStop = False
        Me._labelFortyThree.Location = New System.Drawing.Point(6, 18)
        Me._labelFortyThree.Size = New System.Drawing.Size(170, 20)
        Me._labelFortyThree.Name = "labelFortyThree"
        Me._groupBoxTwentyEight.Controls.Add(Me._labelFortyThree)
        Me._radioButtonNinetySeven.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonNinetySeven.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetySeven.Text = "kein"
        Me._radioButtonNinetySeven.Name = "radioButtonNinetySeven"
        Me._groupBoxTwentyEight.Controls.Add(Me._radioButtonNinetySeven)
        Me._radioButtonNinetyEight.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonNinetyEight.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetyEight.Text = "lesen"
        Me._radioButtonNinetyEight.Name = "radioButtonNinetyEight"
        Me._groupBoxTwentyEight.Controls.Add(Me._radioButtonNinetyEight)
        Me._radioButtonNinetyNine.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonNinetyNine.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonNinetyNine.Text = "schreiben"
        Me._radioButtonNinetyNine.Name = "radioButtonNinetyNine"
        Me._groupBoxTwentyEight.Controls.Add(Me._radioButtonNinetyNine)
        Flaechen(1).Controls.Add(Me._groupBoxTwentyEight)
        Me._groupBoxTwentyNine.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentyNine.Name = "groupBoxTwentyNine"
        Me._groupBoxTwentyNine.TabStop = False
        Me._labelFortyFour.Location = New System.Drawing.Point(6, 18)
        Me._labelFortyFour.Size = New System.Drawing.Size(170, 20)
        Me._labelFortyFour.Name = "labelFortyFour"
        Me._groupBoxTwentyNine.Controls.Add(Me._labelFortyFour)
        Me._radioButtonHundred.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonHundred.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundred.Text = "kein"
        Me._radioButtonHundred.Name = "radioButtonHundred"
        Me._groupBoxTwentyNine.Controls.Add(Me._radioButtonHundred)
        Me._radioButtonHundredOne.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonHundredOne.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredOne.Text = "lesen"
        Me._radioButtonHundredOne.Name = "radioButtonHundredOne"
        Me._groupBoxTwentyNine.Controls.Add(Me._radioButtonHundredOne)
        Me._radioButtonHundredTwo.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonHundredTwo.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredTwo.Text = "schreiben"
        Me._radioButtonHundredTwo.Name = "radioButtonHundredTwo"
        Me._groupBoxTwentyNine.Controls.Add(Me._radioButtonHundredTwo)
        Flaechen(1).Controls.Add(Me._groupBoxTwentyNine)
        Me._groupBoxThirty.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirty.Name = "groupBoxThirty"
        Me._groupBoxThirty.TabStop = False
        Me._labelFortyFive.Location = New System.Drawing.Point(6, 18)
        Me._labelFortyFive.Size = New System.Drawing.Size(170, 20)
        Me._labelFortyFive.Name = "labelFortyFive"
        Me._groupBoxThirty.Controls.Add(Me._labelFortyFive)
        Me._radioButtonHundredThree.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonHundredThree.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredThree.Text = "kein"
        Me._radioButtonHundredThree.Name = "radioButtonHundredThree"
        Me._groupBoxThirty.Controls.Add(Me._radioButtonHundredThree)
        Me._radioButtonHundredFour.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonHundredFour.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredFour.Text = "lesen"
        Me._radioButtonHundredFour.Name = "radioButtonHundredFour"
        Me._groupBoxThirty.Controls.Add(Me._radioButtonHundredFour)
        Me._radioButtonHundredFive.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonHundredFive.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredFive.Text = "schreiben"
        Me._radioButtonHundredFive.Name = "radioButtonHundredFive"
        Me._groupBoxThirty.Controls.Add(Me._radioButtonHundredFive)
        Flaechen(1).Controls.Add(Me._groupBoxThirty)
        Me._groupBoxThirtyOne.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtyOne.Name = "groupBoxThirtyOne"
        Me._groupBoxThirtyOne.TabStop = False
        Me._labelFortySix.Location = New System.Drawing.Point(6, 18)
        Me._labelFortySix.Size = New System.Drawing.Size(170, 20)
        Me._labelFortySix.Name = "labelFortySix"
        Me._groupBoxThirtyOne.Controls.Add(Me._labelFortySix)
        Me._radioButtonHundredSix.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonHundredSix.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredSix.Text = "kein"
        Me._radioButtonHundredSix.Name = "radioButtonHundredSix"
        Me._groupBoxThirtyOne.Controls.Add(Me._radioButtonHundredSix)
        Me._radioButtonHundredSeven.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonHundredSeven.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredSeven.Text = "lesen"
        Me._radioButtonHundredSeven.Name = "radioButtonHundredSeven"
        Me._groupBoxThirtyOne.Controls.Add(Me._radioButtonHundredSeven)
        Me._radioButtonHundredEight.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonHundredEight.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredEight.Text = "schreiben"
        Me._radioButtonHundredEight.Name = "radioButtonHundredEight"
        Me._groupBoxThirtyOne.Controls.Add(Me._radioButtonHundredEight)
        Flaechen(1).Controls.Add(Me._groupBoxThirtyOne)
        Me._groupBoxThirtyTwo.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtyTwo.Name = "groupBoxThirtyTwo"
        Me._groupBoxThirtyTwo.TabStop = False
        Me._labelFortySeven.Location = New System.Drawing.Point(6, 18)
        Me._labelFortySeven.Size = New System.Drawing.Size(170, 20)
        Me._labelFortySeven.Name = "labelFortySeven"
        Me._groupBoxThirtyTwo.Controls.Add(Me._labelFortySeven)
        Me._radioButtonHundredNine.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonHundredNine.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredNine.Text = "kein"
        Me._radioButtonHundredNine.Name = "radioButtonHundredNine"
        Me._groupBoxThirtyTwo.Controls.Add(Me._radioButtonHundredNine)
        Me._radioButtonHundredTen.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonHundredTen.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredTen.Text = "lesen"
        Me._radioButtonHundredTen.Name = "radioButtonHundredTen"
        Me._groupBoxThirtyTwo.Controls.Add(Me._radioButtonHundredTen)
        Me._radioButtonHundredEleven.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonHundredEleven.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredEleven.Text = "schreiben"
        Me._radioButtonHundredEleven.Name = "radioButtonHundredEleven"
        Me._groupBoxThirtyTwo.Controls.Add(Me._radioButtonHundredEleven)
        Flaechen(1).Controls.Add(Me._groupBoxThirtyTwo)
        Me._groupBoxThirtyThree.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtyThree.Name = "groupBoxThirtyThree"
        Me._groupBoxThirtyThree.TabStop = False
        Me._labelFortyEight.Location = New System.Drawing.Point(6, 18)
        Me._labelFortyEight.Size = New System.Drawing.Size(170, 20)
        Me._labelFortyEight.Name = "labelFortyEight"
        Me._groupBoxThirtyThree.Controls.Add(Me._labelFortyEight)
        Me._radioButtonHundredTwelve.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonHundredTwelve.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredTwelve.Text = "kein"
        Me._radioButtonHundredTwelve.Name = "radioButtonHundredTwelve"
        Me._groupBoxThirtyThree.Controls.Add(Me._radioButtonHundredTwelve)
        Me._radioButtonHundredThirteen.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonHundredThirteen.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredThirteen.Text = "lesen"
        Me._radioButtonHundredThirteen.Name = "radioButtonHundredThirteen"
        Me._groupBoxThirtyThree.Controls.Add(Me._radioButtonHundredThirteen)
        Me._radioButtonHundredFourteen.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonHundredFourteen.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredFourteen.Text = "schreiben"
        Me._radioButtonHundredFourteen.Name = "radioButtonHundredFourteen"
        Me._groupBoxThirtyThree.Controls.Add(Me._radioButtonHundredFourteen)
        Flaechen(1).Controls.Add(Me._groupBoxThirtyThree)
        Me._groupBoxThirtyFour.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtyFour.Name = "groupBoxThirtyFour"
        Me._groupBoxThirtyFour.TabStop = False
        Me._labelFortyNine.Location = New System.Drawing.Point(6, 18)
        Me._labelFortyNine.Size = New System.Drawing.Size(170, 20)
        Me._labelFortyNine.Name = "labelFortyNine"
        Me._groupBoxThirtyFour.Controls.Add(Me._labelFortyNine)
        Me._radioButtonHundredFifteen.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonHundredFifteen.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredFifteen.Text = "kein"
        Me._radioButtonHundredFifteen.Name = "radioButtonHundredFifteen"
        Me._groupBoxThirtyFour.Controls.Add(Me._radioButtonHundredFifteen)
        Me._radioButtonHundredSixteen.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonHundredSixteen.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredSixteen.Text = "lesen"
        Me._radioButtonHundredSixteen.Name = "radioButtonHundredSixteen"
        Me._groupBoxThirtyFour.Controls.Add(Me._radioButtonHundredSixteen)
        Me._radioButtonHundredSeventeen.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonHundredSeventeen.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonHundredSeventeen.Text = "schreiben"
        Me._radioButtonHundredSeventeen.Name = "radioButtonHundredSeventeen"
        Me._groupBoxThirtyFour.Controls.Add(Me._radioButtonHundredSeventeen)
        Flaechen(1).Controls.Add(Me._groupBoxThirtyFour)
        Me._groupBoxOne.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxOne.Name = "groupBoxOne"
        Me._groupBoxOne.TabStop = False
        Me._labelThirtyFour.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtyFour.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtyFour.Name = "labelThirtyFour"
        Me._groupBoxOne.Controls.Add(Me._labelThirtyFour)
        Me._qualificationNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._qualificationNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._qualificationNoneRadio.Text = "kein"
        Me._qualificationNoneRadio.Name = "qualificationNoneRadio"
        Me._groupBoxOne.Controls.Add(Me._qualificationNoneRadio)
        Me._qualificationReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._qualificationReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._qualificationReadRadio.Text = "lesen"
        Me._qualificationReadRadio.Name = "qualificationReadRadio"
        Me._groupBoxOne.Controls.Add(Me._qualificationReadRadio)
        Me._qualificationWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._qualificationWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._qualificationWriteRadio.Text = "schreiben"
        Me._qualificationWriteRadio.Name = "qualificationWriteRadio"
        Me._groupBoxOne.Controls.Add(Me._qualificationWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxOne)
        Me._groupBoxTwo.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwo.Name = "groupBoxTwo"
        Me._groupBoxTwo.TabStop = False
        Me._labelThirtyFive.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtyFive.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtyFive.Name = "labelThirtyFive"
        Me._groupBoxTwo.Controls.Add(Me._labelThirtyFive)
        Me._trainingNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._trainingNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._trainingNoneRadio.Text = "kein"
        Me._trainingNoneRadio.Name = "trainingNoneRadio"
        Me._groupBoxTwo.Controls.Add(Me._trainingNoneRadio)
        Me._trainingReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._trainingReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._trainingReadRadio.Text = "lesen"
        Me._trainingReadRadio.Name = "trainingReadRadio"
        Me._groupBoxTwo.Controls.Add(Me._trainingReadRadio)
        Me._trainingWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._trainingWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._trainingWriteRadio.Text = "schreiben"
        Me._trainingWriteRadio.Name = "trainingWriteRadio"
        Me._groupBoxTwo.Controls.Add(Me._trainingWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxTwo)
        Me._groupBoxThree.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThree.Name = "groupBoxThree"
        Me._groupBoxThree.TabStop = False
        Me._labelThirtySix.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtySix.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtySix.Name = "labelThirtySix"
        Me._groupBoxThree.Controls.Add(Me._labelThirtySix)
        Me._trainingLocationNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._trainingLocationNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._trainingLocationNoneRadio.Text = "kein"
        Me._trainingLocationNoneRadio.Name = "trainingLocationNoneRadio"
        Me._groupBoxThree.Controls.Add(Me._trainingLocationNoneRadio)
        Me._trainingLocationReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._trainingLocationReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._trainingLocationReadRadio.Text = "lesen"
        Me._trainingLocationReadRadio.Name = "trainingLocationReadRadio"
        Me._groupBoxThree.Controls.Add(Me._trainingLocationReadRadio)
        Me._trainingLocationWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._trainingLocationWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._trainingLocationWriteRadio.Text = "schreiben"
        Me._trainingLocationWriteRadio.Name = "trainingLocationWriteRadio"
        Me._groupBoxThree.Controls.Add(Me._trainingLocationWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxThree)
        Me._groupBoxFour.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFour.Name = "groupBoxFour"
        Me._groupBoxFour.TabStop = False
        Me._labelThirtySeven.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtySeven.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtySeven.Name = "labelThirtySeven"
        Me._groupBoxFour.Controls.Add(Me._labelThirtySeven)
        Me._proofNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._proofNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._proofNoneRadio.Text = "kein"
        Me._proofNoneRadio.Name = "proofNoneRadio"
        Me._groupBoxFour.Controls.Add(Me._proofNoneRadio)
        Me._proofReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._proofReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._proofReadRadio.Text = "lesen"
        Me._proofReadRadio.Name = "proofReadRadio"
        Me._groupBoxFour.Controls.Add(Me._proofReadRadio)
        Me._proofWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._proofWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._proofWriteRadio.Text = "schreiben"
        Me._proofWriteRadio.Name = "proofWriteRadio"
        Me._groupBoxFour.Controls.Add(Me._proofWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxFour)
        Me._groupBoxFive.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFive.Name = "groupBoxFive"
        Me._groupBoxFive.TabStop = False
        Me._labelThirtyEight.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtyEight.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtyEight.Name = "labelThirtyEight"
        Me._groupBoxFive.Controls.Add(Me._labelThirtyEight)
        Me._instructionNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._instructionNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._instructionNoneRadio.Text = "kein"
        Me._instructionNoneRadio.Name = "instructionNoneRadio"
        Me._groupBoxFive.Controls.Add(Me._instructionNoneRadio)
        Me.rbUnterweisunglesend.Location = New System.Drawing.Point(252, 16)
        Me.rbUnterweisunglesend.Size = New System.Drawing.Size(70, 22)
        Me.rbUnterweisunglesend.Text = "lesen"
        Me.rbUnterweisunglesend.Name = "rbUnterweisunglesend"
        Me._groupBoxFive.Controls.Add(Me.rbUnterweisunglesend)
        Me._instructionWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._instructionWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._instructionWriteRadio.Text = "schreiben"
        Me._instructionWriteRadio.Name = "instructionWriteRadio"
        Me._groupBoxFive.Controls.Add(Me._instructionWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxFive)
        Me._groupBoxSix.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxSix.Name = "groupBoxSix"
        Me._groupBoxSix.TabStop = False
        Me._labelThirtyNine.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtyNine.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtyNine.Name = "labelThirtyNine"
        Me._groupBoxSix.Controls.Add(Me._labelThirtyNine)
        Me._precautionNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._precautionNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._precautionNoneRadio.Text = "kein"
        Me._precautionNoneRadio.Name = "precautionNoneRadio"
        Me._groupBoxSix.Controls.Add(Me._precautionNoneRadio)
        Me._precautionReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._precautionReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._precautionReadRadio.Text = "lesen"
        Me._precautionReadRadio.Name = "precautionReadRadio"
        Me._groupBoxSix.Controls.Add(Me._precautionReadRadio)
        Me._precautionWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._precautionWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._precautionWriteRadio.Text = "schreiben"
        Me._precautionWriteRadio.Name = "precautionWriteRadio"
        Me._groupBoxSix.Controls.Add(Me._precautionWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxSix)
        Me._groupBoxSeven.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxSeven.Name = "groupBoxSeven"
        Me._groupBoxSeven.TabStop = False
        Me._labelForty.Location = New System.Drawing.Point(6, 18)
        Me._labelForty.Size = New System.Drawing.Size(170, 20)
        Me._labelForty.Name = "labelForty"
        Me._groupBoxSeven.Controls.Add(Me._labelForty)
        Me._userGroupNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._userGroupNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._userGroupNoneRadio.Text = "kein"
        Me._userGroupNoneRadio.Name = "userGroupNoneRadio"
        Me._groupBoxSeven.Controls.Add(Me._userGroupNoneRadio)
        Me._userGroupReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._userGroupReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._userGroupReadRadio.Text = "lesen"
        Me._userGroupReadRadio.Name = "userGroupReadRadio"
        Me._groupBoxSeven.Controls.Add(Me._userGroupReadRadio)
        Me._userGroupWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._userGroupWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._userGroupWriteRadio.Text = "schreiben"
        Me._userGroupWriteRadio.Name = "userGroupWriteRadio"
        Me._groupBoxSeven.Controls.Add(Me._userGroupWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxSeven)
        Me._groupBoxThirtyFive.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtyFive.Name = "groupBoxThirtyFive"
        Me._groupBoxThirtyFive.TabStop = False
        Me._labelFifty.Location = New System.Drawing.Point(6, 18)
        Me._labelFifty.Size = New System.Drawing.Size(170, 20)
        Me._labelFifty.Name = "labelFifty"
        Me._groupBoxThirtyFive.Controls.Add(Me._labelFifty)
        Me._employeeGroupNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._employeeGroupNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._employeeGroupNoneRadio.Text = "kein"
        Me._employeeGroupNoneRadio.Name = "employeeGroupNoneRadio"
        Me._groupBoxThirtyFive.Controls.Add(Me._employeeGroupNoneRadio)
        Me._employeeGroupReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._employeeGroupReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._employeeGroupReadRadio.Text = "lesen"
        Me._employeeGroupReadRadio.Name = "employeeGroupReadRadio"
        Me._groupBoxThirtyFive.Controls.Add(Me._employeeGroupReadRadio)
        Me._employeeGroupWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._employeeGroupWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._employeeGroupWriteRadio.Text = "schreiben"
        Me._employeeGroupWriteRadio.Name = "employeeGroupWriteRadio"
        Me._groupBoxThirtyFive.Controls.Add(Me._employeeGroupWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxThirtyFive)
        Me._groupBoxThirtySix.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtySix.Name = "groupBoxThirtySix"
        Me._groupBoxThirtySix.TabStop = False
        Me._labelThree.Location = New System.Drawing.Point(6, 18)
        Me._labelThree.Size = New System.Drawing.Size(170, 20)
        Me._labelThree.Name = "labelThree"
        Me._groupBoxThirtySix.Controls.Add(Me._labelThree)
        Me._hazardNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._hazardNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardNoneRadio.Text = "kein"
        Me._hazardNoneRadio.Name = "hazardNoneRadio"
        Me._groupBoxThirtySix.Controls.Add(Me._hazardNoneRadio)
        Me._hazardReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._hazardReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardReadRadio.Text = "lesen"
        Me._hazardReadRadio.Name = "hazardReadRadio"
        Me._groupBoxThirtySix.Controls.Add(Me._hazardReadRadio)
        Me._hazardWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._hazardWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardWriteRadio.Text = "schreiben"
        Me._hazardWriteRadio.Name = "hazardWriteRadio"
        Me._groupBoxThirtySix.Controls.Add(Me._hazardWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxThirtySix)
        Me._groupBoxThirtySeven.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtySeven.Name = "groupBoxThirtySeven"
        Me._groupBoxThirtySeven.TabStop = False
        Me._labelThirtyOne.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtyOne.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtyOne.Name = "labelThirtyOne"
        Me._groupBoxThirtySeven.Controls.Add(Me._labelThirtyOne)
        Me._classicNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._classicNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._classicNoneRadio.Text = "kein"
        Me._classicNoneRadio.Name = "classicNoneRadio"
        Me._groupBoxThirtySeven.Controls.Add(Me._classicNoneRadio)
        Me._classicReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._classicReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._classicReadRadio.Text = "lesen"
        Me._classicReadRadio.Name = "classicReadRadio"
        Me._groupBoxThirtySeven.Controls.Add(Me._classicReadRadio)
        Me._classicWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._classicWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._classicWriteRadio.Text = "schreiben"
        Me._classicWriteRadio.Name = "classicWriteRadio"
        Me._groupBoxThirtySeven.Controls.Add(Me._classicWriteRadio)
        Flaechen(1).Controls.Add(Me._groupBoxThirtySeven)
        Me._groupBoxThirtyEight.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtyEight.Name = "groupBoxThirtyEight"
        Me._groupBoxThirtyEight.TabStop = False
        Me._labelThirtyTwo.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtyTwo.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtyTwo.Name = "labelThirtyTwo"
        Me._groupBoxThirtyEight.Controls.Add(Me._labelThirtyTwo)
        Me._alternativeNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._alternativeNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._alternativeNoneRadio.Text = "kein"
        Me._alternativeNoneRadio.Name = "alternativeNoneRadio"
        Me._groupBoxThirtyEight.Controls.Add(Me._alternativeNoneRadio)
        Me._alternativeReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._alternativeReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._alternativeReadRadio.Text = "lesen"
        Me._alternativeReadRadio.Name = "alternativeReadRadio"
        Me._groupBoxThirtyEight.Controls.Add(Me._alternativeReadRadio)
        Me.rbAlternativeschreibend.Location = New System.Drawing.Point(324, 16)
        Me.rbAlternativeschreibend.Size = New System.Drawing.Size(70, 22)
        Me.rbAlternativeschreibend.Text = "schreiben"
        Me.rbAlternativeschreibend.Name = "rbAlternativeschreibend"
        Me._groupBoxThirtyEight.Controls.Add(Me.rbAlternativeschreibend)
        Flaechen(2).Controls.Add(Me._groupBoxThirtyEight)
        Me._groupBoxThirtyNine.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxThirtyNine.Name = "groupBoxThirtyNine"
        Me._groupBoxThirtyNine.TabStop = False
        Me._labelThirtyThree.Location = New System.Drawing.Point(6, 18)
        Me._labelThirtyThree.Size = New System.Drawing.Size(170, 20)
        Me._labelThirtyThree.Name = "labelThirtyThree"
        Me._groupBoxThirtyNine.Controls.Add(Me._labelThirtyThree)
        Me._documentsNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._documentsNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentsNoneRadio.Text = "kein"
        Me._documentsNoneRadio.Name = "documentsNoneRadio"
        Me._groupBoxThirtyNine.Controls.Add(Me._documentsNoneRadio)
        Me._documentsReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._documentsReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentsReadRadio.Text = "lesen"
        Me._documentsReadRadio.Name = "documentsReadRadio"
        Me._groupBoxThirtyNine.Controls.Add(Me._documentsReadRadio)
        Me._documentsWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._documentsWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentsWriteRadio.Text = "schreiben"
        Me._documentsWriteRadio.Name = "documentsWriteRadio"
        Me._groupBoxThirtyNine.Controls.Add(Me._documentsWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxThirtyNine)
        Me._groupBoxFourtyTwo.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtyTwo.Name = "groupBoxFourtyTwo"
        Me._groupBoxFourtyTwo.TabStop = False
        Me._labelFiftyThree.Location = New System.Drawing.Point(6, 18)
        Me._labelFiftyThree.Size = New System.Drawing.Size(170, 20)
        Me._labelFiftyThree.Name = "labelFiftyThree"
        Me._groupBoxFourtyTwo.Controls.Add(Me._labelFiftyThree)
        Me._signatureCopyNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._signatureCopyNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._signatureCopyNoneRadio.Text = "kein"
        Me._signatureCopyNoneRadio.Name = "signatureCopyNoneRadio"
        Me._groupBoxFourtyTwo.Controls.Add(Me._signatureCopyNoneRadio)
        Me._signatureCopyReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._signatureCopyReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._signatureCopyReadRadio.Text = "lesen"
        Me._signatureCopyReadRadio.Name = "signatureCopyReadRadio"
        Me._groupBoxFourtyTwo.Controls.Add(Me._signatureCopyReadRadio)
        Me._signatureCopyWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._signatureCopyWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._signatureCopyWriteRadio.Text = "schreiben"
        Me._signatureCopyWriteRadio.Name = "signatureCopyWriteRadio"
        Me._groupBoxFourtyTwo.Controls.Add(Me._signatureCopyWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFourtyTwo)
        Me._groupBoxFourtyThree.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtyThree.Name = "groupBoxFourtyThree"
        Me._groupBoxFourtyThree.TabStop = False
        Me._labelFiftyFour.Location = New System.Drawing.Point(6, 18)
        Me._labelFiftyFour.Size = New System.Drawing.Size(170, 20)
        Me._labelFiftyFour.Name = "labelFiftyFour"
        Me._groupBoxFourtyThree.Controls.Add(Me._labelFiftyFour)
        Me._dataExportNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._dataExportNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._dataExportNoneRadio.Text = "kein"
        Me._dataExportNoneRadio.Name = "dataExportNoneRadio"
        Me._groupBoxFourtyThree.Controls.Add(Me._dataExportNoneRadio)
        Me._dataExportReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._dataExportReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._dataExportReadRadio.Text = "lesen"
        Me._dataExportReadRadio.Name = "dataExportReadRadio"
        Me._groupBoxFourtyThree.Controls.Add(Me._dataExportReadRadio)
        Me._dataExportWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._dataExportWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._dataExportWriteRadio.Text = "schreiben"
        Me._dataExportWriteRadio.Name = "dataExportWriteRadio"
        Me._groupBoxFourtyThree.Controls.Add(Me._dataExportWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFourtyThree)
        Me._groupBoxFifty.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFifty.Name = "groupBoxFifty"
        Me._groupBoxFifty.TabStop = False
        Me._labelThirteen.Location = New System.Drawing.Point(6, 18)
        Me._labelThirteen.Size = New System.Drawing.Size(170, 20)
        Me._labelThirteen.Name = "labelThirteen"
        Me._groupBoxFifty.Controls.Add(Me._labelThirteen)
        Me._companyNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._companyNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._companyNoneRadio.Text = "kein"
        Me._companyNoneRadio.Name = "companyNoneRadio"
        Me._groupBoxFifty.Controls.Add(Me._companyNoneRadio)
        Me._companyReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._companyReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._companyReadRadio.Text = "lesen"
        Me._companyReadRadio.Name = "companyReadRadio"
        Me._groupBoxFifty.Controls.Add(Me._companyReadRadio)
        Me._companyWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._companyWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._companyWriteRadio.Text = "schreiben"
        Me._companyWriteRadio.Name = "companyWriteRadio"
        Me._groupBoxFifty.Controls.Add(Me._companyWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFifty)
        Me._groupBoxFiftyOne.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftyOne.Name = "groupBoxFiftyOne"
        Me._groupBoxFiftyOne.TabStop = False
        Me._labelSixty.Location = New System.Drawing.Point(6, 18)
        Me._labelSixty.Size = New System.Drawing.Size(170, 20)
        Me._labelSixty.Name = "labelSixty"
        Me._groupBoxFiftyOne.Controls.Add(Me._labelSixty)
        Me._signatureEditorNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._signatureEditorNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._signatureEditorNoneRadio.Text = "kein"
        Me._signatureEditorNoneRadio.Name = "signatureEditorNoneRadio"
        Me._groupBoxFiftyOne.Controls.Add(Me._signatureEditorNoneRadio)
        Me._signatureEditorReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._signatureEditorReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._signatureEditorReadRadio.Text = "lesen"
        Me._signatureEditorReadRadio.Name = "signatureEditorReadRadio"
        Me._groupBoxFiftyOne.Controls.Add(Me._signatureEditorReadRadio)
        Me._signatureEditorWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._signatureEditorWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._signatureEditorWriteRadio.Text = "schreiben"
        Me._signatureEditorWriteRadio.Name = "signatureEditorWriteRadio"
        Me._groupBoxFiftyOne.Controls.Add(Me._signatureEditorWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFiftyOne)
        Me._groupBoxFiftyTwo.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftyTwo.Name = "groupBoxFiftyTwo"
        Me._groupBoxFiftyTwo.TabStop = False
        Me._labelSixtyOne.Location = New System.Drawing.Point(6, 18)
        Me._labelSixtyOne.Size = New System.Drawing.Size(170, 20)
        Me._labelSixtyOne.Name = "labelSixtyOne"
        Me._groupBoxFiftyTwo.Controls.Add(Me._labelSixtyOne)
        Me._hazardEditorNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._hazardEditorNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardEditorNoneRadio.Text = "kein"
        Me._hazardEditorNoneRadio.Name = "hazardEditorNoneRadio"
        Me._groupBoxFiftyTwo.Controls.Add(Me._hazardEditorNoneRadio)
        Me._hazardEditorReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._hazardEditorReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardEditorReadRadio.Text = "lesen"
        Me._hazardEditorReadRadio.Name = "hazardEditorReadRadio"
        Me._groupBoxFiftyTwo.Controls.Add(Me._hazardEditorReadRadio)
        Me._hazardEditorWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._hazardEditorWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardEditorWriteRadio.Text = "schreiben"
        Me._hazardEditorWriteRadio.Name = "hazardEditorWriteRadio"
        Me._groupBoxFiftyTwo.Controls.Add(Me._hazardEditorWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFiftyTwo)
        Me._groupBoxTwenty.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwenty.Name = "groupBoxTwenty"
        Me._groupBoxTwenty.TabStop = False
        Me._labelTwentyThree.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentyThree.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentyThree.Name = "labelTwentyThree"
        Me._groupBoxTwenty.Controls.Add(Me._labelTwentyThree)
        Me._documentManagementNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._documentManagementNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentManagementNoneRadio.Text = "kein"
        Me._documentManagementNoneRadio.Name = "documentManagementNoneRadio"
        Me._groupBoxTwenty.Controls.Add(Me._documentManagementNoneRadio)
        Me._documentManagementReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._documentManagementReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentManagementReadRadio.Text = "lesen"
        Me._documentManagementReadRadio.Name = "documentManagementReadRadio"
        Me._groupBoxTwenty.Controls.Add(Me._documentManagementReadRadio)
        Me._documentManagementWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._documentManagementWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._documentManagementWriteRadio.Text = "schreiben"
        Me._documentManagementWriteRadio.Name = "documentManagementWriteRadio"
        Me._groupBoxTwenty.Controls.Add(Me._documentManagementWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxTwenty)
        Me._groupBoxTwentyOne.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentyOne.Name = "groupBoxTwentyOne"
        Me._groupBoxTwentyOne.TabStop = False
        Me._labelTwentyFour.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentyFour.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentyFour.Name = "labelTwentyFour"
        Me._groupBoxTwentyOne.Controls.Add(Me._labelTwentyFour)
        Me._suitabilityNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._suitabilityNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._suitabilityNoneRadio.Text = "kein"
        Me._suitabilityNoneRadio.Name = "suitabilityNoneRadio"
        Me._groupBoxTwentyOne.Controls.Add(Me._suitabilityNoneRadio)
        Me._suitabilityReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._suitabilityReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._suitabilityReadRadio.Text = "lesen"
        Me._suitabilityReadRadio.Name = "suitabilityReadRadio"
        Me._groupBoxTwentyOne.Controls.Add(Me._suitabilityReadRadio)
        Me._suitabilityWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._suitabilityWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._suitabilityWriteRadio.Text = "schreiben"
        Me._suitabilityWriteRadio.Name = "suitabilityWriteRadio"
        Me._groupBoxTwentyOne.Controls.Add(Me._suitabilityWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxTwentyOne)
        Me._groupBoxTwentyFour.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentyFour.Name = "groupBoxTwentyFour"
        Me._groupBoxTwentyFour.TabStop = False
        Me._labelTwentySeven.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentySeven.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentySeven.Name = "labelTwentySeven"
        Me._groupBoxTwentyFour.Controls.Add(Me._labelTwentySeven)
        Me._ownGroupNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._ownGroupNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._ownGroupNoneRadio.Text = "kein"
        Me._ownGroupNoneRadio.Name = "ownGroupNoneRadio"
        Me._groupBoxTwentyFour.Controls.Add(Me._ownGroupNoneRadio)
        Me._ownGroupReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._ownGroupReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._ownGroupReadRadio.Text = "lesen"
        Me._ownGroupReadRadio.Name = "ownGroupReadRadio"
        Me._groupBoxTwentyFour.Controls.Add(Me._ownGroupReadRadio)
        Me._ownGroupWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._ownGroupWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._ownGroupWriteRadio.Text = "schreiben"
        Me._ownGroupWriteRadio.Name = "ownGroupWriteRadio"
        Me._groupBoxTwentyFour.Controls.Add(Me._ownGroupWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxTwentyFour)
        Me._groupBoxTwentyFive.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentyFive.Name = "groupBoxTwentyFive"
        Me._groupBoxTwentyFive.TabStop = False
        Me._labelTwentyEight.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentyEight.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentyEight.Name = "labelTwentyEight"
        Me._groupBoxTwentyFive.Controls.Add(Me._labelTwentyEight)
        Me._firstOwnGroupNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._firstOwnGroupNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._firstOwnGroupNoneRadio.Text = "kein"
        Me._firstOwnGroupNoneRadio.Name = "firstOwnGroupNoneRadio"
        Me._groupBoxTwentyFive.Controls.Add(Me._firstOwnGroupNoneRadio)
        Me._firstOwnGroupReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._firstOwnGroupReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._firstOwnGroupReadRadio.Text = "lesen"
        Me._firstOwnGroupReadRadio.Name = "firstOwnGroupReadRadio"
        Me._groupBoxTwentyFive.Controls.Add(Me._firstOwnGroupReadRadio)
        Me._firstOwnGroupWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._firstOwnGroupWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._firstOwnGroupWriteRadio.Text = "schreiben"
        Me._firstOwnGroupWriteRadio.Name = "firstOwnGroupWriteRadio"
        Me._groupBoxTwentyFive.Controls.Add(Me._firstOwnGroupWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxTwentyFive)
        Me._groupBoxTwentySix.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentySix.Name = "groupBoxTwentySix"
        Me._groupBoxTwentySix.TabStop = False
        Me._labelTwentyNine.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentyNine.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentyNine.Name = "labelTwentyNine"
        Me._groupBoxTwentySix.Controls.Add(Me._labelTwentyNine)
        Me._hazardQuantityNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._hazardQuantityNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardQuantityNoneRadio.Text = "kein"
        Me._hazardQuantityNoneRadio.Name = "hazardQuantityNoneRadio"
        Me._groupBoxTwentySix.Controls.Add(Me._hazardQuantityNoneRadio)
        Me._hazardQuantityReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._hazardQuantityReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardQuantityReadRadio.Text = "lesen"
        Me._hazardQuantityReadRadio.Name = "hazardQuantityReadRadio"
        Me._groupBoxTwentySix.Controls.Add(Me._hazardQuantityReadRadio)
        Me._hazardQuantityWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._hazardQuantityWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._hazardQuantityWriteRadio.Text = "schreiben"
        Me._hazardQuantityWriteRadio.Name = "hazardQuantityWriteRadio"
        Me._groupBoxTwentySix.Controls.Add(Me._hazardQuantityWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxTwentySix)
        Me._groupBoxTwentySeven.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentySeven.Name = "groupBoxTwentySeven"
        Me._groupBoxTwentySeven.TabStop = False
        Flaechen(2).Controls.Add(Me._groupBoxTwentySeven)
        Me._groupBoxTen.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTen.Name = "groupBoxTen"
        Me._groupBoxTen.TabStop = False
        Flaechen(2).Controls.Add(Me._groupBoxTen)
        Me._groupBoxFourty.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourty.Name = "groupBoxFourty"
        Me._groupBoxFourty.TabStop = False
        Me._labelOne.Location = New System.Drawing.Point(6, 18)
        Me._labelOne.Size = New System.Drawing.Size(170, 20)
        Me._labelOne.Name = "labelOne"
        Me._groupBoxFourty.Controls.Add(Me._labelOne)
        Me._masterQualificationNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._masterQualificationNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._masterQualificationNoneRadio.Text = "kein"
        Me._masterQualificationNoneRadio.Name = "masterQualificationNoneRadio"
        Me._groupBoxFourty.Controls.Add(Me._masterQualificationNoneRadio)
        Me._masterQualificationReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._masterQualificationReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._masterQualificationReadRadio.Text = "lesen"
        Me._masterQualificationReadRadio.Name = "masterQualificationReadRadio"
        Me._groupBoxFourty.Controls.Add(Me._masterQualificationReadRadio)
        Me._masterQualificationWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._masterQualificationWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._masterQualificationWriteRadio.Text = "schreiben"
        Me._masterQualificationWriteRadio.Name = "masterQualificationWriteRadio"
        Me._groupBoxFourty.Controls.Add(Me._masterQualificationWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFourty)
        Me._groupBoxFourtyFour.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtyFour.Name = "groupBoxFourtyFour"
        Me._groupBoxFourtyFour.TabStop = False
        Me._labelFiftyNine.Location = New System.Drawing.Point(6, 18)
        Me._labelFiftyNine.Size = New System.Drawing.Size(170, 20)
        Me._labelFiftyNine.Name = "labelFiftyNine"
        Me._groupBoxFourtyFour.Controls.Add(Me._labelFiftyNine)
        Me._masterUnverifiedNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._masterUnverifiedNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._masterUnverifiedNoneRadio.Text = "kein"
        Me._masterUnverifiedNoneRadio.Name = "masterUnverifiedNoneRadio"
        Me._groupBoxFourtyFour.Controls.Add(Me._masterUnverifiedNoneRadio)
        Me._masterUnverifiedReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._masterUnverifiedReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._masterUnverifiedReadRadio.Text = "lesen"
        Me._masterUnverifiedReadRadio.Name = "masterUnverifiedReadRadio"
        Me._groupBoxFourtyFour.Controls.Add(Me._masterUnverifiedReadRadio)
        Me._masterUnverifiedWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._masterUnverifiedWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._masterUnverifiedWriteRadio.Text = "schreiben"
        Me._masterUnverifiedWriteRadio.Name = "masterUnverifiedWriteRadio"
        Me._groupBoxFourtyFour.Controls.Add(Me._masterUnverifiedWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFourtyFour)
        Me._groupBoxFourtyFive.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtyFive.Name = "groupBoxFourtyFive"
        Me._groupBoxFourtyFive.TabStop = False
        Me._labelSixtyTwo.Location = New System.Drawing.Point(6, 18)
        Me._labelSixtyTwo.Size = New System.Drawing.Size(170, 20)
        Me._labelSixtyTwo.Name = "labelSixtyTwo"
        Me._groupBoxFourtyFive.Controls.Add(Me._labelSixtyTwo)
        Me._advanceWarningNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._advanceWarningNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._advanceWarningNoneRadio.Text = "kein"
        Me._advanceWarningNoneRadio.Name = "advanceWarningNoneRadio"
        Me._groupBoxFourtyFive.Controls.Add(Me._advanceWarningNoneRadio)
        Me._advanceWarningReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._advanceWarningReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._advanceWarningReadRadio.Text = "lesen"
        Me._advanceWarningReadRadio.Name = "advanceWarningReadRadio"
        Me._groupBoxFourtyFive.Controls.Add(Me._advanceWarningReadRadio)
        Me._advanceWarningWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._advanceWarningWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._advanceWarningWriteRadio.Text = "schreiben"
        Me._advanceWarningWriteRadio.Name = "advanceWarningWriteRadio"
        Me._groupBoxFourtyFive.Controls.Add(Me._advanceWarningWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFourtyFive)
        Me._groupBoxFourtyOne.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtyOne.Name = "groupBoxFourtyOne"
        Me._groupBoxFourtyOne.TabStop = False
        Me._labelFiftyTwo.Location = New System.Drawing.Point(6, 18)
        Me._labelFiftyTwo.Size = New System.Drawing.Size(170, 20)
        Me._labelFiftyTwo.Name = "labelFiftyTwo"
        Me._groupBoxFourtyOne.Controls.Add(Me._labelFiftyTwo)
        Me._cardNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._cardNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._cardNoneRadio.Text = "kein"
        Me._cardNoneRadio.Name = "cardNoneRadio"
        Me._groupBoxFourtyOne.Controls.Add(Me._cardNoneRadio)
        Me._cardReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._cardReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._cardReadRadio.Text = "lesen"
        Me._cardReadRadio.Name = "cardReadRadio"
        Me._groupBoxFourtyOne.Controls.Add(Me._cardReadRadio)
        Me._cardWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._cardWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._cardWriteRadio.Text = "schreiben"
        Me._cardWriteRadio.Name = "cardWriteRadio"
        Me._groupBoxFourtyOne.Controls.Add(Me._cardWriteRadio)
        Flaechen(2).Controls.Add(Me._groupBoxFourtyOne)
        Me._groupBoxTwentyTwo.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentyTwo.Name = "groupBoxTwentyTwo"
        Me._groupBoxTwentyTwo.TabStop = False
        Me._labelTwentyFive.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentyFive.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentyFive.Name = "labelTwentyFive"
        Me._groupBoxTwentyTwo.Controls.Add(Me._labelTwentyFive)
        Me._sgpNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._sgpNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._sgpNoneRadio.Text = "kein"
        Me._sgpNoneRadio.Name = "sgpNoneRadio"
        Me._groupBoxTwentyTwo.Controls.Add(Me._sgpNoneRadio)
        Me._sgpReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._sgpReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._sgpReadRadio.Text = "lesen"
        Me._sgpReadRadio.Name = "sgpReadRadio"
        Me._groupBoxTwentyTwo.Controls.Add(Me._sgpReadRadio)
        Me._sgpWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._sgpWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._sgpWriteRadio.Text = "schreiben"
        Me._sgpWriteRadio.Name = "sgpWriteRadio"
        Me._groupBoxTwentyTwo.Controls.Add(Me._sgpWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxTwentyTwo)
        Me._groupBoxFourtyEight.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtyEight.Name = "groupBoxFourtyEight"
        Me._groupBoxFourtyEight.TabStop = False
        Me._labelSeventyOne.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventyOne.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventyOne.Name = "labelSeventyOne"
        Me._groupBoxFourtyEight.Controls.Add(Me._labelSeventyOne)
        Me._funkQualificationNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._funkQualificationNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkQualificationNoneRadio.Text = "kein"
        Me._funkQualificationNoneRadio.Name = "funkQualificationNoneRadio"
        Me._groupBoxFourtyEight.Controls.Add(Me._funkQualificationNoneRadio)
        Me._funkQualificationReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._funkQualificationReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkQualificationReadRadio.Text = "lesen"
        Me._funkQualificationReadRadio.Name = "funkQualificationReadRadio"
        Me._groupBoxFourtyEight.Controls.Add(Me._funkQualificationReadRadio)
        Me._funkQualificationWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._funkQualificationWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkQualificationWriteRadio.Text = "schreiben"
        Me._funkQualificationWriteRadio.Name = "funkQualificationWriteRadio"
        Me._groupBoxFourtyEight.Controls.Add(Me._funkQualificationWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFourtyEight)
        Me._groupBoxFourtyNine.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtyNine.Name = "groupBoxFourtyNine"
        Me._groupBoxFourtyNine.TabStop = False
        Me._labelSeventyTwo.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventyTwo.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventyTwo.Name = "labelSeventyTwo"
        Me._groupBoxFourtyNine.Controls.Add(Me._labelSeventyTwo)
        Me._funkUnverifiedNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._funkUnverifiedNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkUnverifiedNoneRadio.Text = "kein"
        Me._funkUnverifiedNoneRadio.Name = "funkUnverifiedNoneRadio"
        Me._groupBoxFourtyNine.Controls.Add(Me._funkUnverifiedNoneRadio)
        Me._funkUnverifiedReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._funkUnverifiedReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkUnverifiedReadRadio.Text = "lesen"
        Me._funkUnverifiedReadRadio.Name = "funkUnverifiedReadRadio"
        Me._groupBoxFourtyNine.Controls.Add(Me._funkUnverifiedReadRadio)
        Me._funkUnverifiedWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._funkUnverifiedWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkUnverifiedWriteRadio.Text = "schreiben"
        Me._funkUnverifiedWriteRadio.Name = "funkUnverifiedWriteRadio"
        Me._groupBoxFourtyNine.Controls.Add(Me._funkUnverifiedWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFourtyNine)
        Me._groupBoxFiftyThree.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftyThree.Name = "groupBoxFiftyThree"
        Me._groupBoxFiftyThree.TabStop = False
        Me._labelSeventyThree.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventyThree.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventyThree.Name = "labelSeventyThree"
        Me._groupBoxFiftyThree.Controls.Add(Me._labelSeventyThree)
        Me._funkDeploymentNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._funkDeploymentNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkDeploymentNoneRadio.Text = "kein"
        Me._funkDeploymentNoneRadio.Name = "funkDeploymentNoneRadio"
        Me._groupBoxFiftyThree.Controls.Add(Me._funkDeploymentNoneRadio)
        Me._funkDeploymentReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._funkDeploymentReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkDeploymentReadRadio.Text = "lesen"
        Me._funkDeploymentReadRadio.Name = "funkDeploymentReadRadio"
        Me._groupBoxFiftyThree.Controls.Add(Me._funkDeploymentReadRadio)
        Me._funkDeploymentWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._funkDeploymentWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._funkDeploymentWriteRadio.Text = "schreiben"
        Me._funkDeploymentWriteRadio.Name = "funkDeploymentWriteRadio"
        Me._groupBoxFiftyThree.Controls.Add(Me._funkDeploymentWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFiftyThree)
        Me._companyGroup.Size = New System.Drawing.Size(400, 44)
        Me._companyGroup.Name = "companyGroup"
        Me._companyGroup.TabStop = False
        Me._labelTwo.Location = New System.Drawing.Point(6, 18)
        Me._labelTwo.Size = New System.Drawing.Size(170, 20)
        Me._labelTwo.Name = "labelTwo"
        Me._companyGroup.Controls.Add(Me._labelTwo)
        Me._mainNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._mainNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._mainNoneRadio.Text = "kein"
        Me._mainNoneRadio.Name = "mainNoneRadio"
        Me._companyGroup.Controls.Add(Me._mainNoneRadio)
        Me._mainReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._mainReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._mainReadRadio.Text = "lesen"
        Me._mainReadRadio.Name = "mainReadRadio"
        Me._companyGroup.Controls.Add(Me._mainReadRadio)
        Me._mainWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._mainWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._mainWriteRadio.Text = "schreiben"
        Me._mainWriteRadio.Name = "mainWriteRadio"
        Me._companyGroup.Controls.Add(Me._mainWriteRadio)
        Flaechen(3).Controls.Add(Me._companyGroup)
        Me._staffGroup.Size = New System.Drawing.Size(400, 44)
        Me._staffGroup.Name = "staffGroup"
        Me._staffGroup.TabStop = False
        Me._labelFive.Location = New System.Drawing.Point(6, 18)
        Me._labelFive.Size = New System.Drawing.Size(170, 20)
        Me._labelFive.Name = "labelFive"
        Me._staffGroup.Controls.Add(Me._labelFive)
        Me._staffNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._staffNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._staffNoneRadio.Text = "kein"
        Me._staffNoneRadio.Name = "staffNoneRadio"
        Me._staffGroup.Controls.Add(Me._staffNoneRadio)
        Me._staffReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._staffReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._staffReadRadio.Text = "lesen"
        Me._staffReadRadio.Name = "staffReadRadio"
        Me._staffGroup.Controls.Add(Me._staffReadRadio)
        Me._staffWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._staffWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._staffWriteRadio.Text = "schreiben"
        Me._staffWriteRadio.Name = "staffWriteRadio"
        Me._staffGroup.Controls.Add(Me._staffWriteRadio)
        Flaechen(3).Controls.Add(Me._staffGroup)
        Me._groupBoxFourtySeven.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtySeven.Name = "groupBoxFourtySeven"
        Me._groupBoxFourtySeven.TabStop = False
        Me._labelSixtySix.Location = New System.Drawing.Point(6, 18)
        Me._labelSixtySix.Size = New System.Drawing.Size(170, 20)
        Me._labelSixtySix.Name = "labelSixtySix"
        Me._groupBoxFourtySeven.Controls.Add(Me._labelSixtySix)
        Me._seldario3NoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._seldario3NoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._seldario3NoneRadio.Text = "kein"
        Me._seldario3NoneRadio.Name = "seldario3NoneRadio"
        Me._groupBoxFourtySeven.Controls.Add(Me._seldario3NoneRadio)
        Me._seldario3ReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._seldario3ReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._seldario3ReadRadio.Text = "lesen"
        Me._seldario3ReadRadio.Name = "seldario3ReadRadio"
        Me._groupBoxFourtySeven.Controls.Add(Me._seldario3ReadRadio)
        Me._seldario3WriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._seldario3WriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._seldario3WriteRadio.Text = "schreiben"
        Me._seldario3WriteRadio.Name = "seldario3WriteRadio"
        Me._groupBoxFourtySeven.Controls.Add(Me._seldario3WriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFourtySeven)
        Me._groupBoxFiftyFour.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftyFour.Name = "groupBoxFiftyFour"
        Me._groupBoxFiftyFour.TabStop = False
        Me._labelSeventyFour.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventyFour.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventyFour.Name = "labelSeventyFour"
        Me._groupBoxFiftyFour.Controls.Add(Me._labelSeventyFour)
        Me._classic20NoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._classic20NoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._classic20NoneRadio.Text = "kein"
        Me._classic20NoneRadio.Name = "classic20NoneRadio"
        Me._groupBoxFiftyFour.Controls.Add(Me._classic20NoneRadio)
        Me._classic20ReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._classic20ReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._classic20ReadRadio.Text = "lesen"
        Me._classic20ReadRadio.Name = "classic20ReadRadio"
        Me._groupBoxFiftyFour.Controls.Add(Me._classic20ReadRadio)
        Me._classic20WriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._classic20WriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._classic20WriteRadio.Text = "schreiben"
        Me._classic20WriteRadio.Name = "classic20WriteRadio"
        Me._groupBoxFiftyFour.Controls.Add(Me._classic20WriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFiftyFour)
        Me._groupBoxFiftyFive.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftyFive.Name = "groupBoxFiftyFive"
        Me._groupBoxFiftyFive.TabStop = False
        Me._labelSeventyFive.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventyFive.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventyFive.Name = "labelSeventyFive"
        Me._groupBoxFiftyFive.Controls.Add(Me._labelSeventyFive)
        Me._cloudNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._cloudNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._cloudNoneRadio.Text = "kein"
        Me._cloudNoneRadio.Name = "cloudNoneRadio"
        Me._groupBoxFiftyFive.Controls.Add(Me._cloudNoneRadio)
        Me._cloudReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._cloudReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._cloudReadRadio.Text = "lesen"
        Me._cloudReadRadio.Name = "cloudReadRadio"
        Me._groupBoxFiftyFive.Controls.Add(Me._cloudReadRadio)
        Me._cloudWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._cloudWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._cloudWriteRadio.Text = "schreiben"
        Me._cloudWriteRadio.Name = "cloudWriteRadio"
        Me._groupBoxFiftyFive.Controls.Add(Me._cloudWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFiftyFive)
        Me._groupBoxFiftySeven.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftySeven.Name = "groupBoxFiftySeven"
        Me._groupBoxFiftySeven.TabStop = False
        Me._labelSeventySeven.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventySeven.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventySeven.Name = "labelSeventySeven"
        Me._groupBoxFiftySeven.Controls.Add(Me._labelSeventySeven)
        Me._mobileNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._mobileNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._mobileNoneRadio.Text = "kein"
        Me._mobileNoneRadio.Name = "mobileNoneRadio"
        Me._groupBoxFiftySeven.Controls.Add(Me._mobileNoneRadio)
        Me._mobileReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._mobileReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._mobileReadRadio.Text = "lesen"
        Me._mobileReadRadio.Name = "mobileReadRadio"
        Me._groupBoxFiftySeven.Controls.Add(Me._mobileReadRadio)
        Me._mobileWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._mobileWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._mobileWriteRadio.Text = "schreiben"
        Me._mobileWriteRadio.Name = "mobileWriteRadio"
        Me._groupBoxFiftySeven.Controls.Add(Me._mobileWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFiftySeven)
        Me._groupBoxFiftySix.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftySix.Name = "groupBoxFiftySix"
        Me._groupBoxFiftySix.TabStop = False
        Me._labelSeventySix.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventySix.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventySix.Name = "labelSeventySix"
        Me._groupBoxFiftySix.Controls.Add(Me._labelSeventySix)
        Me._radioButtonOne.Location = New System.Drawing.Point(180, 16)
        Me._radioButtonOne.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonOne.Text = "kein"
        Me._radioButtonOne.Name = "radioButtonOne"
        Me._groupBoxFiftySix.Controls.Add(Me._radioButtonOne)
        Me._radioButtonTwo.Location = New System.Drawing.Point(252, 16)
        Me._radioButtonTwo.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonTwo.Text = "lesen"
        Me._radioButtonTwo.Name = "radioButtonTwo"
        Me._groupBoxFiftySix.Controls.Add(Me._radioButtonTwo)
        Me._radioButtonThree.Location = New System.Drawing.Point(324, 16)
        Me._radioButtonThree.Size = New System.Drawing.Size(70, 22)
        Me._radioButtonThree.Text = "schreiben"
        Me._radioButtonThree.Name = "radioButtonThree"
        Me._groupBoxFiftySix.Controls.Add(Me._radioButtonThree)
        Flaechen(3).Controls.Add(Me._groupBoxFiftySix)
        Me._groupBoxFiftyEight.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftyEight.Name = "groupBoxFiftyEight"
        Me._groupBoxFiftyEight.TabStop = False
        Me._labelSeventyEight.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventyEight.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventyEight.Name = "labelSeventyEight"
        Me._groupBoxFiftyEight.Controls.Add(Me._labelSeventyEight)
        Me._advanceNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._advanceNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._advanceNoneRadio.Text = "kein"
        Me._advanceNoneRadio.Name = "advanceNoneRadio"
        Me._groupBoxFiftyEight.Controls.Add(Me._advanceNoneRadio)
        Me._advanceReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._advanceReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._advanceReadRadio.Text = "lesen"
        Me._advanceReadRadio.Name = "advanceReadRadio"
        Me._groupBoxFiftyEight.Controls.Add(Me._advanceReadRadio)
        Me._advanceWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._advanceWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._advanceWriteRadio.Text = "schreiben"
        Me._advanceWriteRadio.Name = "advanceWriteRadio"
        Me._groupBoxFiftyEight.Controls.Add(Me._advanceWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFiftyEight)
        Me._groupBoxFourtySix.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFourtySix.Name = "groupBoxFourtySix"
        Me._groupBoxFourtySix.TabStop = False
        Me._labelSixtyThree.Location = New System.Drawing.Point(6, 18)
        Me._labelSixtyThree.Size = New System.Drawing.Size(170, 20)
        Me._labelSixtyThree.Name = "labelSixtyThree"
        Me._groupBoxFourtySix.Controls.Add(Me._labelSixtyThree)
        Me._noticeNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._noticeNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._noticeNoneRadio.Text = "kein"
        Me._noticeNoneRadio.Name = "noticeNoneRadio"
        Me._groupBoxFourtySix.Controls.Add(Me._noticeNoneRadio)
        Me._noticeReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._noticeReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._noticeReadRadio.Text = "lesen"
        Me._noticeReadRadio.Name = "noticeReadRadio"
        Me._groupBoxFourtySix.Controls.Add(Me._noticeReadRadio)
        Me._noticeWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._noticeWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._noticeWriteRadio.Text = "schreiben"
        Me._noticeWriteRadio.Name = "noticeWriteRadio"
        Me._groupBoxFourtySix.Controls.Add(Me._noticeWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFourtySix)
        Me._groupBoxFiftyNine.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxFiftyNine.Name = "groupBoxFiftyNine"
        Me._groupBoxFiftyNine.TabStop = False
        Me._labelSeventyNine.Location = New System.Drawing.Point(6, 18)
        Me._labelSeventyNine.Size = New System.Drawing.Size(170, 20)
        Me._labelSeventyNine.Name = "labelSeventyNine"
        Me._groupBoxFiftyNine.Controls.Add(Me._labelSeventyNine)
        Me._mobileGNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._mobileGNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._mobileGNoneRadio.Text = "kein"
        Me._mobileGNoneRadio.Name = "mobileGNoneRadio"
        Me._groupBoxFiftyNine.Controls.Add(Me._mobileGNoneRadio)
        Me._mobileGReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._mobileGReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._mobileGReadRadio.Text = "lesen"
        Me._mobileGReadRadio.Name = "mobileGReadRadio"
        Me._groupBoxFiftyNine.Controls.Add(Me._mobileGReadRadio)
        Me._mobileGWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._mobileGWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._mobileGWriteRadio.Text = "schreiben"
        Me._mobileGWriteRadio.Name = "mobileGWriteRadio"
        Me._groupBoxFiftyNine.Controls.Add(Me._mobileGWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxFiftyNine)
        Me._groupBoxTwentyThree.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxTwentyThree.Name = "groupBoxTwentyThree"
        Me._groupBoxTwentyThree.TabStop = False
        Me._labelTwentySix.Location = New System.Drawing.Point(6, 18)
        Me._labelTwentySix.Size = New System.Drawing.Size(170, 20)
        Me._labelTwentySix.Name = "labelTwentySix"
        Me._groupBoxTwentyThree.Controls.Add(Me._labelTwentySix)
        Me._accidentNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._accidentNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._accidentNoneRadio.Text = "kein"
        Me._accidentNoneRadio.Name = "accidentNoneRadio"
        Me._groupBoxTwentyThree.Controls.Add(Me._accidentNoneRadio)
        Me._accidentReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._accidentReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._accidentReadRadio.Text = "lesen"
        Me._accidentReadRadio.Name = "accidentReadRadio"
        Me._groupBoxTwentyThree.Controls.Add(Me._accidentReadRadio)
        Me._accidentWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._accidentWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._accidentWriteRadio.Text = "schreiben"
        Me._accidentWriteRadio.Name = "accidentWriteRadio"
        Me._groupBoxTwentyThree.Controls.Add(Me._accidentWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxTwentyThree)
        Me._groupBoxSixty.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxSixty.Name = "groupBoxSixty"
        Me._groupBoxSixty.TabStop = False
        Me._labelEightySix.Location = New System.Drawing.Point(6, 18)
        Me._labelEightySix.Size = New System.Drawing.Size(170, 20)
        Me._labelEightySix.Name = "labelEightySix"
        Me._groupBoxSixty.Controls.Add(Me._labelEightySix)
        Me._module20NoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._module20NoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._module20NoneRadio.Text = "kein"
        Me._module20NoneRadio.Name = "module20NoneRadio"
        Me._groupBoxSixty.Controls.Add(Me._module20NoneRadio)
        Me._module20ReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._module20ReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._module20ReadRadio.Text = "lesen"
        Me._module20ReadRadio.Name = "module20ReadRadio"
        Me._groupBoxSixty.Controls.Add(Me._module20ReadRadio)
        Me._module20WriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._module20WriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._module20WriteRadio.Text = "schreiben"
        Me._module20WriteRadio.Name = "module20WriteRadio"
        Me._groupBoxSixty.Controls.Add(Me._module20WriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxSixty)
        Me._groupBoxArmExam.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxArmExam.Name = "groupBoxArmExam"
        Me._groupBoxArmExam.TabStop = False
        Me._labelEightySeven.Location = New System.Drawing.Point(6, 18)
        Me._labelEightySeven.Size = New System.Drawing.Size(170, 20)
        Me._labelEightySeven.Name = "labelEightySeven"
        Me._groupBoxArmExam.Controls.Add(Me._labelEightySeven)
        Me._armExamNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._armExamNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._armExamNoneRadio.Text = "kein"
        Me._armExamNoneRadio.Name = "armExamNoneRadio"
        Me._groupBoxArmExam.Controls.Add(Me._armExamNoneRadio)
        Me._armExamReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._armExamReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._armExamReadRadio.Text = "lesen"
        Me._armExamReadRadio.Name = "armExamReadRadio"
        Me._groupBoxArmExam.Controls.Add(Me._armExamReadRadio)
        Me.rbArbmPruefschreibend.Location = New System.Drawing.Point(324, 16)
        Me.rbArbmPruefschreibend.Size = New System.Drawing.Size(70, 22)
        Me.rbArbmPruefschreibend.Text = "schreiben"
        Me.rbArbmPruefschreibend.Name = "rbArbmPruefschreibend"
        Me._groupBoxArmExam.Controls.Add(Me.rbArbmPruefschreibend)
        Flaechen(3).Controls.Add(Me._groupBoxArmExam)
        Me._groupBoxPsaExam.Size = New System.Drawing.Size(400, 44)
        Me._groupBoxPsaExam.Name = "groupBoxPsaExam"
        Me._groupBoxPsaExam.TabStop = False
        Me._labelEightyEight.Location = New System.Drawing.Point(6, 18)
        Me._labelEightyEight.Size = New System.Drawing.Size(170, 20)
        Me._labelEightyEight.Name = "labelEightyEight"
        Me._groupBoxPsaExam.Controls.Add(Me._labelEightyEight)
        Me._psaExamNoneRadio.Location = New System.Drawing.Point(180, 16)
        Me._psaExamNoneRadio.Size = New System.Drawing.Size(70, 22)
        Me._psaExamNoneRadio.Text = "kein"
        Me._psaExamNoneRadio.Name = "psaExamNoneRadio"
        Me._groupBoxPsaExam.Controls.Add(Me._psaExamNoneRadio)
        Me._psaExamReadRadio.Location = New System.Drawing.Point(252, 16)
        Me._psaExamReadRadio.Size = New System.Drawing.Size(70, 22)
        Me._psaExamReadRadio.Text = "lesen"
        Me._psaExamReadRadio.Name = "psaExamReadRadio"
        Me._groupBoxPsaExam.Controls.Add(Me._psaExamReadRadio)
        Me._psaExamWriteRadio.Location = New System.Drawing.Point(324, 16)
        Me._psaExamWriteRadio.Size = New System.Drawing.Size(70, 22)
        Me._psaExamWriteRadio.Text = "schreiben"
        Me._psaExamWriteRadio.Name = "psaExamWriteRadio"
        Me._groupBoxPsaExam.Controls.Add(Me._psaExamWriteRadio)
        Flaechen(3).Controls.Add(Me._groupBoxPsaExam)
        Me._treeRightsView.Size = New System.Drawing.Size(400, 380)
        Me._treeRightsView.Name = "treeRightsView"
        Flaechen(4).Controls.Add(Me._treeRightsView)
        Me._rightsGroup.Size = New System.Drawing.Size(400, 120)
        Me._rightsGroup.Text = "Rechte im Organisationsbaum"
        Me._rightsGroup.Name = "rightsGroup"
        Flaechen(4).Controls.Add(Me._rightsGroup)
        Me._orgStructureLabel.AutoSize = True
        Me._orgStructureLabel.Text = "Organisationsstruktur"
        Me._orgStructureLabel.Name = "orgStructureLabel"
        Flaechen(4).Controls.Add(Me._orgStructureLabel)
        Me._radioButtonThirtyFour.AutoSize = True
        Me._radioButtonThirtyFour.Name = "radioButtonThirtyFour"
        Flaechen(4).Controls.Add(Me._radioButtonThirtyFour)
        Me._radioButtonFortySeven.AutoSize = True
        Me._radioButtonFortySeven.Name = "radioButtonFortySeven"
        Flaechen(4).Controls.Add(Me._radioButtonFortySeven)
        Me._radioButtonFortyEight.AutoSize = True
        Me._radioButtonFortyEight.Name = "radioButtonFortyEight"
        Flaechen(4).Controls.Add(Me._radioButtonFortyEight)
        Me._labelThirty.AutoSize = True
        Me._labelThirty.Name = "labelThirty"
        Flaechen(4).Controls.Add(Me._labelThirty)
        Me._labelFiftyOne.AutoSize = True
        Me._labelFiftyOne.Name = "labelFiftyOne"
        Flaechen(4).Controls.Add(Me._labelFiftyOne)
        Me._labelFiftyFive.AutoSize = True
        Me._labelFiftyFive.Name = "labelFiftyFive"
        Flaechen(4).Controls.Add(Me._labelFiftyFive)
        Me._labelFiftySeven.AutoSize = True
        Me._labelFiftySeven.Name = "labelFiftySeven"
        Flaechen(4).Controls.Add(Me._labelFiftySeven)
        Me._labelFiftyEight.AutoSize = True
        Me._labelFiftyEight.Name = "labelFiftyEight"
        Flaechen(4).Controls.Add(Me._labelFiftyEight)
        Me.Label64.AutoSize = True
        Me.Label64.Name = "Label64"
        Flaechen(4).Controls.Add(Me.Label64)
        Me.Label65.AutoSize = True
        Me.Label65.Name = "Label65"
        Flaechen(4).Controls.Add(Me.Label65)
        Me._labelSixtySeven.AutoSize = True
        Me._labelSixtySeven.Name = "labelSixtySeven"
        Flaechen(4).Controls.Add(Me._labelSixtySeven)
        Me._labelSixtyEight.AutoSize = True
        Me._labelSixtyEight.Name = "labelSixtyEight"
        Flaechen(4).Controls.Add(Me._labelSixtyEight)
        Me._labelSeventy.AutoSize = True
        Me._labelSeventy.Name = "labelSeventy"
        Flaechen(4).Controls.Add(Me._labelSeventy)
        Me._labelSixtyNine.AutoSize = True
        Me._labelSixtyNine.Name = "labelSixtyNine"
        Flaechen(4).Controls.Add(Me._labelSixtyNine)
        Me._labelFiftySix.AutoSize = True
        Me._labelFiftySix.Name = "labelFiftySix"
        Flaechen(4).Controls.Add(Me._labelFiftySix)
        Me._labelEighty.AutoSize = True
        Me._labelEighty.Name = "labelEighty"
        Flaechen(4).Controls.Add(Me._labelEighty)
        Me._labelEightyOne.AutoSize = True
        Me._labelEightyOne.Name = "labelEightyOne"
        Flaechen(4).Controls.Add(Me._labelEightyOne)
        Me._labelEightyTwo.AutoSize = True
        Me._labelEightyTwo.Name = "labelEightyTwo"
        Flaechen(4).Controls.Add(Me._labelEightyTwo)
        Me._labelEightyThree.AutoSize = True
        Me._labelEightyThree.Name = "labelEightyThree"
        Flaechen(4).Controls.Add(Me._labelEightyThree)
        Me._labelEightyFive.AutoSize = True
        Me._labelEightyFive.Name = "labelEightyFive"
        Flaechen(4).Controls.Add(Me._labelEightyFive)
        Me._labelEightyFour.AutoSize = True
        Me._labelEightyFour.Name = "labelEightyFour"
        Flaechen(4).Controls.Add(Me._labelEightyFour)
        Me._asteriskLabel.AutoSize = True
        Me._asteriskLabel.Name = "asteriskLabel"
        Flaechen(4).Controls.Add(Me._asteriskLabel)
        Me._labelEightyNine.AutoSize = True
        Me._labelEightyNine.Name = "labelEightyNine"
        Flaechen(4).Controls.Add(Me._labelEightyNine)
        Me._labelNinety.AutoSize = True
        Me._labelNinety.Name = "labelNinety"
        Flaechen(4).Controls.Add(Me._labelNinety)
        Me._labelNinetyOne.AutoSize = True
        Me._labelNinetyOne.Name = "labelNinetyOne"
        Flaechen(4).Controls.Add(Me._labelNinetyOne)
        Me._labelNinetyTwo.AutoSize = True
        Me._labelNinetyTwo.Name = "labelNinetyTwo"
        Flaechen(4).Controls.Add(Me._labelNinetyTwo)
        Me._labelNinetyThree.AutoSize = True
        Me._labelNinetyThree.Name = "labelNinetyThree"
        Flaechen(4).Controls.Add(Me._labelNinetyThree)
        Me._checkBoxOne.AutoSize = True
        Me._checkBoxOne.Name = "checkBoxOne"
        Me._checkBoxOne.Text = "checkBoxOne"
        Flaechen(4).Controls.Add(Me._checkBoxOne)
        Me._checkBoxTwo.AutoSize = True
        Me._checkBoxTwo.Name = "checkBoxTwo"
        Me._checkBoxTwo.Text = "checkBoxTwo"
        Flaechen(4).Controls.Add(Me._checkBoxTwo)
        Me._checkBoxThree.AutoSize = True
        Me._checkBoxThree.Name = "checkBoxThree"
        Me._checkBoxThree.Text = "checkBoxThree"
        Flaechen(4).Controls.Add(Me._checkBoxThree)
        Me._checkDbAdmin.AutoSize = True
        Me._checkDbAdmin.Name = "checkDbAdmin"
        Me._checkDbAdmin.Text = "checkDbAdmin"
        Flaechen(4).Controls.Add(Me._checkDbAdmin)
        Me._checkDbUserAdmin.AutoSize = True
        Me._checkDbUserAdmin.Name = "checkDbUserAdmin"
        Me._checkDbUserAdmin.Text = "checkDbUserAdmin"
        Flaechen(4).Controls.Add(Me._checkDbUserAdmin)
        Me._ownerCheck.AutoSize = True
        Me._ownerCheck.Name = "ownerCheck"
        Me._ownerCheck.Text = "ownerCheck"
        Flaechen(4).Controls.Add(Me._ownerCheck)
        Knoepfe.Dock = System.Windows.Forms.DockStyle.Bottom
        Knoepfe.Height = 76
        Knoepfe.FlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        Me._writeDbButton.AutoSize = True
        Me._writeDbButton.Name = "writeDbButton"
        Me._writeDbButton.Text = "alle schreiben: Db"
        Knoepfe.Controls.Add(Me._writeDbButton)
        Me._readDbButton.AutoSize = True
        Me._readDbButton.Name = "readDbButton"
        Me._readDbButton.Text = "alle lesen: Db"
        Knoepfe.Controls.Add(Me._readDbButton)
        Me._noneDbButton.AutoSize = True
        Me._noneDbButton.Name = "noneDbButton"
        Me._noneDbButton.Text = "alle kein: Db"
        Knoepfe.Controls.Add(Me._noneDbButton)
        Me._writeStammButton.AutoSize = True
        Me._writeStammButton.Name = "writeStammButton"
        Me._writeStammButton.Text = "alle schreiben: Stamm"
        Knoepfe.Controls.Add(Me._writeStammButton)
        Me._readStammButton.AutoSize = True
        Me._readStammButton.Name = "readStammButton"
        Me._readStammButton.Text = "alle lesen: Stamm"
        Knoepfe.Controls.Add(Me._readStammButton)
        Me._noneStammButton.AutoSize = True
        Me._noneStammButton.Name = "noneStammButton"
        Me._noneStammButton.Text = "alle kein: Stamm"
        Knoepfe.Controls.Add(Me._noneStammButton)
        Me._readAsmButton.AutoSize = True
        Me._readAsmButton.Name = "readAsmButton"
        Me._readAsmButton.Text = "alle lesen: Asm"
        Knoepfe.Controls.Add(Me._readAsmButton)
        Me._noneAsmButton.AutoSize = True
        Me._noneAsmButton.Name = "noneAsmButton"
        Me._noneAsmButton.Text = "alle kein: Asm"
        Knoepfe.Controls.Add(Me._noneAsmButton)
        Me._writeAsmButton.AutoSize = True
        Me._writeAsmButton.Name = "writeAsmButton"
        Me._writeAsmButton.Text = "alle schreiben: Asm"
        Knoepfe.Controls.Add(Me._writeAsmButton)
        Me._readGbButton.AutoSize = True
        Me._readGbButton.Name = "readGbButton"
        Me._readGbButton.Text = "alle lesen: Gb"
        Knoepfe.Controls.Add(Me._readGbButton)
        Me._noneGbButton.AutoSize = True
        Me._noneGbButton.Name = "noneGbButton"
        Me._noneGbButton.Text = "alle kein: Gb"
        Knoepfe.Controls.Add(Me._noneGbButton)
        Me._writeGbButton.AutoSize = True
        Me._writeGbButton.Name = "writeGbButton"
        Me._writeGbButton.Text = "alle schreiben: Gb"
        Knoepfe.Controls.Add(Me._writeGbButton)
        Me._readSnsButton.AutoSize = True
        Me._readSnsButton.Name = "readSnsButton"
        Me._readSnsButton.Text = "alle lesen: Sns"
        Knoepfe.Controls.Add(Me._readSnsButton)
        Me._noneSnsButton.AutoSize = True
        Me._noneSnsButton.Name = "noneSnsButton"
        Me._noneSnsButton.Text = "alle kein: Sns"
        Knoepfe.Controls.Add(Me._noneSnsButton)
        Me._writeSnsButton.AutoSize = True
        Me._writeSnsButton.Name = "writeSnsButton"
        Me._writeSnsButton.Text = "alle schreiben: Sns"
        Knoepfe.Controls.Add(Me._writeSnsButton)
        Me._resetNoneButton.AutoSize = True
        Me._resetNoneButton.Name = "resetNoneButton"
        Me._resetNoneButton.Text = "zurück: kein"
        Knoepfe.Controls.Add(Me._resetNoneButton)
        Me._resetReadButton.AutoSize = True
        Me._resetReadButton.Name = "resetReadButton"
        Me._resetReadButton.Text = "zurück: lesen"
        Knoepfe.Controls.Add(Me._resetReadButton)
        Me._resetWriteButton.AutoSize = True
        Me._resetWriteButton.Name = "resetWriteButton"
        Me._resetWriteButton.Text = "zurück: schreiben"
        Knoepfe.Controls.Add(Me._resetWriteButton)
        Me._threeButtons.Name = "ctlDreiButtons"
        Me._threeButtons.Size = New System.Drawing.Size(353, 32)
        Knoepfe.Controls.Add(Me._threeButtons)
        '
        'UserGroupRightsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 640)
        Me.Controls.Add(Me._kindTabs)
        Me.Controls.Add(Knoepfe)
        Me.Controls.Add(Me._panelOne)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "UserGroupRightsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rechte"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
