' Collects the main window's helpers for picking, linking, editing and printing records. Several
' variants configure and show the frmUeber selection dialog and return its selectedObjID string.
' RunSelectionAndAssign splits that string on a resource separator and links each ID to an
' organisation unit with the write that AppGlobals.ActiveTab calls for. OpenEditorForTab and
' DeleteAssignment likewise branch on the tab, reading frmMain's grid, labels and tree, and
' filling the shared DatabaseUpdater.ReadOnlyIds. Printing runs each queued file on a worker
' thread; RunPrintQueue creates the process list that PrintWithShell fills and watches the
' _stopRequested flag that RequestStop sets.
Imports System.IO
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports lorreVel
Imports Res = ResourceStrings

Friend Module PrintHelpers

    ''' <summary>
    ''' Tab the next dialog belongs to. Every selection helper, OpenObject and OpenTabForm overwrite
    ''' it before building frmUeber. Within this module RunSelectionAndAssign reads it only to
    ''' preload the record ID for the Begehungsprotokoll tab. It is separate from
    ''' AppGlobals.ActiveTab, which drives the assignment and editor switches.
    ''' </summary>
    Public CurrentTab As AppGlobals.SelectedTabNames
    ''' <summary>
    ''' Copied from PrintJobData by RunPrintQueue. While True, OpenFileByExtension skips the one
    ''' extension that PrintWithShell handles, so no external program is started for it.
    ''' </summary>
    Public ExternalViewerOff As Boolean
    ''' <summary>
    ''' Also copied from the print job; chooses which of two message texts appears when a queued
    ''' file does not exist.
    ''' </summary>
    Public ShowDetailedMessages As Boolean
    ''' <summary>
    ''' IDs of processes started by PrintWithShell, kept so that a stop request can kill them.
    ''' RunPrintQueue creates a fresh list at the start of every run, so the list holds only the
    ''' current queue's processes.
    ''' </summary>
    Private _printProcessIds As List(Of Integer)
    ''' <summary>
    ''' Cancel flag for the print queue. It is cleared before the loop, set by RequestStop from the
    ''' progress form's stop button, and checked between files and while waiting on each print
    ''' thread. Setting it ends the queue, but a print thread that is already running is not ended.
    ''' </summary>
    Public _stopRequested As Boolean

    ''' <summary>
    ''' Win32 ShellExecute from shell32, used by OpenFileByExtension for one extension. The returned
    ''' handle is converted to an Integer and otherwise not examined.
    ''' </summary>
    <DllImport("shell32", EntryPoint:="ShellExecute")>
    Public Function ShellExecute(ByVal hwnd As IntPtr,
        ByVal lpOperation As String, ByVal lpFile As String,
        ByVal lpParameters As String, ByVal lpDirectory As String,
        ByVal nShowCmd As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Excel instance of the print in progress. PrintWithExcel assigns it and resets it to Nothing
    ''' in its Finally block, so RunPrintQueue's stop handling finds an instance only while a
    ''' workbook is being printed.
    ''' </summary>
    Private _excelApp As Microsoft.Office.Interop.Excel.Application = Nothing

    ''' <summary>
    ''' Entry point for linking existing records to the given organisation unit. It takes the tab
    ''' from AppGlobals.ActiveTab and calls RunSelectionAndAssign with overview mode off and assign
    ''' on, so the chosen IDs are written to the database.
    ''' </summary>
    Public Sub OpenObject(ByVal orgUnitId As Integer, ByVal owner As System.Windows.Forms.Form)
        CurrentTab = AppGlobals.ActiveTab
        RunSelectionAndAssign(orgUnitId, False, owner, 0, True)
    End Sub

    ''' <summary>
    ''' Shows the overview list for a tab without linking anything: overview mode is True and assign
    ''' is False, so RunSelectionAndAssign only displays the dialog. The current user level is
    ''' passed as the organisation unit, and recordId is used only for the Begehungsprotokoll tab.
    ''' </summary>
    Public Sub OpenTabForm(ByVal tab As AppGlobals.SelectedTabNames, ByVal owner As System.Windows.Forms.Form, Optional ByVal recordId As Integer = 0)
        CurrentTab = tab
        RunSelectionAndAssign(AppGlobals.CurrentUserLevel, True, owner, recordId, False)
    End Sub

    ''' <summary>
    ''' Configures a frmUeber for the tab and returns its selectedObjID after the modal dialog
    ''' closes; with multiSelect the callers split it into several IDs. The reserved argument is
    ''' accepted but not read. Compared with ShowSelectionDialogWithUnit, this variant also turns on
    ''' the New button and passes functionFilter to maFktFilter.
    ''' </summary>
    Public Function ShowSelectionDialog(ByVal tab As AppGlobals.SelectedTabNames, Optional ByVal overviewProcess As Boolean = False, Optional ByVal personId As Integer = 0, Optional ByVal reserved As Boolean = False, Optional ByVal useOrgUnit As Boolean = True, Optional ByVal multiSelect As Boolean = True, Optional ByVal excludeList As List(Of Integer) = Nothing, Optional ByVal tableName As String = "", Optional ByVal hiddenColumn As String = "", Optional ByVal onlyList As List(Of Integer) = Nothing, Optional ByVal functionFilter As String = "") As String
        CurrentTab = tab
        Dim dialog = New frmUeber
        ' With useOrgUnit the dialog gets the current user level as text; passing False sets
        ' OrgUnit to Nothing, so no unit is handed over.
        If useOrgUnit Then dialog.OrgUnit = AppGlobals.CurrentUserLevel.ToString Else dialog.OrgUnit = Nothing
        dialog.OverViewProcess = overviewProcess
        dialog.intPersID = personId
        dialog.PagesGrid.MultiSelect = multiSelect
        dialog.OhneListe = excludeList
        dialog.NurListe = onlyList
        dialog.OhneSpalte = hiddenColumn
        dialog.Tabname = tableName
        dialog.listForForms = False
        dialog.showBtnNew = True
        dialog.maFktFilter = functionFilter
        dialog.ShowDialog()
        Return dialog.selectedObjID
    End Function

    ''' <summary>
    ''' Employee variant. The tab is fixed to Mitarbeiter, and the dialog receives a table name, an
    ''' ID, a date range and the overview items. Multi-select is always on, no organisation unit is
    ''' set, and the caller decides whether the New button is shown.
    ''' </summary>
    Public Function ShowEmployeeSelection(ByVal tableName As String, ByVal id As Integer, ByVal startDate As Date, ByVal endDate As Date, ByVal items As List(Of DocumentTools.DocumentEntry), ByVal excludeList As List(Of Integer), ByVal onlyList As List(Of Integer), ByVal showNewButton As Boolean) As String
        CurrentTab = AppGlobals.SelectedTabNames.Mitarbeiter
        Dim dialog As New frmUeber
        With dialog
            .Tabname = tableName
            .vId = id
            .bShowTUeb = True
            .FromDate = startDate
            .ToDate = endDate
            .OverViewProcess = False
            .intPersID = 0
            .PagesGrid.MultiSelect = True
            .OhneListe = excludeList
            .NurListe = onlyList
            .listForForms = False
            .showBtnNew = showNewButton
            .OverviewItems = items
            .ShowDialog()
        End With
        Return dialog.selectedObjID
    End Function

    ''' <summary>
    ''' Same setup as ShowSelectionDialog, except that showBtnNew and the function filter are left
    ''' at the dialog's own values.
    ''' </summary>
    Public Function ShowSelectionDialogWithUnit(ByVal tab As AppGlobals.SelectedTabNames, Optional ByVal overviewProcess As Boolean = False, Optional ByVal personId As Integer = 0, Optional ByVal reserved As Boolean = False, Optional ByVal useOrgUnit As Boolean = True, Optional ByVal multiSelect As Boolean = True, Optional ByVal excludeList As List(Of Integer) = Nothing, Optional ByVal tableName As String = "", Optional ByVal hiddenColumn As String = "", Optional ByVal onlyList As List(Of Integer) = Nothing) As String
        CurrentTab = tab
        Dim dialog = New frmUeber
        If useOrgUnit Then dialog.OrgUnit = AppGlobals.CurrentUserLevel.ToString Else dialog.OrgUnit = Nothing
        dialog.OverViewProcess = overviewProcess
        dialog.intPersID = personId
        dialog.PagesGrid.MultiSelect = multiSelect
        dialog.OhneListe = excludeList
        dialog.NurListe = onlyList
        dialog.OhneSpalte = hiddenColumn
        dialog.Tabname = tableName
        dialog.listForForms = False
        dialog.ShowDialog()
        Return dialog.selectedObjID
    End Function

    ''' <summary>
    ''' Same as ShowSelectionDialogWithUnit but with the New button switched on.
    ''' SelectConstructionSite and SelectObject call it with only the tab, so every other option
    ''' takes its default: current user level, multi-select, and no lists.
    ''' </summary>
    Public Function ShowSelectionDialogWithNew(ByVal tab As AppGlobals.SelectedTabNames, Optional ByVal overviewProcess As Boolean = False, Optional ByVal personId As Integer = 0, Optional ByVal reserved As Boolean = False, Optional ByVal useOrgUnit As Boolean = True, Optional ByVal multiSelect As Boolean = True, Optional ByVal excludeList As List(Of Integer) = Nothing, Optional ByVal tableName As String = "", Optional ByVal hiddenColumn As String = "", Optional ByVal onlyList As List(Of Integer) = Nothing) As String
        CurrentTab = tab
        Dim dialog As New frmUeber
        If useOrgUnit Then dialog.OrgUnit = AppGlobals.CurrentUserLevel.ToString Else dialog.OrgUnit = Nothing
        dialog.OverViewProcess = overviewProcess
        dialog.intPersID = personId
        dialog.PagesGrid.MultiSelect = multiSelect
        dialog.OhneListe = excludeList
        dialog.NurListe = onlyList
        dialog.OhneSpalte = hiddenColumn
        dialog.Tabname = tableName
        dialog.listForForms = False
        dialog.showBtnNew = True
        dialog.ShowDialog()
        Return dialog.selectedObjID
    End Function

    ''' <summary>
    ''' Variant with a two-way flag. copyGroup is written to showGrpBxCopy before the dialog opens
    ''' and read back afterwards, so the caller receives whatever value the dialog left in that
    ''' property.
    ''' </summary>
    Public Function ShowSelectionDialogRef(ByRef copyGroup As Boolean, ByVal tab As AppGlobals.SelectedTabNames, Optional ByVal overviewProcess As Boolean = False, Optional ByVal personId As Integer = 0, Optional ByVal reserved As Boolean = False, Optional ByVal useOrgUnit As Boolean = True, Optional ByVal multiSelect As Boolean = True, Optional ByVal excludeList As List(Of Integer) = Nothing, Optional ByVal tableName As String = "", Optional ByVal hiddenColumn As String = "", Optional ByVal onlyList As List(Of Integer) = Nothing) As String
        CurrentTab = tab
        Dim dialog = New frmUeber
        If useOrgUnit Then dialog.OrgUnit = AppGlobals.CurrentUserLevel.ToString Else dialog.OrgUnit = Nothing
        dialog.OverViewProcess = overviewProcess
        dialog.intPersID = personId
        dialog.PagesGrid.MultiSelect = multiSelect
        dialog.OhneListe = excludeList
        dialog.NurListe = onlyList
        dialog.OhneSpalte = hiddenColumn
        dialog.Tabname = tableName
        dialog.listForForms = False
        dialog.showGrpBxCopy = copyGroup
        dialog.ShowDialog()
        copyGroup = dialog.showGrpBxCopy
        Return dialog.selectedObjID
    End Function

    ''' <summary>
    ''' List variant for forms: listForForms is True, and no organisation unit, exclude list or
    ''' include list is set. Multi-select is off unless requested, and noButtons is passed straight
    ''' through.
    ''' </summary>
    Public Function ShowSimpleSelection(ByVal tab As AppGlobals.SelectedTabNames, Optional ByVal noButtons As Boolean = False, Optional ByVal multiSelect As Boolean = False) As String
        CurrentTab = tab
        Dim dialog = New frmUeber
        With dialog
            .OverViewProcess = False
            .listForForms = True
            .noButtons = noButtons
            .PagesGrid.MultiSelect = multiSelect
        End With
        dialog.ShowDialog()
        Return dialog.selectedObjID
    End Function

    ''' <summary>
    ''' Overview-mode counterpart of ShowSelectionDialogRef. OverViewProcess is True, and copyGroup
    ''' is passed in and read back in the same way.
    ''' </summary>
    Public Function ShowGroupCopySelection(ByRef copyGroup As Boolean, ByVal tab As AppGlobals.SelectedTabNames, Optional ByVal noButtons As Boolean = False, Optional ByVal multiSelect As Boolean = False) As String
        CurrentTab = tab
        Dim dialog As New frmUeber
        With dialog
            .OverViewProcess = True
            .noButtons = noButtons
            .PagesGrid.MultiSelect = multiSelect
            .showGrpBxCopy = copyGroup
            .listForForms = False
            .ShowDialog()
        End With
        copyGroup = dialog.showGrpBxCopy
        Return dialog.selectedObjID
    End Function

    ''' <summary>
    ''' Shows the selection dialog for an organisation unit and, when assign is True, links every
    ''' chosen ID to that unit with the write that fits AppGlobals.ActiveTab. It returns Nothing on
    ''' every path, so results are visible only in the database. For several tabs an existing link
    ''' is found by loading the ID filtered by the unit. A second, unfiltered load then asks the
    ''' user before linking an ID that is already used elsewhere. Any exception in the linking part
    ''' goes to clsJvErr.jvErr and ends processing of the remaining IDs.
    ''' </summary>
    Public Function RunSelectionAndAssign(ByVal orgUnitId As Integer, ByVal overviewMode As Boolean, ByVal owner As Form, Optional ByVal recordId As Integer = 0, Optional ByVal assign As Boolean = False) As String
        Dim data = New DBDaten(AppGlobals.FDB)
        Dim dialog = New frmUeber
        ' Outside overview mode, SiGePlan and Unterlagen links need a parent of the unit. A
        ' GetParentId result below zero means there is none, so the user sees a message and no
        ' dialog opens.
        If Not overviewMode Then
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanClassic Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanAlternative Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.SiGePlanDirekt Then
                Dim parentId = DatabaseMaintenance.GetParentId(orgUnitId)
                If parentId < 0 Then MsgBox(Res.LookupString(578187), MsgBoxStyle.Information, Res.LookupString(29299)) : Return Nothing
            End If
            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Unterlagen Then
                Dim parentId = DatabaseMaintenance.GetParentId(orgUnitId)
                If parentId < 0 Then MsgBox(Res.LookupString(578242), MsgBoxStyle.Information, Res.LookupString(29299)) : Return Nothing
            End If
        End If
        ' Only this tab preselects a record: recordId is written as text into selectedObjID before
        ' the dialog opens.
        If CurrentTab = AppGlobals.SelectedTabNames.Begehungsprotokoll Then dialog.selectedObjID = recordId.ToString
        dialog.OrgUnit = orgUnitId.ToString
        dialog.OverViewProcess = overviewMode
        ' Selection mode sets bZuordnenausAllen, while overview mode leaves it at the dialog's
        ' default.
        If overviewMode = False Then dialog.bZuordnenausAllen = True
        dialog.OhneListe = Nothing
        ' The owner form fades while the modal dialog is open and fades back after the dialog
        ' closes.
        FadeEffect.BeginFadeIn(owner, False)
        dialog.ShowDialog()
        FadeEffect.BeginFadeOut(owner)
        Try
            ' In VB, comparing a String with Nothing using <> treats Nothing as an empty string,
            ' so this guard skips both a null and an empty selection. It also skips the text of
            ' resource 29313. And evaluates all three operands, none of which has side effects.
            If dialog.selectedObjID <> Nothing And dialog.selectedObjID <> Res.LookupString(29313) And assign = True Then
                Select Case AppGlobals.ActiveTab
                    Case AppGlobals.SelectedTabNames.Mitarbeiter
                        If dialog.selectedObjID <> Nothing Then
                            Dim label As String = Nothing
                            Dim doAssign As Boolean
                            ' Split yields one string per selected ID, so three IDs give three
                            ' elements. Each element is appended to the resource query text to
                            ' build the lookup.
                            Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                            For idx = 0 To ids.Count - 1
                                doAssign = True
                                ' First load: the ID filtered by the target unit. Any row means
                                ' the person is already linked to this unit, so a message names
                                ' them and doAssign becomes False.
                                data.HoleDaten(Res.LookupString(578073) + ids(idx) + Res.LookupString(300571) & orgUnitId)
                                If data.AnzahlZeilen > 0 Then label = DatabaseMaintenance.GetDisplayLabel(CInt(ids(idx))) : MsgBox(Res.LookupString(322816) & label & Res.LookupString(578148), , Res.LookupString(322861)) : doAssign = False
                                If doAssign = True Then
                                    ' Second load: the same ID without the unit filter. Rows here
                                    ' mean the person is linked to other units, and the user
                                    ' decides with Yes or No; No skips this ID.
                                    data.HoleDaten(Res.LookupString(578073) + ids(idx), True)
                                    If data.AnzahlZeilen > 0 Then
                                        label = DatabaseMaintenance.GetDisplayLabel(CInt(ids(idx)))
                                        Select Case MsgBox(Res.LookupString(322816) & label & Res.LookupString(578557), MsgBoxStyle.YesNo, Res.LookupString(322861))
                                            Case MsgBoxResult.Yes
                                                doAssign = True
                                            Case MsgBoxResult.No
                                                doAssign = False
                                        End Select
                                    End If
                                End If
                                If doAssign = True Then
                                    ' The new row is created from the table of the last load, so
                                    ' its schema matches. It gets the unit in column 1777 and the
                                    ' ID in column 14053, and Speichern writes it at once, one
                                    ' save per ID.
                                    Dim newRow As DataRow = data.Tabelle.NewRow
                                    newRow(Res.LookupString(1777)) = orgUnitId
                                    newRow(Res.LookupString(14053)) = ids(idx)
                                    data.Tabelle.Rows.Add(newRow)
                                    data.Speichern()
                                End If
                            Next
                        End If
                    ' Subcontractor links follow the employee pattern. Here an existing link to
                    ' this unit leads to the Else branch instead of a flag, and the description is
                    ' fetched first so that either message can use it.
                    Case AppGlobals.SelectedTabNames.Nachunternehmer
                        If dialog.selectedObjID <> Nothing Then
                            Dim doAssign As Boolean
                            Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                            For idx = 0 To ids.Count - 1
                                Dim description As String = DatabaseMaintenance.GetDescription(CInt(ids(idx)))
                                data.HoleDaten(Res.LookupString(578306) + ids(idx) + Res.LookupString(300571) & orgUnitId)
                                If data.AnzahlZeilen > 0 Then
                                    MsgBox(Res.LookupString(299342) & description & Res.LookupString(578415), , Res.LookupString(322861))
                                Else
                                    ' doAssign is set to True here for each ID that is not yet
                                    ' linked, so a No given for an earlier ID does not carry over.
                                    doAssign = True
                                    data.HoleDaten(Res.LookupString(578306) + ids(idx), True)
                                    If data.AnzahlZeilen > 0 Then
                                        Select Case MsgBox(Res.LookupString(299342) & description & Res.LookupString(578557), MsgBoxStyle.YesNo, Res.LookupString(322861))
                                            Case MsgBoxResult.Yes
                                                doAssign = True
                                            Case MsgBoxResult.No
                                                doAssign = False
                                        End Select
                                    End If
                                    If doAssign = True Then
                                        If doAssign = True Then
                                            Dim newRow As DataRow = data.Tabelle.NewRow
                                            newRow(Res.LookupString(1777)) = orgUnitId
                                            newRow(Res.LookupString(85257)) = ids(idx)
                                            data.Tabelle.Rows.Add(newRow)
                                            data.Speichern()
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    ' Work equipment uses its own DBDaten instance. After each saved link it also
                    ' updates the appointment assignment through TagesTermine, using the unit's
                    ' owner name.
                    Case AppGlobals.SelectedTabNames.Arbeitsmittel
                        If dialog.selectedObjID <> Nothing Then
                            Dim doAssign As Boolean
                            Dim toolData = New DBDaten(AppGlobals.FDB)
                            Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                            For idx = 0 To ids.Count - 1
                                doAssign = True
                                Dim detail As String = ""
                                ' GetValueAndDetail returns the display text and fills detail
                                ' through its ByRef argument; only the returned text appears in
                                ' the messages.
                                Dim label As String = DatabaseMaintenance.GetValueAndDetail(CInt(ids(idx)), detail)
                                toolData.HoleDaten(Res.LookupString(158482) + ids(idx) + Res.LookupString(577786) & orgUnitId)
                                If toolData.AnzahlZeilen > 0 Then
                                    MsgBox(Res.LookupString(322865) & label & Res.LookupString(578415), , Res.LookupString(322861))
                                Else
                                    toolData.HoleDaten(Res.LookupString(158482) & ids(idx), True)
                                    If toolData.AnzahlZeilen > 0 Then
                                        ' When other links exist the flag starts as False, and
                                        ' only a Yes answer turns it back on.
                                        doAssign = False
                                        Select Case MsgBox(Res.LookupString(322865) & label & Res.LookupString(578557), MsgBoxStyle.YesNo, Res.LookupString(322861))
                                            Case MsgBoxResult.Yes
                                                doAssign = True
                                            Case MsgBoxResult.No
                                                doAssign = False
                                        End Select
                                    End If
                                    If doAssign = True Then
                                        Dim newRow As DataRow = toolData.Tabelle.NewRow
                                        newRow(Res.LookupString(1777)) = orgUnitId
                                        newRow(Res.LookupString(49221)) = ids(idx)
                                        toolData.Tabelle.Rows.Add(newRow)
                                        toolData.Speichern()
                                        'Wenn Termin vorhanden, muss OrgZuordnung angepasst werden
                                        DatabaseUpdater.TagesTermine.Zuordnungsetzen(DatabaseMaintenance.GetOwnerName(orgUnitId), CInt(ids(idx)), TerminArt.Arbeitsmittel)
                                    End If
                                End If
                            Next
                        End If
                    ' Hazardous substance links are written with default report values and then
                    ' completed in frmGefahrstoffMenge. Whether the link row stays depends on how
                    ' that dialog ends.
                    Case AppGlobals.SelectedTabNames.Gefahrstoff
                        If dialog.selectedObjID <> Nothing Then
                            Dim label As String = Nothing
                            Dim doAssign As Boolean
                            Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                            For idx = 0 To ids.Count - 1
                                doAssign = True
                                data.HoleDaten(Res.LookupString(300604) + ids(idx) + Res.LookupString(300571) & orgUnitId)
                                ' The display label comes from the ReadSettingValue result,
                                ' indexed by the numeric ID.
                                If data.AnzahlZeilen > 0 Then label = CStr(DatabaseMaintenance.ReadSettingValue()(Integer.Parse(ids(idx)))) : MsgBox(Res.LookupString(322931) & label & Res.LookupString(577772), , Res.LookupString(322861)) : doAssign = False
                                If doAssign = True Then
                                    Dim newRow As DataRow = data.Tabelle.NewRow
                                    newRow(Res.LookupString(1777)) = orgUnitId
                                    newRow(Res.LookupString(241406)) = ids(idx)
                                    'report defaults
                                    newRow(Res.LookupString(1777)) = orgUnitId
                                    newRow(Res.LookupString(241406)) = ids(idx)
                                    ' Defaults for the remaining columns: numeric ones start at 0,
                                    ' and text ones get the text of resource 29325.
                                    newRow(Res.LookupString(240885)) = 0
                                    newRow(Res.LookupString(577637)) = Res.LookupString(29325)
                                    newRow(Res.LookupString(240895)) = Res.LookupString(29325)
                                    newRow(Res.LookupString(240875)) = 0
                                    newRow(Res.LookupString(577620)) = Res.LookupString(29325)
                                    newRow(Res.LookupString(240863)) = Res.LookupString(29325)
                                    newRow(Res.LookupString(577602)) = 0
                                    newRow(Res.LookupString(577972)) = 0
                                    newRow(Res.LookupString(577978)) = 0
                                    newRow(Res.LookupString(577955)) = 0
                                    newRow(Res.LookupString(2688)) = Res.LookupString(29325)
                                    data.Tabelle.Rows.Add(newRow)
                                    data.Speichern()
                                    ' The amounts dialog opens in ObjAction 2 for the substance
                                    ' and unit just linked. On Cancel, the first row of
                                    ' data.Tabelle is marked deleted, and Speichern writes that
                                    ' deletion.
                                    Dim amountResult As DialogResult
                                    Dim amountForm = New frmGefahrstoffMenge
                                    With amountForm
                                        .ObjAction = 2
                                        .UorgZugeordnet = orgUnitId
                                        .ObjID = ids(idx)
                                        amountResult = amountForm.ShowDialog
                                    End With
                                    If amountResult = DialogResult.Cancel Then
                                        data.Tabelle.Rows(0).Delete()
                                        data.Speichern()
                                    End If
                                End If
                            Next
                        End If
                    ' Company documents: an existing link to this unit is reported and skipped.
                    ' Otherwise the document ID goes into column 52189 of a new row together with
                    ' the unit.
                    Case AppGlobals.SelectedTabNames.DokumenteFirma
                        If dialog.selectedObjID <> Nothing Then
                            Dim label As String = Nothing
                            Dim doAssign As Boolean
                            Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                            For idx = 0 To ids.Count - 1
                                doAssign = True
                                data.HoleDaten(Res.LookupString(577967) + ids(idx) + Res.LookupString(300571) & orgUnitId)
                                If data.AnzahlZeilen > 0 Then label = DatabaseMaintenance.GetTitle(CInt(ids(idx))) : MsgBox(Res.LookupString(316334) & label & Res.LookupString(577772), , Res.LookupString(322861)) : doAssign = False
                                If doAssign = True Then
                                    Dim newRow As DataRow = data.Tabelle.NewRow
                                    newRow(Res.LookupString(1777)) = orgUnitId
                                    newRow(Res.LookupString(52189)) = ids(idx)
                                    data.Tabelle.Rows.Add(newRow)
                                    data.Speichern()
                                End If
                            Next
                        End If
                    ' Accidents get no separate link row; each accident record is loaded by ID and
                    ' its own column 1777 is set to the unit. Rows(0) is read without a row-count
                    ' check, so an ID with no record raises an exception. The outer Catch hands
                    ' that exception to jvErr, and later IDs are not processed.
                    Case AppGlobals.SelectedTabNames.Unfaelle
                        If dialog.selectedObjID <> Nothing Then
                            Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                            Dim accidentId As Integer
                            Dim accidentData = New DBDaten(AppGlobals.FDB)
                            For idx = 0 To ids.Count - 1
                                accidentId = CInt(ids(idx))
                                accidentData.HoleDaten(Res.LookupString(476121) & accidentId)
                                accidentData.Tabelle.Rows(0)(Res.LookupString(1777)) = orgUnitId
                                accidentData.Speichern()
                            Next
                        End If
                    ' Training courses and instructions go to separate routines that use
                    ' AppGlobals.CurrentUserLevel instead of orgUnitId. IsNot Nothing would let an
                    ' empty string through, but the guard above has already excluded one.
                    Case AppGlobals.SelectedTabNames.Schulungen
                        If dialog.selectedObjID IsNot Nothing Then AssignTrainingCourses(dialog.selectedObjID)
                    Case AppGlobals.SelectedTabNames.Unterweisungen
                        If dialog.selectedObjID IsNot Nothing Then AssignInstructions(dialog.selectedObjID)
                    ' Risk assessments are moved to the unit by overwriting column 1777 of the
                    ' record itself, and only when the ID loads exactly one row.
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung, AppGlobals.SelectedTabNames.GefBuWk
                        If dialog.selectedObjID <> Nothing Then
                            Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                            For idx = 0 To ids.Count - 1
                                data.HoleDaten(Res.LookupString(318806) & ids(idx))
                                If data.AnzahlZeilen = 1 Then
                                    data.Tabelle.Rows(0)(Res.LookupString(1777)) = orgUnitId
                                    data.Speichern()
                                End If
                            Next
                        End If
                    ' SiGePlan links go to the unit's parent. A plan whose owner column already
                    ' holds an ID above zero belongs elsewhere; after a Yes it is copied and the
                    ' copy is attached instead. Example: owner 7, answer Yes, type 2.
                    ' KopiereSigeClassic fills newId (say 42) and row 42 is loaded. ownerId
                    ' becomes -1, so column 78626 of the copy is set to the parent and saved. The
                    ' start form is then chosen from the copy's type column.
                    Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanNeu
                        If dialog.selectedObjID <> Nothing Then
                            Dim parentId As Integer = DatabaseMaintenance.GetParentId(orgUnitId)
                            If parentId < 0 Then
                                MsgBox(Res.LookupString(577932), MsgBoxStyle.Information, Res.LookupString(29299))
                            Else
                                Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                                For idx = 0 To ids.Count - 1
                                    data.HoleDaten(Res.LookupString(84433) + ids(idx))
                                    If data.AnzahlZeilen = 1 Then
                                        Dim ownerId As Integer = 0
                                        Dim newId As Integer = -1
                                        Dim title As String = ""
                                        title = data.Tabelle.Rows(0)(Res.LookupString(58040)).ToString
                                        If Not data.Tabelle.Rows(0)(Res.LookupString(78626)) Is System.DBNull.Value Then
                                            ownerId = CInt(data.Tabelle.Rows(0)(Res.LookupString(78626)).ToString)
                                            If ownerId > 0 Then
                                                If MsgBox(Res.LookupString(577988) & title & Res.LookupString(577846), MsgBoxStyle.YesNo, Res.LookupString(15481)) = MsgBoxResult.Yes Then
                                                    Dim planText As String = ""
                                                    Dim copier = New clsKopAustausch
                                                    ' Types 0 and 2 use the classic copier and pass the
                                                    ' type through. Other types create a new plan with
                                                    ' NeuerSigeAlter and copy part 2 only when the part
                                                    ' 1 copy returns True.
                                                    If Int32.Parse(data.Tabelle.Rows(0)(Res.LookupString(34072)).ToString) = 0 Or Int32.Parse(data.Tabelle.Rows(0)(Res.LookupString(34072)).ToString) = 2 Then
                                                        copier.KopiereSigeClassic(CInt(ids(idx)), title, AppGlobals.FDB, AppGlobals.FDB, False, False, newId, Int32.Parse(data.Tabelle.Rows(0)(Res.LookupString(34072)).ToString))
                                                    Else
                                                        copier.NeuerSigeAlter(title, newId, planText, False)
                                                        If copier.SGPAltTeil1KopierenAbbruch(CInt(ids(idx)), newId, AppGlobals.FDB, AppGlobals.FDB, False) Then copier.SGPAltTeil2KopierenAbbruch(CInt(ids(idx)), newId, AppGlobals.FDB, AppGlobals.FDB, False)
                                                    End If
                                                    ' Reloading with the copy's ID makes the owner
                                                    ' update below apply to the copy, and ownerId -1
                                                    ' records that a copy was made.
                                                    data.HoleDaten(Res.LookupString(84433) + newId.ToString)
                                                    ownerId = -1
                                                End If
                                            End If
                                        End If
                                        ' An ownerId below 1 covers three cases: a DBNull owner
                                        ' (it stays 0), a stored value of 0 or less, and a copy
                                        ' (-1). A declined copy keeps the positive owner, so the
                                        ' original plan is not changed.
                                        If ownerId < 1 Then
                                            data.Tabelle.Rows(0)(Res.LookupString(78626)) = parentId
                                            data.Speichern()
                                        End If
                                        ' After a copy, the matching start form opens in edit mode
                                        ' for the new plan: type 0 opens frmSigePlanStart and type
                                        ' 1 opens frmSigeAlternativeStart. Any other type leaves
                                        ' planForm as Nothing, and no form is shown.
                                        If ownerId = -1 And newId > 0 Then
                                            Dim planId = newId
                                            Dim planForm As Object = Nothing
                                            Select Case Int32.Parse(data.Tabelle.Rows(0)(Res.LookupString(34072)).ToString)
                                                Case 0
                                                    planForm = New frmSigePlanStart
                                                    CType(planForm, frmSigePlanStart).ObjID = planId
                                                    CType(planForm, frmSigePlanStart).ObjAction = 2
                                                Case 1
                                                    planForm = New frmSigeAlternativeStart
                                                    CType(planForm, frmSigeAlternativeStart).ObjID = planId
                                                    CType(planForm, frmSigeAlternativeStart).ObjAction = 2
                                            End Select
                                            FadeEffect.BeginFadeIn(owner, False)
                                            If planForm IsNot Nothing Then CType(planForm, Form).ShowDialog()
                                            FadeEffect.BeginFadeOut(owner)
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    ' Direct plans are loaded and saved one at a time. Each then receives the
                    ' parent's header fields through CopySigePlanRecord.
                    Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                        If dialog.selectedObjID <> Nothing Then
                            Dim parentId As Integer = DatabaseMaintenance.GetParentId(orgUnitId)
                            If parentId < 0 Then
                                MsgBox(Res.LookupString(577914), MsgBoxStyle.Information, Res.LookupString(29299))
                            Else
                                Dim headerData = New DBDaten(AppGlobals.FDB)
                                headerData.HoleDaten(Res.LookupString(331109) & parentId)
                                Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                                Dim planId As Integer
                                For idx = 0 To ids.Count - 1
                                    planId = CInt(ids(idx))
                                    data.HoleDaten(Res.LookupString(203919) & planId)
                                    data.Speichern()
                                    CopySigePlanRecord(parentId, planId)
                                Next
                            End If
                        End If
                    ' Documents of this tab are attached by writing the unit's parent into column
                    ' 322403 of each record that loads exactly one row.
                    Case AppGlobals.SelectedTabNames.Unterlagen
                        If dialog.selectedObjID <> Nothing Then
                            Dim parentId = DatabaseMaintenance.GetParentId(orgUnitId)
                            If parentId < 0 Then
                                MsgBox(Res.LookupString(577932), MsgBoxStyle.Information, Res.LookupString(29299))
                            Else
                                Dim ids = Split(dialog.selectedObjID, Res.LookupString(58150))
                                For idx = 0 To ids.Count - 1
                                    data.HoleDaten(Res.LookupString(318731) + ids(idx))
                                    If data.AnzahlZeilen = 1 Then
                                        data.Tabelle.Rows(0)(Res.LookupString(322403)) = parentId
                                        data.Speichern()
                                    End If
                                Next
                            End If
                        End If
                    ' These tabs have no linking step, so a selection made for them is shown but
                    ' not written.
                    Case AppGlobals.SelectedTabNames.Qualifikationen
                    Case AppGlobals.SelectedTabNames.Referenten
                    Case AppGlobals.SelectedTabNames.Schulungsorte
                    Case AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                    Case AppGlobals.SelectedTabNames.Baustellen
                    Case AppGlobals.SelectedTabNames.Objekte
                    Case AppGlobals.SelectedTabNames.Personaleinsatz
                    Case AppGlobals.SelectedTabNames.Firmenstruktur
                End Select
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the parent's header fields into one direct plan record. The owner column gets
    ''' headerId, and a fixed set of columns is taken from the header row. Nothing happens unless
    ''' the plan loads exactly one row. The header's first row is read without a row-count check, so
    ''' a missing header raises an exception that reaches jvErr before anything is saved.
    ''' </summary>
    Public Sub CopySigePlanRecord(ByVal headerId As Integer, ByVal planId As Integer)
        Dim header = New DBDaten(AppGlobals.FDB)
        Dim plan = New DBDaten(AppGlobals.FDB)
        Try
            header.HoleDaten(Res.LookupString(331109) & headerId)
            plan.HoleDaten(Res.LookupString(203919) & planId)
            If plan.AnzahlZeilen = 1 Then
                With plan
                    .Tabelle.Rows(0)(Res.LookupString(78626)) = headerId
                    .Tabelle.Rows(0)(Res.LookupString(204179)) = header.Tabelle.Rows(0)(Res.LookupString(200393))
                    .Tabelle.Rows(0)(Res.LookupString(204187)) = header.Tabelle.Rows(0)(Res.LookupString(43866))
                    ' When the plan column is limited to 10 characters, longer header text is cut
                    ' to its first 10, so 14 characters become 10. Shorter text, and any column
                    ' without that limit, take the header value as it is.
                    If .Tabelle.Columns(Res.LookupString(43855)).MaxLength = 10 Then
                        If header.Tabelle.Rows(0)(Res.LookupString(43855)).ToString.Length > 10 Then
                            .Tabelle.Rows(0)(Res.LookupString(43855)) = header.Tabelle.Rows(0)(Res.LookupString(43855)).ToString.Substring(0, 10)
                        Else
                            .Tabelle.Rows(0)(Res.LookupString(43855)) = header.Tabelle.Rows(0)(Res.LookupString(43855))
                        End If
                    Else
                        .Tabelle.Rows(0)(Res.LookupString(43855)) = header.Tabelle.Rows(0)(Res.LookupString(43855))
                    End If
                    .Tabelle.Rows(0)(Res.LookupString(43848)) = header.Tabelle.Rows(0)(Res.LookupString(43848))
                    .Tabelle.Rows(0)(Res.LookupString(43173)) = header.Tabelle.Rows(0)(Res.LookupString(43173)).ToString
                    .Tabelle.Rows(0)(Res.LookupString(43177)) = header.Tabelle.Rows(0)(Res.LookupString(43177))
                    ' Same truncation for column 43162, with the limit taken from the MaxLength of
                    ' column 170687.
                    If .Tabelle.Columns(Res.LookupString(170687)).MaxLength = 10 Then
                        If header.Tabelle.Rows(0)(Res.LookupString(43162)).ToString.Length > 10 Then
                            .Tabelle.Rows(0)(Res.LookupString(43162)) = header.Tabelle.Rows(0)(Res.LookupString(43162)).ToString.Substring(0, 10)
                        Else
                            .Tabelle.Rows(0)(Res.LookupString(43162)) = header.Tabelle.Rows(0)(Res.LookupString(43162))
                        End If
                    Else
                        .Tabelle.Rows(0)(Res.LookupString(43162)) = header.Tabelle.Rows(0)(Res.LookupString(43162))
                    End If
                    .Tabelle.Rows(0)(Res.LookupString(43151)) = header.Tabelle.Rows(0)(Res.LookupString(43151))
                    .Speichern()
                End With
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Links each selected training course to AppGlobals.CurrentUserLevel. Empty entries from the
    ''' split are skipped by the length test, for example the middle entry when two separators are
    ''' adjacent. An existing link is reported and the loop moves on to the next ID. Otherwise the
    ''' course record is loaded, its column 269843 is overwritten and the record is saved.
    ''' </summary>
    Public Sub AssignTrainingCourses(ByVal selection As String)
        Try
            Dim data = New DBDaten(AppGlobals.FDB)
            Dim ids = Split(selection, Res.LookupString(58150))
            Dim annotation As String
            For idx = 0 To ids.Count - 1
                Dim isEmpty As Boolean = ids(idx).Length = 0
                If Not isEmpty Then
                    data.HoleDaten(Res.LookupString(579259) & ids(idx) & Res.LookupString(300571) & AppGlobals.CurrentUserLevel, True)
                    If data.AnzahlZeilen > 0 Then
                        annotation = DatabaseMaintenance.GetAnnotation(CInt(ids(idx)))
                        MsgBox(Res.LookupString(320806) & annotation & Res.LookupString(578148), , Res.LookupString(322861))
                        Continue For
                    End If
                    data.HoleDaten(Res.LookupString(579201) & ids(idx), True)
                    ' Rows(0) is read without a row-count check, so a course ID with no record
                    ' raises an exception. The Catch passes it to jvErr, and the remaining IDs are
                    ' not processed.
                    data.Tabelle.Rows(0)(Res.LookupString(269843)) = AppGlobals.CurrentUserLevel
                    data.Speichern()
                End If
            Next
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as AssignTrainingCourses, but for instructions: column 81310 receives the user
    ''' level, and GetRemarkAlt supplies the name used in the message.
    ''' </summary>
    Public Sub AssignInstructions(ByVal selection As String)
        Try
            Dim data = New DBDaten(AppGlobals.FDB)
            Dim ids = Split(selection, Res.LookupString(58150))
            Dim remark As String
            For idx = 0 To ids.Count - 1
                Dim isEmpty As Boolean = ids(idx).Length = 0
                If Not isEmpty Then
                    data.HoleDaten(Res.LookupString(579304) & ids(idx) & Res.LookupString(300571) & AppGlobals.CurrentUserLevel, True)
                    If data.AnzahlZeilen > 0 Then
                        remark = DatabaseMaintenance.GetRemarkAlt(CInt(ids(idx)))
                        MsgBox(Res.LookupString(320996) & remark & Res.LookupString(578148), , Res.LookupString(322861))
                        Continue For
                    End If
                    data.HoleDaten(Res.LookupString(320936) & ids(idx), True)
                    data.Tabelle.Rows(0)(Res.LookupString(81310)) = AppGlobals.CurrentUserLevel
                    data.Speichern()
                End If
            Next
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the edit form for AppGlobals.ActiveTab and returns its DialogResult, or OK when no
    ''' form was shown. The form is configured from frmMain. objAction chooses edit (ObjAction 2,
    ''' ObjID recordId) or new (ObjAction 1, ObjID Nothing), and other values leave both unset. The
    ''' result grid fills the form's navigation list, and DatabaseUpdater.ReadOnlyIds is rebuilt for
    ''' the rows shown. createNew is read only for Gefahrstoff, and owner is the form that fades
    ''' while the editor is modal.
    ''' </summary>
    Public Function OpenEditorForTab(ByVal orgUnitKey As String, ByVal recordId As String, Optional ByVal createNew As Boolean = False, Optional ByVal owner As Form = Nothing) As DialogResult
        Dim editor As Object = Nothing
        Dim result = DialogResult.OK
        Try
            ' A Nothing key returns OK without showing any form. An empty key only shows a
            ' message, and the method carries on.
            If orgUnitKey Is Nothing Then Return result
            If String.Equals(orgUnitKey, "") Then MsgBox(Res.LookupString(579110))
            Dim orgRight As Integer
            ' Access level is 2 by default and drops to 1 when the selected tree node is drawn in
            ' the inherited colour. The branches below pass it to their forms, several under other
            ' property names.
            orgRight = 2
            If My.Forms.frmMain.OrgTreeView.SelectedNode.ForeColor = DatabaseUpdater.InheritedNodeColor Then orgRight = 1
            ' seenIds ensures each record ID enters the navigation list only once when the grid
            ' repeats an ID over several rows.
            Dim seenIds = New List(Of Integer)
            Dim lookupData = New DBDaten(AppGlobals.FDB)
            Select Case AppGlobals.ActiveTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter, AppGlobals.SelectedTabNames.Qualifikationen, AppGlobals.SelectedTabNames.MitarbeiterEinsatz, AppGlobals.SelectedTabNames.UnterwNachweis, AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    editor = New frmMitarbeiter_II(orgUnitKey)
                    ' ReadOnlyIds lives in DatabaseUpdater and outlasts this call, so each branch
                    ' that fills it clears it first.
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    CType(editor, frmMitarbeiter_II).OrgRecht = orgRight
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(14053)).Value.ToString)) = False Then
                            CType(editor, frmMitarbeiter_II).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(14053)).Value.ToString), row.Cells(Res.LookupString(12576)).Value.ToString & Res.LookupString(10201) & row.Cells(Res.LookupString(12600)).Value.ToString))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(14053)).Value.ToString))
                        End If
                        ' An ID is marked read-only when its status cell contains the text of
                        ' resource 326360 or the tab's label contains the text of resource 30952;
                        ' otherwise it is removed. Because the list was just cleared, removal only
                        ' matters for repeated IDs, and then the last row for an ID wins. Example:
                        ' row A adds ID 5, and a later non-matching row for ID 5 removes it.
                        If row.Cells(Res.LookupString(273722)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelOne.Text.Contains(Res.LookupString(30952)) Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(81017)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(81017)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(81017)).Value.ToString))
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmMitarbeiter_II).ObjAction = 2
                            CType(editor, frmMitarbeiter_II).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmMitarbeiter_II).ObjAction = 1
                            CType(editor, frmMitarbeiter_II).ObjID = Nothing
                    End Select
                ' Two tabs share the equipment form. Each unique equipment ID adds a navigation
                ' entry built from two grid columns, and the read-only rule looks at LabelTwo.
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2
                    editor = New frmArbeitsmittel(orgUnitKey)
                    CType(editor, frmArbeitsmittel).OrgRecht = orgRight
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(49221)).Value.ToString)) = False Then
                            If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2 Or AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittelpruefung Then
                                CType(editor, frmArbeitsmittel).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(49221)).Value.ToString), row.Cells(Res.LookupString(77981)).Value.ToString & Res.LookupString(29325) & row.Cells(Res.LookupString(268272)).Value.ToString))
                            Else
                                CType(editor, frmArbeitsmittel).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(49221)).Value.ToString), row.Cells(Res.LookupString(13887)).Value.ToString & Res.LookupString(29325) & row.Cells(Res.LookupString(268272)).Value.ToString))
                            End If
                            seenIds.Add(CInt(row.Cells(Res.LookupString(49221)).Value.ToString))
                        End If
                        If row.Cells(Res.LookupString(273722)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelTwo.Text.Contains(Res.LookupString(30952)) Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(49221)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(49221)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(49221)).Value.ToString))
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmArbeitsmittel).ObjAction = 2
                            CType(editor, frmArbeitsmittel).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmArbeitsmittel).ObjAction = 1
                            CType(editor, frmArbeitsmittel).ObjID = Nothing
                    End Select
                ' PSA follows the same pattern, but reads its read-only status from column 1783.
                Case AppGlobals.SelectedTabNames.PSA
                    editor = New PsaForm()
                    CType(editor, PsaForm).OrgRecht = orgRight
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(49557)).Value.ToString)) = False Then
                            CType(editor, PsaForm).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(49557)).Value.ToString), row.Cells(Res.LookupString(78865)).Value.ToString & Res.LookupString(29325) & row.Cells(Res.LookupString(268532)).Value.ToString))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(49557)).Value.ToString))
                        End If
                        If row.Cells(Res.LookupString(1783)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelTwo.Text.Contains(Res.LookupString(30952)) Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(49557)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(49557)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(49557)).Value.ToString))
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, PsaForm).ObjAction = 2
                            CType(editor, PsaForm).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, PsaForm).ObjAction = 1
                            CType(editor, PsaForm).ObjID = Nothing
                    End Select
                ' Accident entries show a short date next to the name. A date cell of one
                ' character or less is treated as empty, so CDate is not called on it.
                Case AppGlobals.SelectedTabNames.Unfaelle
                    editor = New frmUnfallstatistik
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    CType(editor, frmUnfallstatistik).OrgRecht = orgRight
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(325323)).Value.ToString)) = False Then
                            Dim dateText As String
                            If row.Cells(Res.LookupString(262604)).Value.ToString.Length > 1 Then dateText = CDate(row.Cells(Res.LookupString(262604)).Value.ToString).ToShortDateString Else dateText = ""
                            CType(editor, frmUnfallstatistik).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(325323)).Value.ToString), row.Cells(Res.LookupString(533754)).Value.ToString & Res.LookupString(365220) & dateText))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(325323)).Value.ToString))
                        End If
                        If row.Cells(Res.LookupString(1783)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelEighteen.Visible = True Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(325323)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(325323)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(325323)).Value.ToString))
                    Next
                    CType(editor, frmUnfallstatistik).OrgRecht = orgRight
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmUnfallstatistik).ObjID = recordId
                            CType(editor, frmUnfallstatistik).ObjAction = 2
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmUnfallstatistik).ObjID = Nothing
                            CType(editor, frmUnfallstatistik).ObjAction = 1
                    End Select
                ' For subcontractors the read-only test sits inside the first-seen block, so only
                ' the first grid row for each ID decides its status.
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    editor = New frmNachunternehmer(orgUnitKey)
                    CType(editor, frmNachunternehmer).OrgRecht = orgRight
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(85257)).Value.ToString)) = False Then
                            CType(editor, frmNachunternehmer).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(85257)).Value.ToString), row.Cells(Res.LookupString(13887)).Value.ToString))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(85257)).Value.ToString))
                            If row.Cells(Res.LookupString(273722)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelFive.Text.Contains(Res.LookupString(30952)) Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(85257)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(85257)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(85257)).Value.ToString))
                        End If
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmNachunternehmer).ObjAction = 2
                            CType(editor, frmNachunternehmer).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmNachunternehmer).ObjAction = 1
                            CType(editor, frmNachunternehmer).ObjID = Nothing
                    End Select
                ' Documents get no navigation list. The category comes from the organisation row
                ' loaded by orgUnitKey when its column 1747 is not DBNull; that row is read
                ' without a row-count check.
                Case AppGlobals.SelectedTabNames.Unterlagen
                    editor = New frmUnterlage
                    CType(editor, frmUnterlage).OrgRecht = orgRight
                    Dim unitData = New DBDaten(AppGlobals.FDB)
                    unitData.HoleDaten(Res.LookupString(171073) & orgUnitKey, True)
                    If Not unitData.Tabelle.Rows(0)(Res.LookupString(1747)) Is System.DBNull.Value Then
                        CType(editor, frmUnterlage).CategoryId = CShort(unitData.Tabelle.Rows(0)(Res.LookupString(1747)).ToString)
                    End If
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmUnterlage).ObjAction = 2
                            CType(editor, frmUnterlage).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmUnterlage).ObjAction = 1
                            CType(editor, frmUnterlage).ObjID = Nothing
                    End Select
                    ' Only at the tree's root is the selected grid row checked, and a match lowers
                    ' the form's rights to 1 after they were set from orgRight.
                    If My.Forms.frmMain.OrgTreeView.SelectedNode.Parent Is Nothing Then
                        If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelNine.Text.Contains(Res.LookupString(30952)) Then CType(editor, frmUnterlage).OrgRecht = 1
                    End If
                ' Company documents need frmMain.objID; without it a message appears and OK is
                ' returned. For a new document the user picks one existing file, and frmDokumente
                ' is prefilled from its path. Cancelling the file dialog leaves FileName empty,
                ' and OK is returned.
                Case AppGlobals.SelectedTabNames.DokumenteFirma
                    If My.Forms.frmMain.objID = Nothing Then MsgBox(Res.LookupString(579087), , Res.LookupString(579153)) : Return result
                    Dim fileName As String = ""
                    If My.Forms.frmMain.objAction = frmMain.objActionEnum.Neu Then
                        Dim fileDialog = My.Forms.frmMain.FileOpenDialog
                        fileDialog.Filter = Res.LookupString(216645)
                        fileDialog.Multiselect = False
                        fileDialog.CheckFileExists = True
                        fileDialog.Title = Res.LookupString(217008)
                        fileDialog.FileName = Nothing
                        FadeEffect.BeginFadeIn(My.Forms.frmMain, False)
                        fileDialog.ShowDialog()
                        FadeEffect.BeginFadeOut(My.Forms.frmMain)
                        fileName = fileDialog.FileName
                        If fileName = Nothing Then Return result
                        fileDialog = Nothing
                        Dim docForm = New frmDokumente
                        With docForm
                            .ObjAction = 1
                            .ObjID = Nothing
                            .Tabelle = Res.LookupString(81541)
                            ' recordId is parsed as an Integer, so a non-numeric value raises an
                            ' exception that the outer Catch reports.
                            .ExtNr = Integer.Parse(recordId)
                            ' Title, folder and file name are derived from the chosen path with
                            ' the AppGlobals segment helpers, and the host name comes from DNS.
                            .titleTextBox.Text = AppGlobals.DropLastSubSegment(fileName)
                            .FolderTextBox.Text = AppGlobals.DropLastSegment(fileName) & Res.LookupString(22235)
                            .HostBox.Text = System.Net.Dns.GetHostName()
                            .FileNameTextBox.Text = AppGlobals.DropLastSubSegment(fileName) & Res.LookupString(22237) & AppGlobals.GetLastSubSegment(fileName)
                            .ctlDreiButtons.HasChanged = True  'Checkbox: Datei zur Bearbeitung kopieren
                        End With
                        editor = docForm
                    Else
                        DatabaseUpdater.ReadOnlyIds.Clear()
                        editor = New frmDokumente
                        ' When editing, the grid fills the navigation list. As with
                        ' subcontractors, only the first row of each ID decides its read-only
                        ' status.
                        For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                            If seenIds.Contains(CInt(row.Cells(Res.LookupString(52189)).Value)) = False Then
                                CType(editor, frmDokumente).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(52189)).Value.ToString), row.Cells(Res.LookupString(80282)).Value.ToString))
                                seenIds.Add(CInt(row.Cells(Res.LookupString(52189)).Value.ToString))
                                If row.Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelFour.Text.Contains(Res.LookupString(30952)) Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(52189)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(52189)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(52189)).Value.ToString))
                            End If
                        Next
                    End If
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmDokumente).ObjAction = 2
                            CType(editor, frmDokumente).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmDokumente).ObjAction = 1
                            CType(editor, frmDokumente).ObjID = Nothing
                    End Select
                ' createNew opens the substance form for a new record. Otherwise the amounts form
                ' opens for the selected grid row, whose unit cell 273717 must not be DBNull.
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    If createNew = True Then
                        editor = New frmGefahrstoff(orgUnitKey)
                        CType(editor, frmGefahrstoff).OrgRecht = orgRight
                        CType(editor, frmGefahrstoff).ObjID = Nothing
                    Else
                        'Nichts zugeordnet
                        editor = New frmGefahrstoffMenge
                        CType(editor, frmGefahrstoffMenge).Orgrecht = orgRight
                        If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(273717)).Value Is System.DBNull.Value Then MsgBox(Res.LookupString(579150), MsgBoxStyle.Information, Res.LookupString(15202)) : Return result
                        If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(273722)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelThree.Text.Contains(Res.LookupString(30952)) Then CType(editor, frmGefahrstoffMenge).Orgrecht = 1 Else CType(editor, frmGefahrstoffMenge).Orgrecht = 2
                        CType(editor, frmGefahrstoffMenge).UorgZugeordnet = CInt(My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(273717)).Value.ToString)
                        CType(editor, frmGefahrstoffMenge).ObjAction = 2
                        CType(editor, frmGefahrstoffMenge).ObjID = recordId
                    End If
                ' The risk assessment form is created and shown in this branch rather than in the
                ' shared display step below. TryAcquireLock returning 2 stops here: OK is returned
                ' without showing the form, although the form is already stored in
                ' ActiveAssessmentForm. A return of 1 opens the form read-only, and any other
                ' value keeps the access right from GetAccessRight.
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    Dim accessRight As Integer = AppGlobals.GetAccessRight(Res.LookupString(81815))
                    Dim lockState As Integer = DatabaseMaintenance.TryAcquireLock(CInt(recordId), accessRight, False)
                    editor = New Gefährdungsbeurteilungen.frmGefährdungsfenster(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                    HazardAssessmentActions.ActiveAssessmentForm = CType(editor, Gefährdungsbeurteilungen.frmGefährdungsfenster)
                    If lockState = 2 Then Return result
                    If lockState = 1 Then accessRight = 1
                    ' With the release filter on, a matching status in the selected row or in the
                    ' tab label also forces read-only access 1.
                    If My.Forms.frmMain.ReleaseFilterCheck.Checked Then
                        If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(587569)) Or My.Forms.frmMain.LabelSix.Text.Contains(Res.LookupString(30952)) Then accessRight = 1
                    End If
                    HazardAssessmentActions.ActiveAssessmentForm.GefBerechtigung = accessRight
                    HazardAssessmentActions.ActiveAssessmentForm.MassLoe = AppGlobals.TableNames.IsGridEditable
                    HazardAssessmentActions.ActiveAssessmentForm.LiDatenbanken = AppGlobals.MenuAccessLevels
                    HazardAssessmentActions.ActiveAssessmentForm.MassSpeichern = AppGlobals.TableNames.IsSortEnabled
                    HazardAssessmentActions.ActiveAssessmentForm.MassBearbeiten = AppGlobals.TableNames.IsFilterEnabled
                    HazardAssessmentActions.ActiveAssessmentForm.showOldMass = AppGlobals.TableNames.ShowOldMeasures
                    HazardAssessmentActions.ActiveAssessmentForm.ReportDef = DatabaseUpdater.UserReportName
                    HazardAssessmentActions.ActiveAssessmentForm.UserDocPath = DatabaseUpdater.ReportFolderPath
                    HazardAssessmentActions.ActiveAssessmentForm.PathFixed = DatabaseUpdater.FixedDataPath
                    HazardAssessmentActions.ActiveAssessmentForm.UserDataPath = DatabaseUpdater.DataFolderPath
                    HazardAssessmentActions.ActiveAssessmentForm.StrMisc = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6)
                    HazardAssessmentActions.ActiveAssessmentForm.StrLLPfad = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(1)
                    HazardAssessmentActions.ActiveAssessmentForm.Rechtschreib = My.Settings.Rechtschreib
                    HazardAssessmentActions.ActiveAssessmentForm.OrgUnit = CInt(orgUnitKey)
                    ' The AMS flags are set only when the AMS number check passes; otherwise the
                    ' form keeps its own values.
                    If clsAms.checkAmsNr(clsAms.getAmsNr(), True, False) = True Then
                        HazardAssessmentActions.ActiveAssessmentForm.AmsIstScharf = True
                        HazardAssessmentActions.ActiveAssessmentForm.AmsLogoDatei = DatabaseUpdater.AmsLogoFile
                    End If
                    HazardAssessmentActions.ActiveAssessmentForm.Editorrecht = AppGlobals.GetAccessRight(Res.LookupString(310))
                    HazardAssessmentActions.ActiveAssessmentForm.EditorLoeFrage = AppGlobals.TableNames.IsImportEnabled
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            HazardAssessmentActions.ActiveAssessmentForm.ObjAction = Gefährdungsbeurteilungen.EditMode.Edit
                            HazardAssessmentActions.ActiveAssessmentForm.ObjId = Integer.Parse(recordId)
                        Case frmMain.objActionEnum.Neu
                            HazardAssessmentActions.ActiveAssessmentForm.ObjAction = Gefährdungsbeurteilungen.EditMode.Neu
                            HazardAssessmentActions.ActiveAssessmentForm.ObjId = -1
                    End Select
                    FadeEffect.BeginFadeIn(My.Forms.frmMain, False)
                    result = CType(HazardAssessmentActions.ActiveAssessmentForm, Form).ShowDialog()
                    FadeEffect.BeginFadeOut(My.Forms.frmMain)
                Case AppGlobals.SelectedTabNames.Betriebsanweisung
                    ' Uses the same guard and grid handling as company documents, but the
                    ' read-only status comes from column 579554 and no file dialog is shown.
                    If My.Forms.frmMain.objID = Nothing Then MsgBox(Res.LookupString(579087), , Res.LookupString(579153)) : Return result
                    Dim fileName As String = ""
                    ' Neu opens the editor with an empty document navigation list. Only Edit
                    ' fills it.
                    If My.Forms.frmMain.objAction = frmMain.objActionEnum.Neu Then
                        editor = New frmDokumente
                    Else
                        DatabaseUpdater.ReadOnlyIds.Clear()
                        editor = New frmDokumente
                        For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                            If seenIds.Contains(CInt(row.Cells(Res.LookupString(52189)).Value)) = False Then
                                CType(editor, frmDokumente).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(52189)).Value.ToString), row.Cells(Res.LookupString(80282)).Value.ToString))
                                seenIds.Add(CInt(row.Cells(Res.LookupString(52189)).Value.ToString))
                                If row.Cells(Res.LookupString(579554)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelFour.Text.Contains(Res.LookupString(30952)) Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(52189)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(52189)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(52189)).Value.ToString))
                            End If
                        Next
                    End If
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmDokumente).ObjAction = 2
                            CType(editor, frmDokumente).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmDokumente).ObjAction = 1
                            CType(editor, frmDokumente).ObjID = Nothing
                    End Select
                ' The SiGePlan start forms take an Integer ObjID, with -1 for a new plan, and
                ' receive no ObjAction. Their rights drop to 1 when the selected row's status or a
                ' tab label matches.
                Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                    editor = New frmSigeAlternativeStart
                    CType(editor, frmSigeAlternativeStart).OrgRecht = orgRight
                    If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelEight.Text.Contains(Res.LookupString(30952)) Then CType(editor, frmSigeAlternativeStart).OrgRecht = 1
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmSigeAlternativeStart).ObjID = Integer.Parse(recordId)
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmSigeAlternativeStart).ObjID = -1
                    End Select
                Case AppGlobals.SelectedTabNames.SiGePlanClassic
                    editor = New frmSigePlanStart()
                    CType(editor, frmSigePlanStart).OrgRecht = orgRight
                    If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelSeven.Text.Contains(Res.LookupString(30952)) Then CType(editor, frmSigePlanStart).OrgRecht = 1
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmSigePlanStart).ObjID = Integer.Parse(recordId)
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmSigePlanStart).ObjID = -1
                    End Select
                Case AppGlobals.SelectedTabNames.SiGePlanNeu
                    editor = New frmSgpClsStart()
                    CType(editor, frmSgpClsStart).OrgRecht = orgRight
                    If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelSeven.Text.Contains(Res.LookupString(30952)) Then CType(editor, frmSgpClsStart).OrgRecht = 1
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmSgpClsStart).ObjID = Integer.Parse(recordId)
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmSgpClsStart).ObjID = -1
                    End Select
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    editor = New frmSigeDirektstart()
                    CType(editor, frmSigeDirektstart).OrgRecht = orgRight
                    If My.Forms.frmMain.ResultGrid.SelectedRows(0).Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelSeven.Text.Contains(Res.LookupString(30952)) Then CType(editor, frmSigeDirektstart).OrgRecht = 1
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmSigeDirektstart).ObjID = Integer.Parse(recordId)
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmSigeDirektstart).ObjID = -1
                    End Select
                ' Training and instruction forms receive orgRight under other property names
                ' (ParameterState and Mode). Their read-only rule also checks whether a label is
                ' visible rather than what text it contains.
                Case AppGlobals.SelectedTabNames.Schulungen
                    editor = New frmSchulungen
                    CType(editor, frmSchulungen).ParameterState = orgRight
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(79908)).Value.ToString)) = False Then
                            CType(editor, frmSchulungen).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(79908)).Value.ToString), row.Cells(Res.LookupString(53036)).Value.ToString))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(79908)).Value.ToString))
                        End If
                        If row.Cells(Res.LookupString(273722)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.SecondLabel2.Visible = True Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(79908)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(79908)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(79908)).Value.ToString))
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmSchulungen).ObjAction = 2
                            CType(editor, frmSchulungen).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmSchulungen).ObjAction = 1
                            CType(editor, frmSchulungen).ObjID = Nothing
                    End Select
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    editor = New frmUnterweisung
                    CType(editor, frmUnterweisung).Mode = orgRight
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(81071)).Value.ToString)) = False Then
                            CType(editor, frmUnterweisung).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(81071)).Value.ToString), row.Cells(Res.LookupString(53036)).Value.ToString))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(81071)).Value.ToString))
                        End If
                        If row.Cells(Res.LookupString(273722)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.FourthLabel.Visible = True Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(81071)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(81071)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(81071)).Value.ToString))
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmUnterweisung).ObjAction = 2
                            CType(editor, frmUnterweisung).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmUnterweisung).ObjAction = 1
                            CType(editor, frmUnterweisung).ObjID = Nothing
                    End Select
                ' Notices get no ObjAction. Their navigation text joins a name column with the ID
                ' itself.
                Case AppGlobals.SelectedTabNames.Aushang
                    editor = New frmAushang
                    CType(editor, frmAushang).PrmSt = orgRight
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(149081)).Value.ToString)) = False Then
                            CType(editor, frmAushang).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(149081)).Value.ToString), row.Cells(Res.LookupString(13887)).Value.ToString & Res.LookupString(579564) & row.Cells(Res.LookupString(149081)).Value.ToString))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(149081)).Value.ToString))
                        End If
                        If row.Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.FourthLabel.Visible = True Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(149081)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(149081)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(149081)).Value.ToString))
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmAushang).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmAushang).ObjID = Nothing
                    End Select
                ' Document rights are the lower of the tab's access right and orgRight; for
                ' example, access 2 with orgRight 1 gives 1.
                Case AppGlobals.SelectedTabNames.Vorank
                    Dim docRight As Integer = AppGlobals.GetAccessRight(Res.LookupString(25503))
                    If orgRight < docRight Then docRight = orgRight
                    DatabaseUpdater.ReadOnlyIds.Clear()
                    editor = New frmDokumente
                    CType(editor, frmDokumente).PrmSt = docRight
                    For Each row As DataGridViewRow In My.Forms.frmMain.ResultGrid.Rows
                        If seenIds.Contains(CInt(row.Cells(Res.LookupString(52189)).Value)) = False Then
                            CType(editor, frmDokumente).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(row.Cells(Res.LookupString(52189)).Value.ToString), row.Cells(Res.LookupString(80282)).Value.ToString))
                            seenIds.Add(CInt(row.Cells(Res.LookupString(52189)).Value.ToString))
                            If row.Cells(Res.LookupString(53167)).Value.ToString.Contains(Res.LookupString(326360)) Or My.Forms.frmMain.LabelFour.Text.Contains(Res.LookupString(30952)) Then DatabaseUpdater.ReadOnlyIds.Add(CInt(row.Cells(Res.LookupString(52189)).Value.ToString)) Else If DatabaseUpdater.ReadOnlyIds.Contains(CInt(row.Cells(Res.LookupString(52189)).Value.ToString)) = True Then DatabaseUpdater.ReadOnlyIds.Remove(CInt(row.Cells(Res.LookupString(52189)).Value.ToString))
                        End If
                    Next
                    Select Case My.Forms.frmMain.objAction
                        Case frmMain.objActionEnum.Edit
                            CType(editor, frmDokumente).ObjAction = 2
                            CType(editor, frmDokumente).ObjID = recordId
                        Case frmMain.objActionEnum.Neu
                            CType(editor, frmDokumente).ObjAction = 1
                            CType(editor, frmDokumente).ObjID = Nothing
                    End Select
            End Select
            ' Any failure while setting DetailViewIsActive is ignored, so the editor still opens.
            Try
                My.Forms.frmMain.DetailViewIsActive = True
            Catch ex As Exception
            End Try
            ' Shared display step. Tabs that set no editor show nothing. The risk assessment form
            ' is skipped here because its branch already showed it, but the fade calls still run.
            If Not editor Is Nothing Then
                FadeEffect.BeginFadeIn(owner, False)
                If Not AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung Then result = CType(editor, Form).ShowDialog()
                FadeEffect.BeginFadeOut(owner)
            End If
            ' After a new substance is created, its amounts form opens in edit mode for the new
            ' ObjID, and that form's result replaces the one returned.
            If My.Forms.frmMain.objAction = frmMain.objActionEnum.Neu And AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Gefahrstoff Then
                Dim newSubstanceId = CType(editor, frmGefahrstoff).ObjID
                editor = New frmGefahrstoffMenge
                With CType(editor, frmGefahrstoffMenge)
                    .ObjAction = 2
                    .ObjID = newSubstanceId
                End With
                FadeEffect.BeginFadeIn(owner, False)
                result = CType(editor, frmGefahrstoffMenge).ShowDialog()
                FadeEffect.BeginFadeOut(owner)
            End If

        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Removes the link between a record and an organisation unit for the given tab. It runs one
    ''' SQL command built from resource text, the ID and, for some tabs, the unit. The return value
    ''' is the command's success. An exception in the command is shown in a message box and leaves
    ''' the result False, and tabs without a case here also return False.
    ''' </summary>
    Public Function DeleteAssignment(ByVal tab As AppGlobals.SelectedTabNames, ByVal recordId As Integer, ByVal orgUnit As String) As Boolean
        Dim success As Boolean = False
        Dim data = New DBDaten(AppGlobals.FDB)
        Try
            Select Case tab
                Case AppGlobals.SelectedTabNames.Mitarbeiter, AppGlobals.SelectedTabNames.MitarbeiterEinsatz
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(579540) & recordId & Res.LookupString(300571) & orgUnit)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(579377) & recordId & Res.LookupString(300571) & orgUnit)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittel2
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(579344) & recordId & Res.LookupString(300571) & orgUnit)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    ' For equipment and PSA, the appointment assignment is removed even when the
                    ' command above failed, because this call sits outside the inner Try.
                    DatabaseUpdater.TagesTermine.LoescheZuordnung(recordId, TerminArt.Arbeitsmittel)
                Case AppGlobals.SelectedTabNames.PSA
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(579441) & recordId & Res.LookupString(300571) & orgUnit)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    DatabaseUpdater.TagesTermine.LoescheZuordnung(recordId, TerminArt.PersSicherArb)
                ' Company documents and Vorank join the ID and the unit with resource 578739
                ' instead of 300571.
                Case AppGlobals.SelectedTabNames.DokumenteFirma, AppGlobals.SelectedTabNames.Vorank
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(579408) & recordId & Res.LookupString(578739) & orgUnit)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(578727) & recordId & Res.LookupString(300571) & orgUnit)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                ' From here on (accidents, training courses, instructions, plans, documents and
                ' notices), the command uses the record ID alone and ignores the unit argument.
                Case AppGlobals.SelectedTabNames.Unfaelle
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(578712) & recordId)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Schulungen
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(578781) & recordId)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(578600) & recordId)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung 'Mit Ma-Zuordnung
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(578666) & recordId & Res.LookupString(300571) & orgUnit)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative, AppGlobals.SelectedTabNames.SiGePlanNeu
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(578986) & recordId)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(579042) & recordId)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Unterlagen
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(579017) & recordId)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                Case AppGlobals.SelectedTabNames.Aushang
                    Try
                        success = data.pfcSqlCmd(Res.LookupString(578821) & recordId)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try

                Case AppGlobals.SelectedTabNames.Qualifikationen
                Case AppGlobals.SelectedTabNames.Referenten
                Case AppGlobals.SelectedTabNames.Schulungsorte
                Case AppGlobals.SelectedTabNames.Baustellen
                Case AppGlobals.SelectedTabNames.Objekte
                Case AppGlobals.SelectedTabNames.Personaleinsatz
                Case AppGlobals.SelectedTabNames.Firmenstruktur
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                Case AppGlobals.SelectedTabNames.AMVUntersuchung
                Case AppGlobals.SelectedTabNames.Untersuchgruppe
                Case AppGlobals.SelectedTabNames.SiGePlan
                Case AppGlobals.SelectedTabNames.Benutzer
                Case AppGlobals.SelectedTabNames.Benutzergruppe
                Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                Case AppGlobals.SelectedTabNames.Eiguntersgruppe
                Case AppGlobals.SelectedTabNames.UnterlagenNeu
                Case AppGlobals.SelectedTabNames.SiGePlanModuleNeu
            End Select
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
        Return success
    End Function

    Public Sub Placeholder()
    End Sub

    ''' <summary>
    ''' Adds a child row under parentNumber to the organisation table and links it to every row of a
    ''' second query. The index column gets the parent row's value plus one, so 4 becomes "5". On
    ''' success newId holds the new row's column 1777 and the function returns True. On an exception
    ''' newId is set to -1 and it returns False.
    ''' </summary>
    Public Function InsertHistoryEntry(ByVal keyAddress As String, ByVal parentNumber As String, ByVal orgRight As String, ByVal ownerOrgRight As Integer, ByRef newId As Integer, Optional ByVal extraValue As String = Nothing) As Boolean
        Try
            Dim data = New DBDaten(AppGlobals.FDB)
            ' The guards return False without touching newId. In VB a String compared with = to
            ' Nothing is also True for an empty string, so empty arguments count as missing.
            If parentNumber = Nothing Or keyAddress = Nothing Then Return False
            If keyAddress = Res.LookupString(29313) Then Return False
            ' Two key addresses require extraValue, and only those two store it, in column 1747.
            If keyAddress = Res.LookupString(59648) And extraValue = Nothing Then Return False
            If keyAddress = Res.LookupString(59699) And extraValue = Nothing Then Return False
            If orgRight = Nothing Then Return False
            data.HoleDaten(Res.LookupString(171073) & parentNumber)
            ' Reads Rows(0) of the parent's load. A parentNumber with no row raises an exception,
            ' which ends in the Catch with newId set to -1.
            Dim lastIndex = CInt(data.Tabelle.Rows(0)(Res.LookupString(1695)).ToString)
            Dim newRow As DataRow = data.Tabelle.NewRow
            With newRow
                .Item(Res.LookupString(1786)) = parentNumber 'LNr
                .Item(Res.LookupString(1695)) = CStr(lastIndex + 1) 'IndexlfdNrIntern
                .Item(Res.LookupString(1783)) = orgRight 'OrgRecht
                .Item(Res.LookupString(1669)) = keyAddress 'KeyAdress
                .Item(Res.LookupString(1760)) = ownerOrgRight
                If keyAddress = Res.LookupString(59648) Then .Item(Res.LookupString(1747)) = extraValue Else If keyAddress = Res.LookupString(59699) Then .Item(Res.LookupString(1747)) = extraValue
            End With
            data.Tabelle.Rows.Add(newRow)
            data.Speichern()
            ' The new ID is read, after Speichern, from the last row of the table, which is the
            ' row just added.
            newId = CInt(data.Tabelle.Rows(data.Tabelle.Rows.Count - 1).Item(Res.LookupString(1777)).ToString)
            Dim linkData = New DBDaten(AppGlobals.FDB)
            Dim sourceData = New DBDaten(AppGlobals.FDB)
            ' Each row of the second query produces one link row that pairs newId with that row's
            ' column 227 value. All link rows are written in a single Speichern call.
            linkData.HoleDaten(Res.LookupString(578897), False)
            sourceData.HoleDaten(Res.LookupString(580244))
            For Each sourceRow As DataRow In sourceData.Tabelle.Rows
                Dim linkRow As DataRow = linkData.Tabelle.NewRow
                linkRow.Item(Res.LookupString(81310)) = newId
                linkRow.Item(Res.LookupString(41624)) = sourceRow(Res.LookupString(227))
                linkData.Tabelle.Rows.Add(linkRow)
            Next
            linkData.Speichern()
            Return True
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
            newId = -1
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the construction-site list through ShowSelectionDialogWithNew with its defaults and
    ''' returns the selection string unchanged.
    ''' </summary>
    Public Function SelectConstructionSite(ByVal owner As Form, ByVal filter As String) As String
        Dim selection = ShowSelectionDialogWithNew(AppGlobals.SelectedTabNames.Baustellen)
        Return selection
    End Function

    ''' <summary>
    ''' Same as SelectConstructionSite, but for the Objekte tab.
    ''' </summary>
    Public Function SelectObject(ByVal owner As Form, ByVal filter As String) As String
        Dim selection = ShowSelectionDialogWithNew(AppGlobals.SelectedTabNames.Objekte)
        Return selection
    End Function

    ''' <summary>
    ''' Returns only the first ID of the subcontractor selection. Split always yields at least one
    ''' element, so with nothing selected the result is an empty string rather than Nothing.
    ''' </summary>
    Public Function FirstSelectedId(ByVal owner As Form, ByVal filter As String) As String
        Dim selection = ShowSelectionDialogWithUnit(AppGlobals.SelectedTabNames.Nachunternehmer)
        Dim parts = Split(selection, Res.LookupString(58150))
        If parts.Count > 0 Then Return parts(0) Else Return Nothing
    End Function

    ''' <summary>
    ''' Firmen-ID für LNr holen
    ''' </summary>
    ''' <param name="runningNumber">Laufende Nummer</param>
    ''' <returns>Firmen-ID</returns>
    Public Function GetOrgUnitId(ByVal runningNumber As Integer) As Integer
        ' Returns -1 when the running number has no row or when column 1669 cannot be converted to
        ' Integer; otherwise it returns that column's value. This is the column that
        ' InsertHistoryEntry fills from keyAddress.
        Dim data = New DBDaten(AppGlobals.FDB)
        data.HoleDaten(Res.LookupString(171073) & runningNumber, True)
        If data.AnzahlZeilen < 1 Then Return -1
        Try
            Return CInt(data.Tabelle.Rows(0)(Res.LookupString(1669)))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Writes a tree branch back to the database. The record of each node, identified by its Tag,
    ''' gets parentNumber and level, and then every child is processed with this node's Tag as
    ''' parent and level + 1. Example: a root with Tag 10 called with level 0 gives its child parent
    ''' 10 and level 1, and a grandchild gets level 2. Only nodes that load exactly one row are
    ''' saved. An exception in a node's own step skips that node's remaining children, while a
    ''' failure inside a child stays within that child's call.
    ''' </summary>
    Public Sub UpdateTreeNodes(ByVal node As TreeNode, ByVal parentNumber As Integer, ByVal level As Integer)
        Try
            Dim data = New DBDaten(AppGlobals.FDB)
            data.HoleDaten(Res.LookupString(324689) & node.Tag.ToString, True)           'Vorgängersatz
            If data.AnzahlZeilen = 1 Then
                data.Tabelle.Rows(0)(Res.LookupString(1786)) = parentNumber 'Zuordnung zu LNr
                data.Tabelle.Rows(0)(Res.LookupString(1695)) = level
                data.Speichern()
            End If
            For Each child As TreeNode In node.Nodes
                UpdateTreeNodes(child, Integer.Parse(node.Tag.ToString), level + 1)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Click handler for the progress form's stop button.
    ''' </summary>
    Private Sub RequestStop(ByVal sender As Object, ByVal e As EventArgs)
        _stopRequested = True
    End Sub

    ''' <summary>
    ''' Thread-friendly entry point: it takes the job as Object and passes any exception from the
    ''' queue to jvErr.
    ''' </summary>
    Public Sub RunPrintJobSafely(ByVal job As Object)
        Try
            RunPrintQueue(job)
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints one file according to its extension, the text after the last occurrence of resource
    ''' 22237; a name without that separator prints nothing. Three extensions go to Excel and two to
    ''' Word. One goes to PrintWithShell unless the external viewer is off, and one to ShellExecute
    ''' with the operation from resource 580341. Any other extension is printed as an image when it
    ''' appears in the configured list. This method runs on the queue's worker thread.
    ''' </summary>
    Public Sub OpenFileByExtension(ByVal file As Object)
        Try
            Dim fileName As String = file.ToString
            Dim parts = Split(fileName, Res.LookupString(22237))
            If parts.Count > 1 Then
                Dim extension As String = parts(parts.Count - 1)
                Select Case extension
                    Case Res.LookupString(51842), Res.LookupString(51854), Res.LookupString(50907)
                        PrintWithExcel(fileName)
                        System.Windows.Forms.Application.DoEvents()
                    Case Res.LookupString(51871)
                        If Not ExternalViewerOff Then
                            PrintWithShell(fileName)
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Case Res.LookupString(51859)
                        Dim shellResult As Integer
                        shellResult = ShellExecute(New IntPtr(1), Res.LookupString(580341), fileName, "", System.IO.Directory.GetDirectoryRoot(fileName), 0).ToInt32()
                    Case Res.LookupString(51867), Res.LookupString(51847)
                        PrintWithWord(fileName)
                        System.Windows.Forms.Application.DoEvents()
                    Case Else
                        ' IndexOf is a case-insensitive substring search, so the extension matches
                        ' if it appears anywhere in the configured text.
                        If AppGlobals.ConfigEntries(Res.LookupString(51874)).IndexOf(parts(parts.Count - 1), 0, StringComparison.OrdinalIgnoreCase) <> -1 Then
                            Dim imageDocument As New PrintDocument
                            AddHandler imageDocument.PrintPage, AddressOf PrintImagePage
                            imageDocument.DocumentName = fileName
                            ' Print raises PrintPage, where PrintImagePage draws the file named by
                            ' DocumentName.
                            imageDocument.Print()
                        End If
                End Select
            End If
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    'Liste mit allen Dokumenten, die in einem Aufruf gedruckt werden
    Public Sub RunPrintQueue(ByVal job As Object)
        ' Prints the job's files one after another, each on its own thread, while this thread
        ' keeps the UI responsive. The progress form appears only when there is more than one
        ' file. A stop request ends the loop after the current wait, kills the recorded shell
        ' print processes and closes a running Excel instance. An empty file list raises an
        ' exception at the first index, which the general Catch reports.
        Dim progress As frmDruckende = New frmDruckende
        Dim hasError As Boolean
        Dim jobData As PrintJobData
        Dim files As List(Of String)
        Dim fileIndex As Integer
        Dim currentFile As String
        Try
            hasError = False
            jobData = CType(job, PrintJobData)
            ' A new process list for each run keeps kills limited to this queue's processes.
            _printProcessIds = New List(Of Integer)
            files = jobData.FilePaths
            ExternalViewerOff = jobData.ExternalViewerDisabled
            ShowDetailedMessages = jobData.ShowDetailedMessages

            'Fortschrittsbalken nur anzeigen, wenn mehrere Dokumente zu drucken sind
            If files.Count > 1 Then
                progress.StartPosition = FormStartPosition.CenterScreen
                progress.Show()
                progress.BringToFront()
            End If

            'Beginn der Abbruchmöglichkeit
            _stopRequested = False
            ' The handler is attached even for a single file; in that case the form stays hidden,
            ' so no stop can be requested.
            AddHandler progress.StopButton.Click, AddressOf RequestStop
            fileIndex = 0
            currentFile = files(fileIndex)
            Dim pos As Integer
            Dim printThread As Thread

            Do While fileIndex < files.Count And Not _stopRequested
                pos = currentFile.LastIndexOf(Res.LookupString(22235))
                currentFile = files(fileIndex)
                ' A missing file is skipped, and only the first missing file shows a message,
                ' chosen by ShowDetailedMessages. Example: three files with the second missing
                ' print files one and three and show one message.
                If Not System.IO.File.Exists(currentFile) Then
                    If Not hasError Then
                        If ShowDetailedMessages Then
                            MsgBox(Res.LookupString(580351), MsgBoxStyle.Information, Res.LookupString(29299))
                        Else
                            MsgBox(Res.LookupString(580142), MsgBoxStyle.Information, Res.LookupString(29299))
                        End If
                        hasError = True
                    End If
                    fileIndex = fileIndex + 1
                Else
                    System.Windows.Forms.Application.DoEvents()
                    If files.Count > 1 Then
                        ' The status shows the one-based position and the total, for example file
                        ' 2 of 3.
                        progress.StatusLabel.Text = Res.LookupString(580186) & (fileIndex + 1).ToString & Res.LookupString(51230) & files.Count.ToString
                        progress.Update()
                        progress.Refresh()
                    End If
                    ' Printing runs on a worker thread so this loop can poll every 100 ms and pump
                    ' messages in between, which keeps the stop button responsive.
                    printThread = New Thread(AddressOf OpenFileByExtension)
                    printThread.Start(currentFile)
                    'Warten auf das Ende des Threads
                    While printThread.IsAlive And Not _stopRequested
                        System.Windows.Forms.Application.DoEvents()
                        Thread.Sleep(100)
                    End While
                    fileIndex = fileIndex + 1
                    System.Windows.Forms.Application.DoEvents()
                End If
            Loop

            ' Stopping cleans up what the print paths left running: processes recorded in
            ' _printProcessIds, and the Excel instance if one is still assigned.
            If _stopRequested Then
                For Each processId As Integer In _printProcessIds
                    ' GetProcessById throws when the process has already ended; there is then
                    ' nothing to kill.
                    Try
                        Dim printProcess As Process = Process.GetProcessById(processId)
                        If Not printProcess.HasExited Then printProcess.Kill()
                    Catch ex As ArgumentException
                    End Try
                Next
                If Not _excelApp Is Nothing Then
                    _excelApp.Workbooks.Close()
                    _excelApp.Quit()
                End If
            End If

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is not reported; the handler only pumps pending messages.
            My.Application.DoEvents()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        Finally
            ' The form is closed and disposed only when it is visible, which is the case when more
            ' than one file was queued.
            If progress.Visible Then progress.Close() : progress.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the bare name of a file under a current-user registry key: the last extension segment
    ''' is removed, then everything up to the last path separator. If the write fails, it waits 5
    ''' seconds, reopens the key and tries once more, and a second failure goes to jvErr. OpenSubKey
    ''' returns Nothing for a missing key, and SetValue then throws.
    ''' </summary>
    Public Sub SaveRegistryValue(ByVal fileName As String)
        Try
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Res.LookupString(580531), True)
            Dim parts = Split(fileName, Res.LookupString(22237))
            ' Replace removes every occurrence of the separator plus extension text, not only the
            ' final one.
            If parts.Count > 1 Then fileName = fileName.Replace(Res.LookupString(22237) & parts(parts.Count - 1), "")
            If fileName.Contains(Res.LookupString(22235)) Then
                parts = Split(fileName, Res.LookupString(22235))
                If parts.Count > 1 Then fileName = parts(parts.Count - 1)
            End If
            Try
                key.SetValue(Res.LookupString(580488), fileName)
            Catch ex As Exception
                Thread.Sleep(5000)
                key = Registry.CurrentUser.OpenSubKey(Res.LookupString(580531), True)
                key.SetValue(Res.LookupString(580488), fileName)
            End Try
            key.Flush()
            key.Close()
        Catch ex As Exception
            Call clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a Word document with a hidden instance and closes it without saving. Errors whose
    ''' message contains the text of resource 580583 are not reported, and Word is quit in the
    ''' Finally block.
    ''' </summary>
    Private Sub PrintWithWord(ByVal fileName As String)
        Dim wordApp As Microsoft.Office.Interop.Word.Application = Nothing
        Try
            wordApp = New Microsoft.Office.Interop.Word.Application
            With wordApp
                .Visible = False
                .Documents.Open(fileName)
                .PrintOut()
                .ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
            End With
        Catch ex As Exception
            If Not ex.Message.Contains(Res.LookupString(580583)) Then Call clsJvErr.jvErr(ex)
        Finally
            wordApp.Quit()
            wordApp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Prints the active workbook with its active sheet set to landscape, centred horizontally and
    ''' at 100 % zoom. The instance is kept in the module field so RunPrintQueue can close it on
    ''' stop. DisplayAlerts is turned off before closing so the hidden instance shows no prompt. The
    ''' Finally block quits Excel and clears the field.
    ''' </summary>
    Private Sub PrintWithExcel(ByVal fileName As String)
        Try
            _excelApp = New Microsoft.Office.Interop.Excel.Application
            _excelApp.Visible = False
            _excelApp.Workbooks.Open(fileName)
            Dim sheet As Microsoft.Office.Interop.Excel.Worksheet
            sheet = CType(_excelApp.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
            sheet.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
            sheet.PageSetup.CenterHorizontally = True
            sheet.PageSetup.Zoom = 100
            _excelApp.ActiveWorkbook.PrintOutEx()
            _excelApp.DisplayAlerts = False
            _excelApp.Workbooks.Close()
        Catch ex As Exception
            If Not ex.Message.Contains(Res.LookupString(580583)) Then Call clsJvErr.jvErr(ex)
        Finally
            _excelApp.Quit()
            _excelApp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Hands the file to the shell with the verb from resource 580588 and records the process ID so
    ''' the print can be cancelled. When the error text contains the text of resource 580566, jvErr
    ''' also receives a hint text.
    ''' </summary>
    Private Sub PrintWithShell(ByVal fileName As String)
        Try
            Dim printProcess As Process = New Process
            With printProcess.StartInfo
                .FileName = fileName
                .UseShellExecute = True
                .WindowStyle = ProcessWindowStyle.Normal
            End With
            printProcess.StartInfo.Verb = Res.LookupString(580588)
            printProcess.StartInfo.CreateNoWindow = True
            printProcess.Start()
            'ProcessId merken, damit der Druck abgebrochen werden kann
            _printProcessIds.Add(printProcess.Id)
        Catch ex As Exception
            If ex.ToString.Contains(Res.LookupString(580566)) Then
                Dim hint = Res.LookupString(580550)
                Call clsJvErr.jvErr(ex, True, hint)
            Else
                Call clsJvErr.jvErr(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws the image at the page's top-left corner at its own size. HasMorePages stays False, so
    ''' each file prints as one page.
    ''' </summary>
    Private Sub PrintImagePage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim documentName = CType(sender, PrintDocument).DocumentName
        Dim imageStream = New FileStream(documentName, FileMode.Open, FileAccess.Read)
        Dim pageImage = System.Drawing.Image.FromStream(imageStream)
        e.Graphics.DrawImage(pageImage, 0, 0)
    End Sub

    ''' <summary>
    ''' Job handed to the print thread as Object: the files in printing order and two flags that
    ''' RunPrintQueue copies into the module fields.
    ''' </summary>
    Public Class PrintJobData
        Public FilePaths As List(Of String)
        Public ExternalViewerDisabled As Boolean
        Public ShowDetailedMessages As Boolean
    End Class

End Module
