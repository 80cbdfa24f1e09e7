' Routines of the main window that its pieces call and no piece defines, written from their callers.
Partial Class frmMain

    ''' <summary>
    ''' Opens the active tab's window on the record of the current grid row (OnEditClick2, and
    ''' HandleCellAction when the record exists), then rebuilds the table.
    ''' </summary>
    Private Sub edit()
        If dgvMain.CurrentRow Is Nothing Then Exit Sub
        ' The tab's editor on this record: OpenEditorForTab reads the action from objAction and the
        ' org units from the selected nodes' tags, joined as OpenSelectedItem joins them.
        Dim knStr As String = String.Join(ResourceStrings.LookupString(22790), LISelKnoten.Select(Function(x) x.Tag.ToString))
        objAction = objActionEnum.Edit
        PrintHelpers.OpenEditorForTab(knStr, dgvMain.CurrentRow.Cells(ResourceStrings.LookupString(14053)).Value.ToString, False, Me)
        BuildTable()
    End Sub

    ''' <summary>
    ''' "Akte sichern": the backup copy of the open data file; in resolved mode the resolved backup.
    ''' </summary>
    Private Sub BackupMe()
        If DatabaseUpdater.AlreadyResolved Then BackupResolved() Else BackupAs()
    End Sub

    ''' <summary>
    ''' In resolved mode a backup needs full rights like a copy (miAkteKopie), then runs as the
    ''' backup copy.
    ''' </summary>
    Private Sub BackupResolved()
        If Not lorreVel.JVDB.gAktUserHasFullRights Then
            MsgBox(ResourceStrings.LookupString(311586), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        BackupAs()
    End Sub

    ''' <summary>
    ''' miAkteKopie in resolved mode, after its rights check: the backup copy of the open data file.
    ''' </summary>
    Private Sub BackupAsResolved()
        BackupAs()
    End Sub

    ''' <summary>
    ''' The letter for the selected rows (CheckSelectionAndProceed): the form output for the active tab.
    ''' </summary>
    Private Sub setzbrief()
        Dim formular As New clsFormularausgabe
        formular.Formularoeffnen(AppGlobals.ActiveTab)
    End Sub

    ''' <summary>
    ''' Runs after a copy or move (ProcessSelectedTabAction): the table shows the changed records.
    ''' </summary>
    Private Sub FinishCopyAction()
        BuildTable()
    End Sub

    ''' <summary>
    ''' The action RunIfFullRights lets through: the rights of the user groups.
    ''' </summary>
    Private Sub RunFullRightsAction()
        Dim rights As New UserGroupRightsForm
        rights.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' LoadProjectTree in resolved mode: the current data file is connected again and its tree shown.
    ''' </summary>
    Private Sub LoadCurrentDatabase()
        If fdbVerbinden(False) Then BuildTree()
    End Sub

    ''' <summary>
    ''' In resolved mode the choice dialog's first two buttons carry the tooltips set for the tab.
    ''' </summary>
    Private Sub ApplySelectionTooltips(ByVal dialog As lorreVel.frmAuswahl, ByVal resolved As Boolean)
        If Not resolved Then Exit Sub
        Dim tips As New ToolTip
        tips.SetToolTip(dialog.btn1, dialog.strTool1)
        tips.SetToolTip(dialog.btn2, dialog.strTool2)
    End Sub

End Class
