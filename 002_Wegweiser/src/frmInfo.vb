' Shows an info window that fills labels on load with the program version, the operating system
' and its bitness, the user's admin state and, when found, the installed Word and Excel versions.
' A grid of component assembly versions is filled only when the second tab is first opened.
' SetupGridColumns creates the grid's five columns during load, and they must exist before
' fuelleItemCollection adds its five-value rows; header clicks re-sort the grid with one direction
' shared through isvOrder. The export button writes the labels and grid into a Unicode text report
' and opens it. A SQL panel decodes an entered code with doSqlMde, which sets iSqlMode and the
' radio visibility, and ExecuteSqlButton_Click runs the decoded command after a confirmation
' dialog and then resets that state.
Imports lorreVel

Public Class frmInfo

    ''' <summary>
    ''' Win32 product-type query: the edition code comes back through the last ByRef argument, as
    ''' one of the codes listed in ProductType.
    ''' </summary>
    Private Declare Function GetProductInfo Lib "kernel32" Alias "GetProductInfo" (ByVal dwOSMajorVersion As Integer, ByVal dwOSMinorVersion As Integer, ByVal dwSpMajorVersion As Integer, ByVal dwSpMinorVersion As Integer, ByRef pdwReturnedProductType As Integer) As Long

    ''' <summary>
    ''' Edition codes by number; Undefined is zero, and Unlicensed lies far outside the contiguous
    ''' range 0 to &amp;H19 that the other members use.
    ''' </summary>
    Enum ProductType As Integer
        Ultimate = &H1
        HomeBasic = &H2
        HomePremium = &H3
        Enterprise = &H4
        Business = &H6
        StandardServer = &H7
        DatacenterServer = &H8
        SmallbusinessServer = &H9
        EnterpriseServer = &HA
        Starter = &HB
        DatacenterServerCore = &HC
        StandardServerCore = &HD
        EnterpriseServerCore = &HE
        EnterpriseServerIa64 = &HF
        BusinessN = &H10
        WebServer = &H11
        ClusterServer = &H12
        HomeServer = &H13
        StorageExpressServer = &H14
        StorageStandardServer = &H15
        StorageWorkgroupServer = &H16
        StorageEnterpriseServer = &H17
        ServerForSmallbusiness = &H18
        SmallbusinessServerPremium = &H19
        HomeBasicN = &H5
        Undefined = &H0
        Unlicensed = &HABCDABCD
    End Enum

    ''' <summary>
    ''' Version of the running executable, read once per form instance; it is shown in
    ''' VersionValueLabel and placed in the comparison column of two grid rows.
    ''' </summary>
    Dim iAsms As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    Dim iAsmN As System.Reflection.AssemblyName = iAsms.GetName()
    Dim iVer As System.Version = iAsmN.Version
    Dim ibBearbModus As Boolean = False
    ''' <summary>
    ''' One sort direction shared by all columns; Load sets it to Ascending, so the first header
    ''' click sorts Descending.
    ''' </summary>
    Dim isvOrder As SortOrder = System.Windows.Forms.SortOrder.None
    Dim iiCol As Integer
    ''' <summary>
    ''' Default caption of SqlCodeLabel, restored whenever the SQL panel is reset or the silent
    ''' radio is hidden.
    ''' </summary>
    Dim iLetztePasswort As String = ResourceStrings.LookupString(230138)
    ''' <summary>
    ''' Target database for the decoded SQL: 1 is the main connection, 2 the secondary connection
    ''' and 3 the current data; doSqlMde sets it from markers in the code, and every reset returns
    ''' it to 1.
    ''' </summary>
    Dim iSqlMode As Integer = 1
    ''' <summary>
    ''' Set by doSqlMde when the decoded code carries the silent marker, and cleared on every reset.
    ''' </summary>
    Dim ibInstallOk As Boolean = False

    Private Sub frmInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the background on every paint, with two values scaled by
        ' DatabaseUpdater.UiScale so they track display scaling; at scale 1.5 they become 30 and
        ' 147.
        sbBckCol(Me, e, CShort(20 * DatabaseUpdater.UiScale), CShort(98 * DatabaseUpdater.UiScale), 0, 0)
    End Sub

    Private Sub frmInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Cursor = Cursors.WaitCursor
            ' In debug mode, each opening of this form is counted under its name.
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
            Me.Icon = My.Resources.wegweiser

            InfoTab.BackColor = tcol
            ComponentsTab.BackColor = tcol
            ' Falls back to centering over the parent when the shared helper returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then Me.CenterToParent()

            DatabaseUpdater.ControlHighlighter.InitializeGrid(ItemsGrid)

            Dim sOs As String = ""

            ' Bitness text is optional: any failure in the check leaves sOs empty, and the OS
            ' label then shows only the full name and a tab.
            Try
                If DatabaseUpdater.IsWin64Bit() Then
                    sOs = ResourceStrings.LookupString(231167)
                Else
                    sOs = ResourceStrings.LookupString(231160)
                End If
            Catch
            End Try

            VersionValueLabel.Text = iVer.ToString

            OsGroup.Text = My.Application.Info.Title & vbTab & AppGlobals.VersionString.ToString
            OsGroup.Text = My.Application.Info.Title & ResourceStrings.LookupString(231137) & AppGlobals.VersionString.ToString

            CopyrightLabel.Text = My.Application.Info.Copyright
            EmailLabel.Text = "Musterfirma GmbH"
            PhoneLabel.Text = "Musterstadt"

            AdminLabel.Text = user_LogInState()

            OsNameLabel.Text = My.Computer.Info.OSFullName & vbTab & sOs
            EditionValueLabel.Text = My.Computer.Info.OSVersion _
                & vbTab & My.Computer.Info.InstalledUICulture.ToString()

            ' Word is queried only when the Office check returns 0. Creating the interop
            ' Application starts a Word instance, so it is quit right after its Version is read,
            ' without saving, and a failed Quit is ignored.
            If pfcChkMsOffice("WinWord", True) = 0 Then

                Try
                    Dim newApplication As New Microsoft.Office.Interop.Word.Application
                    If Not newApplication Is Nothing Then
                        WordVersionLabel.Text = newApplication.Version
                    End If
                    If Not newApplication Is Nothing Then
                        Try
                            newApplication.Quit(False)
                        Catch ex As Exception

                        End Try
                    End If
                Catch ex As Exception
                    ' If Word cannot be started, the user is told and the error is logged, but
                    ' loading continues with the Excel check.
                    MsgBox(ResourceStrings.LookupString(230969), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(231038), "", True, ResourceStrings.LookupString(29313))
                End Try
            End If

            ' Same pattern for Excel, whose Quit takes no arguments.
            If pfcChkMsOffice("ExcelApp", True) = 0 Then

                Try
                    Dim newApplication As New Microsoft.Office.Interop.Excel.Application
                    If Not newApplication Is Nothing Then
                        ExcelVersionLabel.Text = newApplication.Version
                    End If
                    If Not newApplication Is Nothing Then
                        Try
                            newApplication.Quit()
                        Catch ex As Exception

                        End Try
                    End If
                Catch ex As Exception
                    MsgBox(ResourceStrings.LookupString(231017), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(231341), "", True, ResourceStrings.LookupString(29313))
                End Try
            End If

            ' Set before any header click so the toggle in ItemsGrid_ColumnHeaderMouseClick starts
            ' from Ascending.
            isvOrder = SortOrder.Ascending
            ' Columns must exist before fuelleItemCollection runs, since each row it adds carries
            ' exactly five values.
            SetupGridColumns()

            InstallPathBox.Text = Application.StartupPath
            ' And does not short-circuit, so both flags are evaluated; the label text is replaced
            ' only when both are true.
            If DatabaseUpdater.AlreadyResolved And SQLWerte.locMacIsWwServer Then
                InstallPathLabel.Text = "Installationspfade für Standardanwendungen - auf Wegweiser-Server werden folgende Ausnahmen festgestellt:"
            End If

        Catch ex As Exception
            ' Any other load failure is shown with its message, and Finally still restores the
            ' cursor.
            MsgBox(ResourceStrings.LookupString(231411) & ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns one of two localized texts depending on whether the current user has administrator
    ''' rights; through AdminLabel, the same text also ends up in the export report.
    ''' </summary>
    Public Function user_LogInState() As String
        If lorreVel.modShared.IsUserAdmin() Then
            Return ResourceStrings.LookupString(230337)
        Else
            Return ResourceStrings.LookupString(231405)
        End If
    End Function

    ''' <summary>
    ''' Adds one row per component assembly under the startup folder. Each row has its own Try, so a
    ''' missing or unloadable file only shows a notice and skips that row. The newRow array is
    ''' reused across blocks; Rows.Add copies its values into the new row's cells, so later
    ''' overwrites leave rows already added unchanged.
    ''' </summary>
    Public Sub fuelleItemCollection(einGrid As DataGridView)
        Dim newRow(4) As Object

        Dim sPthAppS As String = Application.StartupPath
        Try
            Dim newAssembly As Reflection.Assembly = Nothing
            newRow(0) = ResourceStrings.LookupString(231362)

            ' LoadFile throws when the file is missing or is not a loadable assembly, which sends
            ' control to this block's Catch.
            newAssembly = Reflection.Assembly.LoadFile(sPthAppS & ResourceStrings.LookupString(231371))
            Dim newAssemblyName As System.Reflection.AssemblyName = newAssembly.GetName
            Dim sVerD As String = newAssemblyName.Version.Major.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Minor.ToString
            sVerD &= ResourceStrings.LookupString(22237) & newAssemblyName.Version.Build.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Revision.ToString

            ' Columns: component name, loaded version, comparison value (here the executable's own
            ' version), name again, full path.
            newRow(1) = sVerD
            newRow(2) = iVer
            newRow(3) = ResourceStrings.LookupString(231362)
            newRow(4) = sPthAppS & ResourceStrings.LookupString(231231)
            ItemsGrid.Rows.Add(newRow)
        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(231226), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        End Try

        Try
            Dim newAssembly As Reflection.Assembly = Nothing

            newRow(0) = ResourceStrings.LookupString(231173)

            newAssembly = Reflection.Assembly.LoadFile(sPthAppS & ResourceStrings.LookupString(231176))
            Dim newAssemblyName As System.Reflection.AssemblyName = newAssembly.GetName
            Dim sVerD As String = newAssemblyName.Version.Major.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Minor.ToString
            sVerD &= ResourceStrings.LookupString(22237) & newAssemblyName.Version.Build.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Revision.ToString

            newRow(1) = sVerD
            ' This row compares against a fixed text instead of the executable version.
            newRow(2) = ResourceStrings.LookupString(231270)
            newRow(3) = ResourceStrings.LookupString(231173)
            newRow(4) = sPthAppS & ResourceStrings.LookupString(231176)
            ItemsGrid.Rows.Add(newRow)
        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(231278), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        End Try

        Try
            Dim newAssembly As Reflection.Assembly = Nothing

            newRow(0) = ResourceStrings.LookupString(230579)

            newAssembly = Reflection.Assembly.LoadFile(sPthAppS & ResourceStrings.LookupString(230571))
            Dim newAssemblyName As System.Reflection.AssemblyName = newAssembly.GetName
            Dim sVerD As String = newAssemblyName.Version.Major.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Minor.ToString
            sVerD &= ResourceStrings.LookupString(22237) & newAssemblyName.Version.Build.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Revision.ToString

            newRow(1) = sVerD
            newRow(2) = iVer
            newRow(3) = ResourceStrings.LookupString(230579)
            newRow(4) = sPthAppS & ResourceStrings.LookupString(230571)

            ItemsGrid.Rows.Add(newRow)
        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(230542), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        End Try

        Try
            Dim newAssembly As Reflection.Assembly = Nothing

            newRow(0) = ResourceStrings.LookupString(230598)

            ' The last row puts the same version text in both version columns and stores the exact
            ' path that was loaded.
            Dim sPth As String = System.Windows.Forms.Application.StartupPath & ResourceStrings.LookupString(230451)
            newAssembly = Reflection.Assembly.LoadFile(sPth)
            Dim newAssemblyName As System.Reflection.AssemblyName = newAssembly.GetName
            Dim sVerD As String = newAssemblyName.Version.Major.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Minor.ToString
            sVerD &= ResourceStrings.LookupString(22237) & newAssemblyName.Version.Build.ToString & ResourceStrings.LookupString(22237) & newAssemblyName.Version.Revision.ToString

            newRow(1) = sVerD
            newRow(2) = sVerD
            newRow(3) = ResourceStrings.LookupString(230598)
            newRow(4) = sPth

            ItemsGrid.Rows.Add(newRow)
        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(230443), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        End Try

        ' Refreshes the grid and then drops the default selection, so no row appears highlighted
        ' when the tab opens.
        ItemsGrid.Update()
        ItemsGrid.ClearSelection()
    End Sub

    Private Sub WordVersionLabel_Click(sender As Object, e As EventArgs) Handles WordVersionLabel.Click

    End Sub

    ''' <summary>
    ''' Writes a UTF-16 text report to the report folder, overwriting any earlier file, and then
    ''' opens it with the program associated with its extension.
    ''' </summary>
    Private Sub ExportButton_Click(sender As Object, e As EventArgs) Handles ExportButton.Click
        Dim myStreamWriter As System.IO.StreamWriter = Nothing
        Try

            Dim sPth As String = DatabaseUpdater.ReportFolderPath & ResourceStrings.LookupString(230513)
            myStreamWriter = New System.IO.StreamWriter(sPth, False, System.Text.Encoding.Unicode)
            myStreamWriter.WriteLine(ResourceStrings.LookupString(230496) & sPth)
            myStreamWriter.WriteLine("")

            myStreamWriter.WriteLine(ResourceStrings.LookupString(230378) & OsNameLabel.Text)

            If Not EditionValueLabel.Text = "" Then
                myStreamWriter.WriteLine(ResourceStrings.LookupString(230492) & EditionValueLabel.Text)
            End If

            myStreamWriter.WriteLine(ResourceStrings.LookupString(230466) & AdminLabel.Text)
            myStreamWriter.WriteLine("")
            myStreamWriter.WriteLine(ResourceStrings.LookupString(230473))

            ' Each grid row becomes one line: every cell but the last ends with a tab, so five
            ' columns give four tabs per line. If a cell's Value is Nothing, ToString throws, the
            ' Catch shows the message, and the file keeps the lines written so far.
            For iRow As Integer = 0 To ItemsGrid.Rows.Count - 1
                Dim cells As DataGridViewCellCollection = ItemsGrid.Rows(iRow).Cells

                For i As Integer = 0 To ItemsGrid.Columns.Count - 2
                    myStreamWriter.Write(cells(i).Value.ToString + vbTab)
                Next
                myStreamWriter.Write(cells(ItemsGrid.Columns.Count - 1).Value.ToString)
                myStreamWriter.WriteLine()
            Next

            ' Closed before Process.Start so the text is on disk when the viewer opens it; the
            ' second Close in Finally does nothing more on an already closed writer.
            myStreamWriter.Close()
            Process.Start(sPth)

        Catch ex As Exception
            MsgBox(ResourceStrings.LookupString(230796) & ex.Message)
        Finally
            If myStreamWriter IsNot Nothing Then myStreamWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the five columns with their names, headers and fixed pixel widths; the header-click
    ''' handler loops over indices 0 to 4 and so relies on exactly this count.
    ''' </summary>
    Private Sub SetupGridColumns()
        ItemsGrid.Columns.Add(ResourceStrings.LookupString(16170), ResourceStrings.LookupString(16170))
        ItemsGrid.Columns.Add(ResourceStrings.LookupString(230865), ResourceStrings.LookupString(230854))
        ItemsGrid.Columns.Add(ResourceStrings.LookupString(230709), ResourceStrings.LookupString(230714))
        ItemsGrid.Columns.Add(ResourceStrings.LookupString(53), ResourceStrings.LookupString(53))
        ItemsGrid.Columns.Add(ResourceStrings.LookupString(230676), ResourceStrings.LookupString(230676))
        ItemsGrid.Columns(0).Width = 80
        ItemsGrid.Columns(1).Width = 100
        ItemsGrid.Columns(2).Width = 100
        ItemsGrid.Columns(3).Width = 190
        ItemsGrid.Columns(4).Width = 200
    End Sub

    ' Sort when the user clicks the header cell.
    Private Sub ItemsGrid_ColumnHeaderMouseClick( _
        ByVal sender As Object, _
        ByVal e As DataGridViewCellMouseEventArgs) Handles ItemsGrid.ColumnHeaderMouseClick

        ' Reverse the current sort direction for this column.
        If (isvOrder = SortOrder.Ascending) Then
            isvOrder = SortOrder.Descending
        Else
            isvOrder = SortOrder.Ascending
        End If

        ' Remove the progammatic column sort.
        For i As Integer = 0 To 4
            ItemsGrid.Columns(i).HeaderCell.SortGlyphDirection =
                System.Windows.Forms.SortOrder.None
        Next

        ' Sorting needs at least two rows; with one or none, the glyphs just stay cleared. Because
        ' isvOrder is shared, clicking a different column also flips the direction: after an
        ' Ascending sort on column 0, a click on column 2 sorts Descending. clsCompareItems
        ' receives the direction, the clicked column and the String type.
        If ItemsGrid.RowCount > 1 Then
            Dim theNewObject As String = ""
            Dim sortType As Type = theNewObject.GetType

            ' Perform the sort with these new sort options.
            ItemsGrid.Sort( _
                New clsCompareItems(isvOrder, e.ColumnIndex, sortType))

            ' Set the control column sort glyph to display the current sort 
            ' direction.
            If (isvOrder = SortOrder.Ascending) Then
                ItemsGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection =
                    System.Windows.Forms.SortOrder.Ascending
            Else
                ItemsGrid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection =
                    System.Windows.Forms.SortOrder.Descending
            End If
        End If

    End Sub


    ''' <summary>
    ''' The component grid is filled only on the first visit to the second tab, while it has no
    ''' rows; later visits reuse it. Any exception here is swallowed, and Finally always resets the
    ''' cursor.
    ''' </summary>
    Private Sub MainTabs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MainTabs.SelectedIndexChanged
        Try
            Cursor = Cursors.WaitCursor
            Select Case MainTabs.SelectedIndex

                Case 0

                    MainTabs.TabPages(0).Show()

                Case 1

                    Cursor = Cursors.WaitCursor

                    If ItemsGrid.Rows.Count = 0 Then
                        fuelleItemCollection(Me.ItemsGrid)
                    End If

                    MainTabs.TabPages(1).Show()
                    Cursor = Cursors.Default
            End Select
        Catch
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub frmInfo_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the help document at the destination named after this form.
        If e.KeyCode = Keys.F1 Then Call Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

    Private Sub frmInfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window's last location in user settings on each close.
        My.Settings.frmInfo = Me.Location
        My.Settings.Save()
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

    Private Sub LogoPicture_Click(sender As Object, e As EventArgs) Handles LogoPicture.Click

        ' Clicking the logo opens the help destination for this form.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' Decodes the entered code again, asks for confirmation and runs the command against the
    ''' database chosen by iSqlMode. Whatever happens, Finally clears both text boxes, restores the
    ''' label, hides the radios, resets iSqlMode to 1 and disposes the dialog.
    ''' </summary>
    Private Sub ExecuteSqlButton_Click(sender As Object, e As EventArgs) Handles ExecuteSqlButton.Click

        Dim bSqlMode As Boolean

        Dim dlgAus As New frmAuswahl

        Dim sSql As String = ""
        Dim bFehler As Boolean = True

        Dim dbWw As New DBDaten(AppGlobals.FDB)
        Dim dbTs As New DBDaten(AppGlobals.SecondaryConnection)

        Try

            sSql = doSqlMde(SqlCodeBox.Text)

            ' bFehler stays True when decoding succeeded; it becomes False only when doSqlMde
            ' returned the rejection text, and then nothing is shown or run.
            If sSql = ResourceStrings.LookupString(135467) Then bFehler = False

            If bFehler Then
                SqlCodeBox2.Text = sSql

                dlgAus.strHelp = Me.Name
                dlgAus.Text = "SQL-Codierung - bestätigen"
                dlgAus.lblAuswahl.Text = "Soll dieser SQL-Befehl wirklich ausgeführt werden?"
                dlgAus.btn1.Visible = False
                dlgAus.btn2.Visible = True
                dlgAus.btn3.Visible = True
                dlgAus.btn2.Text = "Wegweiser-Datenbank"
                dlgAus.btn3.Text = "verlassen"
                dlgAus.strTool2 = ResourceStrings.LookupString(232185)
                dlgAus.strTool3 = ResourceStrings.LookupString(231960)
                dlgAus.btn2.Image = My.Resources.shield.ToBitmap.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                dlgAus.btn3.Image = My.Resources.imgLogoff.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Call dlgAus.ShowDialog()
                ' Choice 1 runs the command; choice 2 shows a notice and leaves, with Finally
                ' still resetting the panel; any other result does nothing.
                Select Case dlgAus.iAuswahl
                    Case 1

                        ' Mode 3 needs the current data source to be resolved; otherwise the user
                        ' is told and the run counts as failed.
                        Select Case iSqlMode
                            Case 1
                                bSqlMode = dbWw.pfcSqlCmd(sSql, False)
                            Case 2
                                bSqlMode = dbTs.pfcSqlCmd(sSql, False)
                            Case 3
                                If DatabaseUpdater.AlreadyResolved Then
                                    bSqlMode = AppGlobals.CurrentData.pfcSqlCmd(sSql, False)
                                Else
                                    MsgBox(ResourceStrings.LookupString(232053), MsgBoxStyle.OkOnly)
                                    bSqlMode = False
                                End If
                        End Select
                        ' The button is disabled after either outcome, so a new code must be
                        ' entered and decoded, which re-enables it, before another run.
                        If bSqlMode Then
                            MsgBox(ResourceStrings.LookupString(232375), MsgBoxStyle.OkOnly)
                            ExecuteSqlButton.Enabled = False
                        Else
                            MsgBox(ResourceStrings.LookupString(232338), MsgBoxStyle.Information, ResourceStrings.LookupString(232417))
                            ExecuteSqlButton.Enabled = False
                        End If

                    Case 2
                        MsgBox(ResourceStrings.LookupString(462), MsgBoxStyle.OkOnly)
                        Exit Sub
                End Select

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            SqlCodeLabel.Text = iLetztePasswort
            SqlCodeBox2.Text = ""
            ' Clearing SqlCodeBox raises TextChanged, but the empty-text check there keeps
            ' doSqlMde from running again.
            SqlCodeBox.Text = ""
            SqlCodeBox.Focus()

            ibInstallOk = False
            SilentRadio.Visible = False
            DbScopeRadio.Visible = False
            DbScopeRadio.Visible = False
            iSqlMode = 1

            dlgAus.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Decrypts the entered text and checks it. It must start with the prefix marker, may carry a
    ''' silent marker and scope markers, and must be at least sPswL1 (25) characters long after the
    ''' markers are removed and the rest is trimmed. On success it returns the remaining command;
    ''' otherwise it returns the rejection text from lookup 135467, which the callers compare
    ''' against.
    ''' </summary>
    Private Function doSqlMde(einData As String) As String
        Dim sRues As String = ResourceStrings.LookupString(9852)
        Dim sBuMa As String = ResourceStrings.LookupString(232414)
        Dim sPwLs As String = ResourceStrings.LookupString(232244)
        Dim iPswd(3) As String
        Dim sPswe As String = ""
        Dim sMld1 As String = ""
        Dim sPswL1 As Integer = 25

        iPswd(1) = ResourceStrings.LookupString(232231)
        iPswd(2) = ResourceStrings.LookupString(232226)
        iPswd(3) = ResourceStrings.LookupString(232234)

        ' Resets the panel state first so flags from an earlier code never carry over.
        SqlCodeLabel.Text = iLetztePasswort
        SqlCodeBox2.Text = ""
        SilentRadio.Visible = False
        ibInstallOk = False
        iSqlMode = 1
        DbScopeRadio.Visible = False

        Try

            ' A decryption failure goes to the Catch, which logs it and returns sRues as it stood
            ' at that point.
            einData = clsVerschl.TextEntschluesseln(einData)

            If Not einData.StartsWith(sBuMa) Then
                sMld1 = ResourceStrings.LookupString(232208)
                sRues = ResourceStrings.LookupString(135467)
            Else
                ' Replace removes every occurrence of the prefix, not just the leading one.
                einData = einData.Replace(sBuMa, "")
            End If
            If einData.Contains(sPwLs) Then
                einData = einData.Replace(sPwLs, "")
                ibInstallOk = True
                ' Showing SilentRadio fires SilentRadio_VisibleChanged, which hides the decoded
                ' preview and changes the label.
                SilentRadio.Visible = True
            End If

            ' Each scope marker found is removed. When several are present, the highest index
            ' wins, so markers 1 and 3 give mode 3; with none, the mode stays 1.
            For i As Integer = 1 To 3
                If einData.Contains(iPswd(i)) Then
                    einData = einData.Replace(iPswd(i), "")
                    iSqlMode = i
                End If
            Next


            DbScopeRadio.Visible = True
            Select Case iSqlMode
                Case 1
                    DbScopeRadio.Text = ResourceStrings.LookupString(229837)
                Case 2
                    DbScopeRadio.Text = ResourceStrings.LookupString(232296)
                Case 3
                    DbScopeRadio.Text = ResourceStrings.LookupString(232281)
            End Select
            einData = einData.Trim

            ' A command with 24 characters left after trimming is rejected; one with 25 is
            ' accepted.
            If einData.Length < sPswL1 Then
                sMld1 = ResourceStrings.LookupString(232265)
                sRues = ResourceStrings.LookupString(135467)
            End If

            ' sRues still holds its starting lookup only if no check failed; the remaining text
            ' then becomes the result and the run button is enabled. Otherwise the collected
            ' reason is shown and the button is disabled.
            If sRues = ResourceStrings.LookupString(9852) Then
                sRues = einData
                ExecuteSqlButton.Enabled = True
            Else

                Call MsgBox(sMld1 & ResourceStrings.LookupString(231554), MsgBoxStyle.OkOnly)
                ExecuteSqlButton.Enabled = False

            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return sRues
    End Function

    ''' <summary>
    ''' Re-runs the full decode on each edit and previews the command in SqlCodeBox2, or clears the
    ''' preview on rejection; an empty box is skipped.
    ''' </summary>
    Private Sub SqlCodeBox_TextChanged(sender As Object, e As EventArgs) Handles SqlCodeBox.TextChanged
        If Not SqlCodeBox.Text = "" Then
            Dim sRues As String = doSqlMde(SqlCodeBox.Text)

            If Not sRues = ResourceStrings.LookupString(135467) Then
                SqlCodeBox2.Text = sRues
            Else
                SqlCodeBox2.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' While the silent radio is visible, the preview box is hidden and the label shows a different
    ''' text; hiding the radio restores both.
    ''' </summary>
    Private Sub SilentRadio_VisibleChanged(sender As Object, e As EventArgs) Handles SilentRadio.VisibleChanged
        If SilentRadio.Visible Then
            SqlCodeBox2.Visible = False
            SqlCodeLabel.Text = ResourceStrings.LookupString(231657)
        Else
            SqlCodeBox2.Visible = True

            SqlCodeLabel.Text = iLetztePasswort
        End If
    End Sub

    Private Sub PhoneLabel_Click(sender As Object, e As EventArgs) Handles PhoneLabel.Click

    End Sub
End Class
