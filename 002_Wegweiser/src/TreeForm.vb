' Builds and edits a tree whose nodes represent records of the plan identified by SgpId.
' SigeplanFormLaden must run first: it opens the data sources, fills lists and combo boxes,
' assigns sort numbers and only then populates ClassTree. _viewMode, set in the constructor, gates
' the rest. Mode 1 locks most controls, and edit handlers such as AddPlanEntry exit below mode 2.
' AddPlanEntry walks up from the selected node to an ancestor, collects entries through a dialog
' and saves one row per entry. It then adds tree nodes through AddMeasureNode or CreateTreeNode,
' which attaches the new node under its parent by name.
Imports lorreVel

Partial Public Class TreeForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TitleLabel2 As System.Windows.Forms.Label
    Friend WithEvents ConfirmButton2 As System.Windows.Forms.Button
    Friend WithEvents DateSelector As lorreVel.jvDatum
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HoverButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents NotesTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents HelpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents RemarksTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents ListGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HintLabel2 As System.Windows.Forms.Label
    Friend WithEvents EditButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton2 As System.Windows.Forms.Button
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button
    Friend WithEvents MoveDownButton As System.Windows.Forms.Button
    Friend WithEvents DragTargetButton As System.Windows.Forms.Button

#Region " Eigene Ereignisse, Enumerationen "
#End Region


    ''' <summary>
    ''' InitializeComponent has to run before anything else so the designer controls exist. Id is
    ''' kept in SgpId, which later queries append to their lookup strings. iRechte replaces the
    ''' default mode of 2, so passing 1 gives the read-only path.
    ''' </summary>
    Public Sub New(Id As Integer, iRechte As Integer)

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        SgpId = Id
        _viewMode = iRechte


    End Sub

#Region " Klassenvariable "
    Private _employeeResponsibleChecked As Boolean = False
    Private _followUpResponsibleChecked As Boolean = False

    'classvariablen für die Backcol
    Private _lastSelectedIndex As Integer = CInt(1.0! * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Together with _lastSelectedIndex, this is handed to sbBckCol on every Paint. Field
    ''' initializers run once at construction, so later resizes of the form do not change it.
    ''' </summary>
    Private _pendingIndex As Integer = CInt(Me.Width / 3)

    ''' <summary>
    ''' Only two cases are tested: edit handlers exit when this is below 2, and SigeplanFormLaden
    ''' locks the controls when it equals exactly 1.
    ''' </summary>
    Private _viewMode As Integer = 2 '1=lesen, 2=schreiben/editieren/anlegen

    Public PendingRefresh As Boolean = False
    Public SuppressUpdates As Boolean = False
    Public IsReadOnly As Boolean = False
    Private _isGewerkSelected As Boolean = False
    Public CheckTrackingEnabled As Boolean = False
    Private _editingNodeName As String = ""

    Public EditKnotenTag As String = ""
    Public CurrentTitle As String = ""
    Public PendingNodeName As String = ""
    Private _isDirty As Boolean = False
    Public CheckRevertPending As Boolean = False
    Private _isHovering As Boolean = False
    Private _isInitialized As Boolean = False
    Private _isLabelEditing As Boolean = False
    Private _periods As New List(Of DateRange)
    Public DateRows As New List(Of DateRow)
#End Region

    ''' <summary>
    ''' Repaints the background on every Paint event, using the two values computed at construction.
    ''' </summary>
    Private Sub PaintBackground(sender As Object, e As PaintEventArgs) Handles Me.Paint
        modShared.sbBckCol(Me, e, _lastSelectedIndex, _pendingIndex, 0, 1)
    End Sub

    ''' <summary>
    ''' Requires the form to be an MDI child of a frmSgpClsStart, because the cast targets that
    ''' type.
    ''' </summary>
    Private Sub CloseParentWindow(sender As Object, e As EventArgs) Handles HoverActionButton.Click
        CType(MdiParent, frmSgpClsStart).sgClose()
    End Sub

    ''' <summary>
    ''' All steps share one Try, so a failure in any loading step skips the rest, including the
    ''' button states set at the end.
    ''' </summary>
    Public Sub SigeplanFormLaden()
        Try
            NodeData = New DBDaten(AppGlobals.SecondaryConnection)
            Dim blnOK As Boolean = NodeData.HoleDaten(ResourceStrings.LookupString(132756), True, False)
            _secondaryDatabase = New DBDaten(AppGlobals.FDB)
            FillListItems()
            FillComboBoxes()
            ' Sort numbers are assigned before PopulateTree, so the tree is built from records
            ' that already carry them.
            ModSortNummernvergeben()
            PopulateTree()
            ' In read mode the first root node is selected and KnotenClick is run for it before
            ' locking, so its details are shown even though the controls are then disabled.
            If _viewMode = 1 Then
                If ClassTree.Nodes.Count > 0 Then
                    ClassTree.SelectedNode = ClassTree.Nodes(0)
                    KnotenClick(ClassTree.SelectedNode)
                End If
                AppGlobals.SetControlsEnabled(Me.Controls, False)
                ' SetControlsEnabled disabled everything, so these two lists are switched back on
                ' afterwards to stay usable for viewing.
                ExtraCheckedList.Enabled = True
                ItemsCheckedList.Enabled = True
            End If
            FirstRadioButton.Checked = True
            ' Each call of this method adds one more subscription, so SetDirtyFlag would run once
            ' per call for every DatumSchliessen event.
            AddHandler DateSelector.DatumSchliessen, AddressOf SetDirtyFlag
            PendingRefresh = True
            SetButtonState(False, False)
            DragTargetButton.Enabled = True
            HoverButton.Enabled = True
            HoverActionButton.Enabled = True
            _isPrinting = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Read-only mode (below 2) ignores the click.
    ''' </summary>
    Private Sub RefreshForRights(sender As Object, e As EventArgs) Handles RefreshButton.Click
        If _viewMode < 2 Then Exit Sub
        UpdateTreeControls()
    End Sub

    ''' <summary>
    ''' Checks run in order: edit rights, no label edit in progress, a non-empty tree, then a
    ''' selection. Each failed check shows its message and returns before any data is read.
    ''' </summary>
    Private Sub AddPlanEntry(sender As Object, e As EventArgs) Handles AddEntryButton.Click
        Try
            Dim tnOE As System.Windows.Forms.TreeNode = Nothing
            If _viewMode < 2 Then Exit Sub
            If _isLabelEditing Then
                MsgBox(ResourceStrings.LookupString(132833), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If ClassTree.Nodes.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(132636), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If ClassTree.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(132673), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            Dim tnSel As System.Windows.Forms.TreeNode = ClassTree.SelectedNode
            ' The first three characters of the tag give the node's level. The match walks up zero
            ' to three parents, so a node of the third listed kind resolves to its grandparent. A
            ' tag that matches no case leaves tnOE Nothing, and the method exits on the next line.
            Select Case Mid(tnSel.Tag.ToString(), 1, 3)
                Case ResourceStrings.LookupString(37564)
                    tnOE = tnSel
                Case ResourceStrings.LookupString(11633)
                    tnOE = tnSel.Parent
                Case ResourceStrings.LookupString(11623)
                    tnOE = tnSel.Parent.Parent
                Case ResourceStrings.LookupString(11629)
                    tnOE = tnSel.Parent.Parent.Parent
            End Select
            If tnOE Is Nothing Then Exit Sub
            ' The id is the tag from its fourth character on, and intParentId is the name from its
            ' second character on. A tag "ABC42" gives 42, and a name "N7" gives 7.
            Dim intOeId As Integer = Integer.Parse(Mid(tnOE.Tag.ToString(), 4))
            Dim intParentId As Integer = Integer.Parse(Mid(tnOE.Name, 2))
            Dim dbOE As New DBDaten(AppGlobals.FDB)
            ' Rows(0) is read directly, so the lookup for SgpId must return at least one row.
            dbOE.HoleDaten(ResourceStrings.LookupString(84433) & CStr(SgpId), True, False)
            Using frmZuordnung As New frmMAFunktionzuOE(intOeId, dbOE.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString(), _viewMode)
            frmZuordnung.lblText = tnOE.Text.ToString()
            frmZuordnung.DicNeu = New Dictionary(Of String, String)
            ' The active tab is switched only while the dialog is open and restored before the
            ' result is checked.
            Dim oldTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
            AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanModuleNeu
            Dim dlgResult As DialogResult = frmZuordnung.ShowDialog()
            AppGlobals.ActiveTab = oldTab
            If Not (dlgResult = DialogResult.OK) Then Exit Sub
            Dim dbZuordnung As New DBDaten(AppGlobals.FDB)
            Dim dbMax As New DBDaten(AppGlobals.FDB)
            Dim blnGefunden As Boolean = False
            ' DicNeu is filled by the dialog. Keys and values are read by the same index, so entry
            ' i's id and text belong together.
            For i As Integer = 0 To frmZuordnung.DicNeu.Count - 1
                dbZuordnung.HoleDaten(ResourceStrings.LookupString(133003), True, False)
                Dim intFunktionId As Integer = CInt(frmZuordnung.DicNeu.Keys.ElementAtOrDefault(i))
                Dim strText As String = frmZuordnung.DicNeu.Values.ElementAtOrDefault(i)
                Dim newRow As DataRow = dbZuordnung.Tabelle.NewRow()
                newRow(ResourceStrings.LookupString(44659)) = intOeId
                newRow(ResourceStrings.LookupString(40747)) = intFunktionId
                ' The maximum is queried again on every pass, after the previous row was saved.
                ' Consecutive entries therefore get increasing numbers: with a stored maximum of
                ' 4, two entries get 5 and 6. No row or a null maximum starts at 1.
                dbMax.HoleDaten(ResourceStrings.LookupString(133086) & CStr(intOeId), True, False)
                If dbMax.AnzahlZeilen = 0 Then
                    newRow(ResourceStrings.LookupString(40857)) = 1
                Else
                    If dbMax.Tabelle.Rows(0)(0) Is DBNull.Value Then
                        newRow(ResourceStrings.LookupString(40857)) = 1
                    Else
                        newRow(ResourceStrings.LookupString(40857)) = CInt(dbMax.Tabelle.Rows(0)(0).ToString()) + 1
                    End If
                End If
                ' The id range picks the node kind. 99999 goes to AddMeasureNode, while 100000 or
                ' more reads caption and description from dbGef and goes through CreateTreeNode.
                If intFunktionId < 100000 Then
                    newRow(ResourceStrings.LookupString(46883)) = ResourceStrings.LookupString(77698)
                    dbZuordnung.Tabelle.Rows.Add(newRow)
                    dbZuordnung.Speichern("", Nothing)
                    ' The record id is taken from the row after Speichern, so whatever that column
                    ' holds after saving becomes the node's id.
                    AddMeasureNode(intOeId, intParentId, intFunktionId, strText, CInt(newRow(ResourceStrings.LookupString(36576)).ToString()))
                Else
                    Dim dbGef As New DBDaten(AppGlobals.FDB)
                    dbGef.HoleDaten(ResourceStrings.LookupString(132883) & intFunktionId.ToString(), False, False)
                    newRow(ResourceStrings.LookupString(46883)) = ResourceStrings.LookupString(132966)
                    dbZuordnung.Tabelle.Rows.Add(newRow)
                    dbZuordnung.Speichern("", Nothing)
                    Dim intErg As Integer = CreateTreeNode(intParentId, CInt(newRow(ResourceStrings.LookupString(36576)).ToString()), CInt(newRow(ResourceStrings.LookupString(40747)).ToString()), dbGef.Tabelle.Rows(0)(ResourceStrings.LookupString(57376)).ToString(), dbGef.Tabelle.Rows(0)(ResourceStrings.LookupString(58310)).ToString(), intOeId)
                End If
            Next
            End Using
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Creates one node under the node named by intParentId and lets AddHazardNodes fill it. It
    ''' returns 0 when no exception occurs and -1 after the error has been reported.
    ''' </summary>
    Private Function CreateTreeNode(intParentId As Integer, intRecordId As Integer, intItemId As Integer, strCaption As String, strDescription As String, intOwnerId As Integer) As Integer
        Try
            Dim tnNeu As System.Windows.Forms.TreeNode
            Dim tnParent As System.Windows.Forms.TreeNode
            Dim dbTmp As New DBDaten(AppGlobals.FDB)
            tnNeu = New System.Windows.Forms.TreeNode()
            ' Hakensetzen decides the checked state, which picks the image pair and is also passed
            ' on to AddHazardNodes.
            Dim blnHaken As Boolean = clsSigePlanTools.Hakensetzen(intOwnerId, ResourceStrings.LookupString(36576), intRecordId, SgpId, 0)
            Dim blnChecked As Boolean
            If blnHaken Then
                tnNeu.ImageKey = ResourceStrings.LookupString(30797)
                tnNeu.SelectedImageKey = ResourceStrings.LookupString(138560)
                blnChecked = True
            Else
                tnNeu.ImageKey = ResourceStrings.LookupString(30810)
                tnNeu.SelectedImageKey = ResourceStrings.LookupString(138576)
                blnChecked = False
            End If
            Dim dbTmp2 As New DBDaten(AppGlobals.FDB)
            ' The name combines the item id and the parent id. The parent lookup below uses the
            ' same second prefix plus intParentId, so parent nodes must be named in that form.
            tnNeu.Name = ResourceStrings.LookupString(7964) & CStr(intItemId) & ResourceStrings.LookupString(7962) & CStr(intParentId)
            tnNeu.Text = strCaption & ResourceStrings.LookupString(46737) & strDescription
            tnNeu.Tag = ResourceStrings.LookupString(132961) & CStr(intRecordId)
            tnParent = FindNodeByName(ResourceStrings.LookupString(7962) & intParentId.ToString())
            ' If no node with that name exists, nothing is added and no child nodes are created.
            If tnParent IsNot Nothing Then
                tnParent.Nodes.Add(tnNeu)
                CreateTreeNode = AddHazardNodes(tnNeu, intParentId, intRecordId, intOwnerId, intItemId, blnChecked)
            End If
            Return 0
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return -1
        End Try
    End Function

End Class
