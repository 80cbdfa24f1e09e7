' Handles the main window's navigation tree and menu events. A rename in the tree starts with a
' slow second click in OnTreeMouseDown, which uses ClickTimer, _dateTime and _lastClickedNode.
' OnTreeLabelEdited checks and trims the new label, and SaveNodeLabel writes it to one or more
' database rows. The menu handlers start external programs or documents whose paths come from an
' ini file, open help PDFs at named destinations, or show modal dialogs between fade-in and
' fade-out calls. On closing after a confirmed restart, the form resets its selection, filter and
' tab state and then restarts the application.
Imports System.Security.Permissions
Imports System.DirectoryServices
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ComponentModel

Imports lorreVel
Imports Gefährdungsbeurteilungen


Partial Public Class frmMain
    Inherits Form

    '' <summary>
    '' Ändert Label des Nodes und die Info in der Datenbank
    '' </summary>
    Private Sub OnTreeLabelEdited(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)
        ' Runs when a label edit ends. A Nothing label means the edit was aborted without a
        ' change, so editing is just switched off again. LabelEdit is switched on only for one
        ' edit by OnTreeMouseDown.
        Try
            'check auf null
            If e.Label Is Nothing Then
                NavigationTree.LabelEdit = False
                Exit Sub
            End If

            ' A blank or whitespace-only name is rejected and the edit cancelled, so nothing is
            ' saved.
            If Trim(e.Label) = "" Then
                MsgBox(ResourceStrings.LookupString(298137), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                e.Node.Text = e.Node.Text
                e.CancelEdit = True

                Exit Sub
            End If

            ' Nodes with selected image index 5 allow at most 50 characters and all other nodes
            ' allow 150. For example, a 60-character label on an index-5 node becomes its first 50
            ' characters.
            If NavigationTree.SelectedNode.SelectedImageIndex = 5 Or NavigationTree.SelectedNode.SelectedImageIndex = 5 Then
                'auf 50 begrenzen
                If e.Label.Length > 50 Then
                    MsgBox(ResourceStrings.LookupString(354180), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    ' The shortened text is put on the node, and that text is what SaveNodeLabel
                    ' stores below.
                    e.Node.Text = e.Label.Substring(0, 50)
                    e.CancelEdit = True
                Else
                    e.Node.Text = e.Label
                End If
            Else
                If e.Label.Length > 150 Then
                    MsgBox(ResourceStrings.LookupString(354053), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    e.Node.Text = e.Label.Substring(0, 150)
                    e.CancelEdit = True
                Else
                    e.Node.Text = e.Label
                End If
            End If

            'speichern in Datenbank
            SaveNodeLabel(e.Node.Text, NavigationTree.SelectedNode)

            ' Switches editing off again, so a later plain click cannot start a rename without the
            ' slow double click.
            NavigationTree.LabelEdit = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Writes the new label e for the tree node g, looking up the record by the integer in g.Tag.
    ''' If the first row has a non-null linked key, the matching linked record gets the label too.
    ''' Then the node's own record gets it. For the node whose Tag is 1, a third record is updated
    ''' as well. Each write is saved right away with Speichern. Nothing happens when the first query
    ''' returns no rows.
    ''' </summary>
    Private Sub SaveNodeLabel(ByVal e As String, ByVal g As TreeNode)

        Try
            ' The same DBDaten object is reused for the Tag = 1 query below, which replaces its
            ' table.
            Dim db As New DBDaten(AppGlobals.FDB)

            'Daten holen aus dieser Tabelle
            db.HoleDaten(ResourceStrings.LookupString(274213) & CInt(g.Tag), True, False)
            If db.AnzahlZeilen > 0 Then
                ' The linked key column decides whether a second table must be kept in step with
                ' the node's name.
                If db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)) IsNot DBNull.Value Then
                    Dim db2 As New DBDaten(AppGlobals.FDB)
                    db2.HoleDaten(ResourceStrings.LookupString(353414) & db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1747)).ToString, True, False)
                    If db2.AnzahlZeilen > 0 Then
                        db2.Tabelle.Rows(0).Item(ResourceStrings.LookupString(43860)) = e
                        db2.Speichern("", Nothing)
                    End If
                    db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(158905)) = e
                    db.Speichern("", Nothing)


                Else
                    db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(158905)) = e
                    db.Speichern("", Nothing)
                End If

                ' The Tag 1 node has a third stored copy of its name.
                If CInt(g.Tag) = 1 Then
                    db.HoleDaten(ResourceStrings.LookupString(43247), True, False)
                    If db.AnzahlZeilen > 0 Then
                        db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(16309)) = e
                        db.Speichern("", Nothing)
                    End If
                End If

            End If

        Catch ex As Exception
            ' Exceptions are reported through clsJvErr rather than rethrown, so a failed save
            ' leaves the node's new text in the tree.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


#Region "Menu Items"

    ''' <summary>
    ''' Fades the main form in before the modal dialog opens and fades it out after the dialog
    ''' closes.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles tsmiMblCld.Click
        FadeEffect.BeginFadeIn(Me, False)
        mblCldDialogOpen()
        FadeEffect.BeginFadeOut(Me)
    End Sub

    ''' <summary>
    ''' Builds and shows the frmMblCld dialog from one query. The navigation list is filled only
    ''' when there is more than one row, and ObjID is set when there is at least one. With exactly
    ''' one row, the list stays empty but ObjID is still set. With zero rows, neither is set.
    ''' </summary>
    Public Sub mblCldDialogOpen()
        Dim frm As New frmMblCld
        Dim db As New DBDaten(AppGlobals.FDB)
        db.HoleDaten(ResourceStrings.LookupString(353518), True, False)
        If db.Tabelle.Rows.Count > 1 Then
            For i As Integer = 0 To db.Tabelle.Rows.Count - 1
                ' Each row adds an integer id and a display text to the dialog's combo navigation
                ' list.
                frm.JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(db.Tabelle.Rows(i)(ResourceStrings.LookupString(227))), db.Tabelle.Rows(i)(ResourceStrings.LookupString(140162)).ToString))
            Next
        End If
        If db.Tabelle.Rows.Count > 0 Then
            frm.ObjID = ResourceStrings.LookupString(23764)
        End If
        ' ShowDialog blocks until the user closes the dialog.
        frm.ShowDialog()
    End Sub

    Private Sub OnUserGuiMenuClick(sender As Object, e As EventArgs) Handles tsmiUsrGui.Click
        Dim bloodframe As New frmUsrGuiMain
        FadeEffect.BeginFadeIn(Me, False)
        bloodframe.ShowDialog()
        FadeEffect.BeginFadeOut(Me)
    End Sub

    ''' <summary>
    ''' Each tab-form handler rebuilds the table after the tab form returns, so the grid shows any
    ''' changes made there.
    ''' </summary>
    Private Sub OnTab10Click(sender As Object, e As EventArgs) Handles MenuItemTab10.Click
        PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.BVU, Me, 0)
        BuildTable()
    End Sub

    Private Sub OnTab38Click(sender As Object, e As EventArgs) Handles MenuItemTab38.Click
        PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.BVUE, Me, 0)
        BuildTable()
    End Sub

    Private Sub OnFcOffAppErrClick(sender As Object, e As EventArgs) Handles MenuItemFcOffAppErr.Click
        My.Forms.frmWwDebug.fcOffAppErr()
    End Sub

    Private Sub OnTab39Click(sender As Object, e As EventArgs) Handles MenuItemTab39.Click
        Try
            PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.ZuPBewertungBB, Me, 0)
            BuildTable()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Reads the program's path from the ini file under getBraveRioIniPath. It stops with a message
    ''' when the value is empty or when ShowCompletionNotice returns True.
    ''' </summary>
    Private Sub OnOpenProgramAClick(sender As Object, e As EventArgs) Handles MenuItemProgramA.Click
        Dim proc As New Process
        Dim filePath As String = ""
        Dim pos As Integer
        If DocumentTools.ShowCompletionNotice() Then Exit Sub
        Try
            filePath = modShared.clsIni.getIniVal(ResourceStrings.LookupString(353333), ResourceStrings.LookupString(155829), modShared.clsIni.getBraveRioIniPath() & ResourceStrings.LookupString(22152))
            If filePath = "" Then
                MsgBox(ResourceStrings.LookupString(353341), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            ' On machines other than the server, everything before the marker is dropped and the
            ' rest is appended to the local ini path. For example, a stored path
            ' "X:\share\<marker>\app.exe" becomes getBraveRioIniPath() & "<marker>\app.exe".
            If Not SQLWerte.locMacIsWwServer Then
                ' The marker is searched case-sensitively. If it is missing, filePath becomes
                ' empty, so File.Exists fails and the not-found message below shows an empty path.
                pos = filePath.IndexOf(ResourceStrings.LookupString(353352))
                If pos = -1 Then
                    MsgBox(ResourceStrings.LookupString(353700), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    filePath = ""
                Else
                    filePath = filePath.Substring(pos, filePath.Length - pos)
                    filePath = modShared.clsIni.getBraveRioIniPath() & filePath
                End If
            End If
            If File.Exists(filePath) Then
                proc.StartInfo.FileName = filePath
                ' Dispose after Start only releases the Process object, and the started program
                ' keeps running.
                proc.Start()
                proc.Dispose()
            Else
                MsgBox(ResourceStrings.LookupString(17691) & filePath.ToString & ResourceStrings.LookupString(353755), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, filePath, "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub OnOpenHelpAClick(sender As Object, e As EventArgs) Handles MenuItemHelpA.Click
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(353551))
    End Sub

    Private Sub OnOpenHelpBClick(sender As Object, e As EventArgs) Handles MenuItemHelpB.Click
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(353620))
    End Sub

    ''' <summary>
    ''' Follows the same steps as OnOpenProgramAClick, with its own ini section, marker and
    ''' messages.
    ''' </summary>
    Private Sub OnOpenProgramBClick(sender As Object, e As EventArgs) Handles MenuItemProgramB.Click
        Dim proc As New Process
        Dim filePath As String = ""
        Dim pos As Integer
        If DocumentTools.ShowCompletionNotice() Then Exit Sub
        Try
            filePath = modShared.clsIni.getIniVal(ResourceStrings.LookupString(355001), ResourceStrings.LookupString(155829), modShared.clsIni.getBraveRioIniPath() & ResourceStrings.LookupString(22152))
            If filePath = "" Then
                MsgBox(ResourceStrings.LookupString(354977), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If Not SQLWerte.locMacIsWwServer Then
                pos = filePath.IndexOf(ResourceStrings.LookupString(355009))
                If pos = -1 Then
                    MsgBox(ResourceStrings.LookupString(354871), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    filePath = ""
                Else
                    filePath = filePath.Substring(pos, filePath.Length - pos)
                    filePath = modShared.clsIni.getBraveRioIniPath() & filePath
                End If
            End If
            If File.Exists(filePath) Then
                proc.StartInfo.FileName = filePath
                proc.Start()
                proc.Dispose()
            Else
                MsgBox(ResourceStrings.LookupString(17691) & filePath.ToString & ResourceStrings.LookupString(354931), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, filePath, "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as OnOpenProgramAClick, with its own ini section, marker and
    ''' messages.
    ''' </summary>
    Private Sub OnOpenProgramCClick(sender As Object, e As EventArgs) Handles MenuItemProgramC.Click
        Dim proc As New Process
        Dim filePath As String = ""
        Dim pos As Integer
        If DocumentTools.ShowCompletionNotice() Then Exit Sub
        Try
            filePath = modShared.clsIni.getIniVal(ResourceStrings.LookupString(156493), ResourceStrings.LookupString(155829), modShared.clsIni.getBraveRioIniPath() & ResourceStrings.LookupString(22152))
            If filePath = "" Then
                MsgBox(ResourceStrings.LookupString(355239), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If Not SQLWerte.locMacIsWwServer Then
                pos = filePath.IndexOf(ResourceStrings.LookupString(355279))
                If pos = -1 Then
                    MsgBox(ResourceStrings.LookupString(155701), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    filePath = ""
                Else
                    filePath = filePath.Substring(pos, filePath.Length - pos)
                    filePath = modShared.clsIni.getBraveRioIniPath() & filePath
                End If
            End If
            If File.Exists(filePath) Then
                proc.StartInfo.FileName = filePath
                proc.Start()
                proc.Dispose()
            Else
                MsgBox(ResourceStrings.LookupString(17691) & filePath.ToString & ResourceStrings.LookupString(354931), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, filePath, "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Opens a fixed document from a subfolder of the ini base path. It checks the folder first and
    ''' then the file, and each gets its own message. The file is started through Process.Start with
    ''' the full path.
    ''' </summary>
    Private Sub OnOpenDocumentAClick(sender As Object, e As EventArgs) Handles MenuItemDocumentA.Click
        Dim filePath As String = ""
        Dim fileName As String = ResourceStrings.LookupString(355125)
        If DocumentTools.ShowCompletionNotice() Then Exit Sub
        Try
            filePath = modShared.clsIni.getBraveRioIniPath() & ResourceStrings.LookupString(355130)
            If AppGlobals.DirectoryExists(filePath) Then
                filePath &= fileName
                If AppGlobals.FileExists(filePath) Then
                    ' The Using block disposes the returned Process object at once. Process.Start
                    ' can return Nothing when no new process is created, and Using accepts
                    ' Nothing.
                    Using proc As Process = Process.Start(filePath)
                    End Using
                Else
                    MsgBox(ResourceStrings.LookupString(355112))
                    Exit Sub
                End If
            Else
                MsgBox(ResourceStrings.LookupString(17691) & fileName & ResourceStrings.LookupString(355199))
                Exit Sub
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, filePath, "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as OnOpenDocumentAClick but with a different file name in the same
    ''' folder.
    ''' </summary>
    Private Sub OnOpenDocumentBClick(sender As Object, e As EventArgs) Handles MenuItemDocumentB.Click
        Dim filePath As String = ""
        Dim fileName As String = ResourceStrings.LookupString(355167)
        If DocumentTools.ShowCompletionNotice() Then Exit Sub
        Try
            filePath = modShared.clsIni.getBraveRioIniPath() & ResourceStrings.LookupString(355130)
            If AppGlobals.DirectoryExists(filePath) Then
                filePath &= fileName
                If AppGlobals.FileExists(filePath) Then
                    Using proc As Process = Process.Start(filePath)
                    End Using
                Else
                    MsgBox(ResourceStrings.LookupString(355112))
                    Exit Sub
                End If
            Else
                MsgBox(ResourceStrings.LookupString(17691) & fileName & ResourceStrings.LookupString(355199))
                Exit Sub
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, filePath, "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Each info handler opens the help PDF at a named destination picked by its resource string.
    ''' </summary>
    Private Sub OnShowInfoAClick(sender As Object, e As EventArgs) Handles MenuItemInfoA.Click
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(359225))
    End Sub

    Private Sub OnShowInfoBClick(sender As Object, e As EventArgs) Handles MenuItemInfoB.Click
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(355144))
    End Sub

    Private Sub OnShowInfoCClick(sender As Object, e As EventArgs) Handles MenuItemInfoC.Click
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(354461))
    End Sub

    Private Sub OnShowInfoDClick(sender As Object, e As EventArgs) Handles MenuItemInfoD.Click
        lorreVel.Hilfe.pdfNamedDest(ResourceStrings.LookupString(354518))
    End Sub

    ''' <summary>
    ''' Sets up the shared selection dialog with btn1 hidden and btn2 and btn3 shown. Each of the
    ''' two buttons gets a text, a tooltip and a thumbnail icon sized by
    ''' DatabaseUpdater.ThumbnailSize.
    ''' </summary>
    Private Sub OnShowSelectionDialog(sender As Object, e As EventArgs) Handles tsmiFdbAnonymisieren.Click
        Dim frm As New lorreVel.frmAuswahl
        frm.Text = ResourceStrings.LookupString(354360)
        frm.btn1.Visible = False
        frm.btn2.Visible = True
        frm.btn2.Text = ResourceStrings.LookupString(603)
        frm.btn3.Visible = True
        frm.btn3.Text = ResourceStrings.LookupString(546)
        frm.strTool2 = ResourceStrings.LookupString(354320)
        frm.strTool3 = ResourceStrings.LookupString(8446)
        frm.lblAuswahl.Text = ResourceStrings.LookupString(354430)
        frm.showI = True
        frm.strHelp = ResourceStrings.LookupString(354786)
        frm.btn2.Image = My.Resources.vug.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
        frm.btn2.Image.Tag = ResourceStrings.LookupString(29917)
        frm.btn3.Image = My.Resources.vtt.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
        frm.btn3.Image.Tag = ResourceStrings.LookupString(30569)
        frm.ShowDialog()
        ' Only the choice that sets iAuswahl to 1 calls RestoreDatabase. The wait cursor stays on
        ' while it runs, and any other choice does nothing.
        If frm.iAuswahl = 1 Then
            Me.Cursor = Cursors.WaitCursor
            AppGlobals.RestoreDatabase()
            Me.Cursor = Cursors.Default
        End If
    End Sub

#End Region

#Region "Baum"

    ''' <summary>
    ''' Copies the data source of the open database connection to the clipboard, unless
    ''' DatabaseUpdater.AlreadyResolved is set or there is no connection.
    ''' </summary>
    Private Sub OnCopyDataSourceMouseDown(sender As Object, e As MouseEventArgs)
        Dim dataSource As String = ""
        If DatabaseUpdater.AlreadyResolved Then Exit Sub
        If AppGlobals.FDB.IstVerbunden Then
            dataSource = AppGlobals.FDB.Verbindung.DataSource
            My.Computer.Clipboard.SetText(dataSource)
        End If
    End Sub

    ''' <summary>
    ''' Detects a slow double click on the selected node to start a rename. Only mouse downs inside
    ''' the selected node's bounds count. A first left click stores the time and starts the 1300 ms
    ''' ClickTimer. A second left click within ClickTimer.Interval starts editing, but only on the
    ''' same node. For example, clicks at 0 ms and 900 ms on the same node start the edit, while a
    ''' second click at 1500 ms counts as a new first click.
    ''' </summary>
    Private Sub OnTreeMouseDown(sender As Object, e As MouseEventArgs)
        If Not IsPointInRectangle(NavigationTree.PointToClient(Control.MousePosition), NavigationTree.SelectedNode.Bounds) Then Exit Sub
        If e.Button = MouseButtons.Left Then
            ' Compares elapsed time with the timer interval rather than asking the timer's state,
            ' so the check works even after the timer tick has stopped it.
            If Date.Now.Subtract(_dateTime).TotalMilliseconds < ClickTimer.Interval Then
                ClickTimer.Enabled = False
                ' Editing is allowed when the node's colour differs from the read-only colour, or
                ' when it equals the highlight colour.
                If NavigationTree.SelectedNode.ForeColor <> DatabaseUpdater.ReadOnlyNodeColor Or NavigationTree.SelectedNode.ForeColor = DatabaseUpdater.HighlightNodeColor Then
                    ' Tags are compared, so both clicks must land on the same record.
                    If CInt(NavigationTree.SelectedNode.Tag) = CInt(_lastClickedNode.Tag) Then
                        NavigationTree.LabelEdit = True
                        NavigationTree.SelectedNode.BeginEdit()
                    End If
                End If
                ' Date.MinValue makes the next elapsed time very large, so a third click starts a
                ' new sequence instead of starting another edit.
                _dateTime = Date.MinValue
                _flagSixteen = False
            Else
                _dateTime = Date.Now
                ClickTimer.Interval = 1300
                ClickTimer.Start()
                _flagSixteen = True
            End If
        End If
        ' Recorded on every mouse down that passes the bounds check, including right clicks, so
        ' the next left click compares against it.
        _lastClickedNode = NavigationTree.SelectedNode
    End Sub

    Private Sub OnClickTimerTick(sender As Object, e As EventArgs)
        StopClickTimer()
    End Sub

    ''' <summary>
    ''' Stops the timer only while a first click is pending, as shown by _flagSixteen, and then
    ''' clears that flag.
    ''' </summary>
    Private Sub StopClickTimer()
        If _flagSixteen Then
            ClickTimer.Stop()
            _flagSixteen = False
        End If
    End Sub

    ''' <summary>
    ''' Picks the node under the cursor on mouse up and attaches the tree's context menu. A right
    ''' click additionally works out the node's org-unit type to adjust the menus.
    ''' </summary>
    Private Sub OnTreeMouseUp(sender As Object, e As MouseEventArgs) Handles NavigationTree.MouseUp
        Try
            Dim hitInfo As TreeViewHitTestInfo = NavigationTree.HitTest(e.Location)
            If hitInfo.Node Is Nothing Then Exit Sub
            ' The flag is set before the Skip and Shift checks, so it is set even when those
            ' checks end the handler early.
            SuppressNodeSelect = True
            If SkipNodeHandling Then Exit Sub
            If ShiftKeyDown Then Exit Sub
            Dim pt As Point = Control.MousePosition
            ' Takes the current cursor position rather than e.Location for the node lookup, which
            ' is why it can come back empty after the hit test found a node.
            Dim clickedNode As TreeNode = NavigationTree.GetNodeAt(NavigationTree.PointToClient(pt))
            If clickedNode Is Nothing Then
                NavigationTree.ContextMenuStrip = Nothing
                If Debugger.IsAttached Then MsgBox(ResourceStrings.LookupString(353478))
                Exit Sub
            End If
            NavigationTree.ContextMenuStrip = cmsTree
            NavigationTree.SelectedNode = clickedNode
            ' Refresh and Update repaint the new selection at once, before the slower menu and
            ' detail work below.
            NavigationTree.Refresh()
            NavigationTree.Update()
            ' In the folder branch the three tree menu items are disabled. This handler never
            ' enables them.
            If IsInFolderBranch(NavigationTree.SelectedNode) Then
                TreeMenuItemA.Enabled = False
                TreeMenuItemB.Enabled = False
                TreeMenuItemC.Enabled = False
            End If
            If e.Button = MouseButtons.Right Then
                Try
                    objID = clickedNode.Tag.ToString
                    ' The node Tag is parsed as an integer and stored globally as
                    ' CurrentUserLevel. A non-numeric tag throws here and is reported by the inner
                    ' Catch.
                    AppGlobals.CurrentUserLevel = CInt(objID)
                    objTyp = PrintHelpers.GetOrgUnitId(AppGlobals.CurrentUserLevel)
                    Select Case objTyp
                        ' Only org-unit types 5 and 8 show the selected node's details before the
                        ' menu is adapted.
                        Case 5, 8
                            ShowSelectedNodeDetails()
                    End Select
                    UpdateMenuForMode(objTyp)
                Catch ex As Exception
                    clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                End Try
                ' _flagNineteen records which button was used: False for a right click and True
                ' for any other button.
                _flagNineteen = False
            Else
                Try
                    objID = clickedNode.Tag.ToString
                    AppGlobals.CurrentUserLevel = CInt(objID)
                    _flagNineteen = True
                Catch ex As Exception
                    clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                End Try
            End If
            ' Starts at 2, and is replaced by the level worked out from the editor form's controls
            ' when one of the two named tabs is active.
            Dim accessLevel As Integer = 2
            If MainTabControl.SelectedTab.Name = ResourceStrings.LookupString(65219) Then
                ' The editor form is created only so that its controls can be passed to
                ' GetAccessLevel.
                Dim editor As Form = New Gefährdungsbeurteilungen.GefBUAnwenderEditor(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                accessLevel = AppGlobals.GetAccessLevel(editor.Controls, editor)
            End If
            If MainTabControl.SelectedTab.Name = ResourceStrings.LookupString(274773) Then
                accessLevel = AppGlobals.GetAccessLevel(My.Forms.frmSigePlanStart.Controls, My.Forms.frmSigePlanStart)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Marks Enter as handled, so the key press goes no further once it has been received here.
    ''' </summary>
    Private Sub OnTreeKeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Runs only when a restart was confirmed. It stores False in the registry and clears
    ''' RestartConfirmed first, so the next start does not restart again.
    ''' </summary>
    Private Sub OnFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If DatabaseUpdater.RestartConfirmed Then
            DatabaseUpdater.SaveRegistryValue(False)
            DatabaseUpdater.RestartConfirmed = False
            ' The resets bring the form's selection, filter, search and tab fields back to their
            ' starting values, for example _activeMode to -1, _defaultTabIndex to 22 and all id
            ' lists to empty.
            LISelKnoten = New List(Of TreeNode)
            LiselohneKinder = New List(Of TreeNode)
            SuppressNodeSelect = False
            _flagTwentyTwo = True
            DetailViewIsActive = False
            AppGlobals.IsLicensed = True
            CtrlKeyDown = False
            ColumnHeadersRotated = False
            dontHandle = False
            _flagTwo = False
            _flagThree = False
            _selectedTabKey = ""
            _previousTabKey = ""
            _activeMode = -1
            _intTwo = -1
            DicBaumNamenIndizes = New Dictionary(Of String, Integer)
            _flagFour = False
            _flagFive = False
            _intThree = 0
            _filterText = ""
            _employeeIds = New List(Of Integer)
            _hiddenIds = New List(Of Integer)
            _intListThree = New List(Of Integer)
            _amvIds = New List(Of Integer)
            _alternateIds = New List(Of Integer)
            SelectedObjectIds = New List(Of Integer)
            SelectedPsaIds = New List(Of Integer)
            _depthLevel = 0
            _defaultTabIndex = 22
            _searchText = ""
            ' Application.Restart closes the application and starts a new instance.
            Application.Restart()
        End If
    End Sub

#Region "Selektieren"

    ''' <summary>
    ''' A left click in the tree clears the grid's selection, so no rows stay selected from the
    ''' previous node.
    ''' </summary>
    Private Sub OnTreeClickClearSelection(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            dgvMain.ClearSelection()
        End If

    End Sub

#End Region

#Region "Timer"

    ''' <summary>
    ''' Fires once per start. It reselects the row matching the last stored path and then stops
    ''' itself, so the selection runs once for each time the timer is started.
    ''' </summary>
    Private Sub OnRefreshTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        Dim strText As String = _lastPath
        Dim iAntw As Boolean = True
        Call SelectMatchingRow(strText, iAntw)
        RefreshTimer.Stop()
    End Sub
#End Region

End Class
