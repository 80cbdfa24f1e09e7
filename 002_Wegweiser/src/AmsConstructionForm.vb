<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AmsConstructionForm
    Inherits Wegweiser.frmParGrand

    'Wird vom Windows Form-Designer benötigt.

    ''' <summary>
    ''' Fields declared WithEvents let methods attach with a Handles clause. Assigning a different
    ''' control to one of these fields detaches those handlers from the old instance and attaches
    ''' them to the new one. Setting a field to Nothing leaves its handlers attached to no control.
    ''' </summary>
    Friend WithEvents _stepOnePage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A TabControl shows one of its TabPages at a time, and SelectedIndex counts pages from zero
    ''' in the order of its TabPages collection. The step pages and the about page declared here
    ''' show up only once they are added to that collection.
    ''' </summary>
    Friend WithEvents _amsTabControl As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Friend makes these control fields reachable from any code in the same assembly, not only
    ''' from this form. Renaming one therefore affects every such reference as well as any Handles
    ''' clause that names it.
    ''' </summary>
    Friend WithEvents _closeButton As System.Windows.Forms.Button

    Friend WithEvents _headerLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Each step name from one to eleven has a remark TextBox field and a remark Label field.
    ''' TextBox.Text returns an empty string rather than Nothing when cleared, so reading a remark
    ''' needs no Nothing check.
    ''' </summary>
    Friend WithEvents _stepOneRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepOneRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepTwoPage As System.Windows.Forms.TabPage
    Friend WithEvents _stepTwoRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepTwoRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepThreePage As System.Windows.Forms.TabPage
    Friend WithEvents _stepThreeRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepThreeRemarkLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The info labels are numbered by name only. Their declaration order here sets neither their
    ''' position, z-order nor tab order on the form.
    ''' </summary>
    Friend WithEvents _infoLabelTwo As System.Windows.Forms.Label
    Friend WithEvents _infoLabelThree As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFour As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFive As System.Windows.Forms.Label
    ' Friend WithEvents _inputBox As System.Windows.Forms.TextBox : InputBox (AmsConstructionForm.Fields.vb) defines _InputBox
    Friend WithEvents _infoLabelSix As System.Windows.Forms.Label
    Friend WithEvents _infoLabelSeven As System.Windows.Forms.Label
    Friend WithEvents _infoLabelEight As System.Windows.Forms.Label
    Friend WithEvents _stepFourPage As System.Windows.Forms.TabPage
    Friend WithEvents _stepFourRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepFourRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _infoLabelNine As System.Windows.Forms.Label
    Friend WithEvents _stepFivePage As System.Windows.Forms.TabPage
    Friend WithEvents _infoLabelTen As System.Windows.Forms.Label
    Friend WithEvents _stepFiveRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepFiveRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepSixPage As System.Windows.Forms.TabPage
    Friend WithEvents _stepSixRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepSixRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _infoLabelEleven As System.Windows.Forms.Label
    Friend WithEvents _stepSevenPage As System.Windows.Forms.TabPage
    Friend WithEvents _infoLabelTwelve As System.Windows.Forms.Label
    Friend WithEvents _stepSevenRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepSevenRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepEightPage As System.Windows.Forms.TabPage
    Friend WithEvents _infoLabelThirteen As System.Windows.Forms.Label
    Friend WithEvents _stepEightRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepEightRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepNinePage As System.Windows.Forms.TabPage
    Friend WithEvents _stepNineRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepNineRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _infoLabelNineteen As System.Windows.Forms.Label
    Friend WithEvents _stepTenPage As System.Windows.Forms.TabPage
    Friend WithEvents _stepTenRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _stepTenRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFourteen As System.Windows.Forms.Label
    Friend WithEvents _stepElevenPage As System.Windows.Forms.TabPage
    Friend WithEvents _stepElevenRemarkLabel As System.Windows.Forms.Label
    Friend WithEvents _stepElevenRemarkBox As System.Windows.Forms.TextBox
    Friend WithEvents _infoLabelFifteen As System.Windows.Forms.Label
    Friend WithEvents _aboutPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A TableLayoutPanel places each child it holds in a cell given by column and row, so the cell
    ''' decides where the child sits rather than a freely set Location.
    ''' </summary>
    Friend WithEvents _suePanelLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _infoLabelFortySeven As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFiftyFour As System.Windows.Forms.Label
    ''' <summary>
    ''' There is one progress label and one progress bar for each step from one through eleven.
    ''' _progressBarStepOne is declared further down, which changes nothing at run time.
    ''' </summary>
    Friend WithEvents _progressLabelStepEleven As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepTen As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepNine As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepEight As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepSeven As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepSix As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepFive As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepFour As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepThree As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepTwo As System.Windows.Forms.Label
    Friend WithEvents _progressLabelStepOne As System.Windows.Forms.Label
    ''' <summary>
    ''' A ProgressBar's Value must stay between Minimum and Maximum, which default to 0 and 100.
    ''' Under those defaults, setting Value to 50 fills half the bar, while setting it to 101 raises
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents _progressBarStepEleven As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepTen As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepNine As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepEight As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepSeven As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepSix As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepFive As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepFour As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepThree As System.Windows.Forms.ProgressBar
    Friend WithEvents _progressBarStepTwo As System.Windows.Forms.ProgressBar
    Friend WithEvents _infoLabelSixteen As System.Windows.Forms.Label
    Friend WithEvents _infoLabelSeventeen As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFortyThree As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFortyFour As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFortyFive As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFortySix As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFortyEight As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFortyNine As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFifty As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFiftyOne As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFiftyTwo As System.Windows.Forms.Label
    Friend WithEvents _infoLabelFiftyThree As System.Windows.Forms.Label
    Friend WithEvents _progressBarStepOne As System.Windows.Forms.ProgressBar
    Friend WithEvents _tableLayoutPanelOne As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _infoLabelEighteen As System.Windows.Forms.Label
    Friend WithEvents _infoLabelTwenty As System.Windows.Forms.Label
    ''' <summary>
    ''' PerformStep and Increment clip at Maximum instead of throwing. For example, with Value 95
    ''' and Step 10, PerformStep leaves Value at 100 under the default range.
    ''' </summary>
    Friend WithEvents _generalProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents _tableLayoutPanelTwo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents _infoLabelTwentyOne As System.Windows.Forms.Label
    Friend WithEvents _infoLabelTwentyTwo As System.Windows.Forms.Label
    Friend WithEvents _generalProgressBarTwo As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' Click is raised on the UI thread. A long operation run directly in its handler keeps the
    ''' form from repainting or reacting until the handler returns.
    ''' </summary>
    Friend WithEvents _openAmsButton As System.Windows.Forms.Button
    Friend WithEvents _exportAmsButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A DataGridView shows rows either from its own Rows collection or from a DataSource. Once
    ''' DataSource is set, calling Rows.Add throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents _textGridOne As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridTwo As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridThree As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridFour As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridFive As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridSeven As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridEight As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridNine As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridTen As System.Windows.Forms.DataGridView
    Friend WithEvents _textGridEleven As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' _textGridSix is declared after _textGridEleven, but field order has no effect at run time.
    ''' </summary>
    Friend WithEvents _textGridSix As System.Windows.Forms.DataGridView
    Friend WithEvents _certButton As System.Windows.Forms.Button
    ''' <summary>
    ''' One ToolTip component serves any number of controls, with the text set separately for each
    ''' control.
    ''' </summary>
    Friend WithEvents _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A LinkLabel raises LinkClicked in addition to Click. The control itself navigates nowhere,
    ''' so opening any target is left to the handler.
    ''' </summary>
    Friend WithEvents _linkLabelOne As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' ShowDialog returns DialogResult.OK only when the user confirms a choice. SelectedPath should
    ''' be read only in that case, because on Cancel it keeps whatever it held before.
    ''' </summary>
    Friend WithEvents _folderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents _infoLabelTwentyThree As System.Windows.Forms.Label
    Friend WithEvents _amsPathButton As System.Windows.Forms.Button
    ''' <summary>
    ''' _amsPathBox is a plain TextBox, so a path typed into it is free text and may name a folder
    ''' that does not exist until code checks it.
    ''' </summary>
    Friend WithEvents _amsPathBox As System.Windows.Forms.TextBox
    Friend WithEvents _linkLabel2015 As System.Windows.Forms.LinkLabel
    Friend WithEvents _infoLabelTwentyFour As System.Windows.Forms.Label
    Friend WithEvents _amsVersionButton As System.Windows.Forms.Button
    Friend WithEvents _convertButton15To22 As System.Windows.Forms.Button
    Friend WithEvents _linkLabel2022 As System.Windows.Forms.LinkLabel
    Friend WithEvents _infoLabelTwentyFive As System.Windows.Forms.Label
    Friend WithEvents _linkLabel15To22 As System.Windows.Forms.LinkLabel
    Friend WithEvents _docsButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch the controls
    ''' directly without Invoke. The form cannot respond to input while that handler runs.
    ''' </summary>
    Friend WithEvents _timer As System.Windows.Forms.Timer
    Friend WithEvents _exportWhatButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A Panel groups its child controls so they move, hide and enable together with it. Setting
    ''' the panel's Enabled to False disables every child it holds.
    ''' </summary>
    Friend WithEvents _tabThreePanel As System.Windows.Forms.Panel
    Friend WithEvents _infoLabelTwentySix As System.Windows.Forms.Label

#Region "Variablen"

    ''' <summary>
    ''' A Dim at class level in a class is Private, so these three fields are reachable only from
    ''' this class, across all of its partial declarations.
    ''' </summary>
    Dim _databaseOne As lorreVel.DBDaten
    Dim _databaseTwo As lorreVel.DBDaten
    ''' <summary>
    ''' _selectedFolder is Nothing rather than an empty string until it is assigned.
    ''' String.IsNullOrEmpty covers both cases when checking whether a folder was chosen.
    ''' </summary>
    Dim _selectedFolder As String

    ''' <summary>
    ''' A Bitmap keeps its GDI+ resources until it is disposed. Assigning a new Bitmap to one of
    ''' these fields does not release the one it held before.
    ''' </summary>
    Private _imageOn As System.Drawing.Bitmap
    ''' <summary>
    ''' _imageOff follows the same disposal rule as _imageOn. A Bitmap created from a file name also
    ''' keeps that file locked until the Bitmap is disposed.
    ''' </summary>
    Private _imageOff As System.Drawing.Bitmap

    ''' <summary>
    ''' ProcessState is Public, so code outside this form can read and change it at any time.
    ''' Renaming it or changing its type affects those callers too.
    ''' </summary>
    Public ProcessState As Integer
    ''' <summary>
    ''' _pendingCount starts at 0. Visual Basic checks Integer arithmetic by default, so going past
    ''' 2,147,483,647 raises OverflowException instead of wrapping to a negative number.
    ''' </summary>
    Private _pendingCount As Integer
    ''' <summary>
    ''' _activeDatabase has the same type as _databaseOne and _databaseTwo, so either of them can be
    ''' assigned to it.
    ''' </summary>
    Private _activeDatabase As lorreVel.DBDaten
    ''' <summary>
    ''' DateField is Private even though it starts with a capital letter like the Public
    ''' ProcessState, so only this class can reach it.
    ''' </summary>
    Private DateField As lorreVel.jvDatum

#End Region

End Class
