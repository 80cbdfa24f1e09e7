' Event handlers and helper types for the main form. They cover a prefix search in the main grid,
' modal dialogs wrapped in fade effects, a debug toggle, and a tooltip built for the active tab.
' They also persist the centering and font settings, position the header pictures by UI scale,
' swap button images on hover and show info boxes. Dropping a database file runs a fixed sequence:
' check the extension, optionally move the data folder, validate, record the path, disconnect,
' then reconnect.
Imports lorreVel.clsJvErr
Imports lorreVel.modShared

Partial Public Class frmMain
    Inherits Form

#Region "Grid suchen"

    ''' <summary>
    ''' Finds the first row whose value in the sorted column starts with suchtext, ignoring case,
    ''' then scrolls to it and selects it. For example, "me" over rows "Anna", "Meier", "Merz"
    ''' selects index 1. bFromStart is not read. If the grid has no sorted column, SortedColumn is
    ''' Nothing, and the resulting exception goes to the Catch block.
    ''' </summary>
    Private Sub SelectMatchingRow(ByVal suchtext As String, ByVal bFromStart As Boolean)
        'zum Anfangsbuchstaben des Suchtextes springen
        Try
            Dim mCol As DataGridViewColumn
            Dim sColName As String
            Dim iTextLen As Integer

            mCol = dgvMain.SortedColumn
            sColName = mCol.Name

            iTextLen = suchtext.Length

            Dim iFound As Integer = -1
            Dim sText As String

            ' An empty search text leaves the selection and scroll position unchanged.
            If (suchtext.Length > 0) Then
                Dim i As Integer

                For i = 0 To dgvMain.Rows.Count - 1

                    sText = dgvMain.Rows(i).Cells(sColName).Value.ToString
                    ' Mid returns the whole string when it is shorter than iTextLen. So cell "Me"
                    ' against search "MEI" compares "ME" with "MEI" and does not match.
                    sText = Mid(sText, 1, iTextLen)

                    suchtext = suchtext.ToUpper
                    sText = sText.ToUpper
                    ' The loop keeps running after a hit, but the iFound = -1 test keeps the
                    ' earliest matching row.
                    If (String.Equals(suchtext, sText) And iFound = -1) Then
                        iFound = i
                    End If
                Next i

                ' All rows are deselected first so that only the found row stays selected.
                If (iFound > -1) Then
                    ' Auswahl aller Zeilen aufheben
                    For i = 0 To dgvMain.Rows.Count - 1
                        dgvMain.Rows(i).Selected = False
                    Next

                    ' scrollen und selektieren
                    dgvMain.FirstDisplayedScrollingRowIndex = iFound

                    dgvMain.Rows(iFound).Selected = True
                    ' CurrentCell can only be set to a cell in a visible column. The first visible
                    ' column is taken, which also moves the grid's focus row to the match.
                    For i = 0 To dgvMain.Columns.Count - 1
                        If dgvMain.Columns(i).Visible = True Then
                            dgvMain.CurrentCell = dgvMain.Rows(iFound).Cells(i)
                            Exit For
                        End If
                    Next

                End If

            End If

        Catch ex As System.Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' ShowDialog blocks, so the fade-out runs only after the user list dialog has closed.
    ''' </summary>
    Private Sub ShowSqlUsers(sender As Object, e As EventArgs) Handles tsmiBenutzerAnzeige.Click
#Region "Benutzer anzeigen"

        Dim frmSqlUser As New frmSqlUserAnzeige
        FadeEffect.BeginFadeIn(Me, False)
        frmSqlUser.ShowDialog()
        FadeEffect.BeginFadeOut(Me)

#End Region
    End Sub

    Private Sub ShowNews(sender As Object, e As EventArgs) Handles tsmiWasIstNeu.Click
#Region "News lesen"

        Dim frm As New frmShowNews
        ' The flag is set before ShowDialog, so it is already in place while the dialog runs from
        ' this menu click.
        frm.bAutostarted = False
        FadeEffect.BeginFadeIn(Me, False)
        frm.ShowDialog()
        FadeEffect.BeginFadeOut(Me)

#End Region
    End Sub

    Private Sub DoNothing(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Only reacts while a debugger is attached and Ctrl+F2 is pressed. It flips LLDebugModeOn and
    ''' keeps the title of the first open form in step with it.
    ''' </summary>
    Private Sub ToggleDebugMode(sender As Object, e As KeyEventArgs)
#Region "Fehleranalyse ein schalten"

        ' === Fehleranalyse ein schalten ===

        If Debugger.IsAttached Then
            If e.Control AndAlso e.KeyCode = Keys.F2 Then

                Dim ext As String = ResourceStrings.LookupString(354792)
                Dim fxm As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault()
                If LLDebugModeOn = True Then
                    LLDebugModeOn = False
                    ' Replace strips every occurrence of the suffix, undoing the append made when
                    ' the mode was switched on.
                    fxm.Text = fxm.Text.Replace(ext, "")
                Else
                    LLDebugModeOn = True
                    fxm.Text = fxm.Text & ext
                End If
            End If
        End If

#End Region
    End Sub

    ''' <summary>
    ''' Starts from a fixed prefix, then adds the version label text, or the name label when the
    ''' version is empty. Tab-specific lines follow: four strings for the Mitarbeiter tab, three for
    ''' any other tab, with both ending in the same string.
    ''' </summary>
    Private Sub UpdateTooltips(e As Object, g As EventArgs)

        Dim sTmp As String = ResourceStrings.LookupString(354759)

        If VersionLabel.Text <> "" Then
            sTmp &= VersionLabel.Text
        Else
            sTmp &= NameLabel.Text
        End If

        If AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Mitarbeiter Then
            sTmp &= ResourceStrings.LookupString(354608)
            sTmp &= ResourceStrings.LookupString(354673)
            sTmp &= ResourceStrings.LookupString(356000)
            sTmp &= ResourceStrings.LookupString(356034)
        Else
            sTmp &= ResourceStrings.LookupString(355880)
            sTmp &= ResourceStrings.LookupString(355927)

            sTmp &= ResourceStrings.LookupString(356034)
        End If

        ' The same text is assigned to both controls.
        MainToolTip.SetToolTip(ComboBoxOne, sTmp)

        MainToolTip.SetToolTip(LabelEleven, sTmp)

    End Sub

    ''' <summary>
    ''' Saving and then reloading leaves the in-memory settings matching what was stored.
    ''' setGlobCenterParent then applies the new value to the running program.
    ''' </summary>
    Private Sub SaveCenterParentSetting(e As Object, g As EventArgs) Handles OptionCheckBox.CheckedChanged

        My.Settings.globCenterParent = OptionCheckBox.Checked
        My.Settings.Save()
        My.Settings.Reload()
        setGlobCenterParent(OptionCheckBox.Checked)

    End Sub

    ''' <summary>
    ''' The dialog opens with the current standard font. On Cancel, gFntStd is unchanged but is
    ''' still saved and reapplied.
    ''' </summary>
    Private Sub ChooseFont(e As Object, g As EventArgs) Handles FontMenuItem.Click, FirstButton2.Click

        Dim frm As New FontDialog With {
.Font = gFntStd
}

        If frm.ShowDialog() = DialogResult.OK Then
            gFntStd = frm.Font
        End If

        ' Stored as font name, a separator string, then the size. CStr follows the current
        ' culture, so size 9.75 under a German culture is written as "9,75".
        My.Settings.gUsrFont = gFntStd.Name & ResourceStrings.LookupString(19217) & CStr(gFntStd.Size)
        DatabaseUpdater.SaveUserSettings()

        ApplyFontsAndScale()

    End Sub

    ''' <summary>
    ''' With a UI scale above 1, Panel2's top padding is divided by the scale and reduced by 3. For
    ''' example, top 20 at scale 1.25 becomes 16 - 3 = 13. The other three sides are copied
    ''' unchanged.
    ''' </summary>
    Private Sub LayoutPanelControls(e As Object, g As EventArgs)
        Dim pt As Point
        Dim pad As Padding

        If DatabaseUpdater.UiScale > 1.0F Then
            pad.Left = MainSplitContainer.Panel2.Padding.Left
            pad.Right = MainSplitContainer.Panel2.Padding.Right
            pad.Top = CInt(MainSplitContainer.Panel2.Padding.Top / DatabaseUpdater.UiScale) - 3
            pad.Bottom = MainSplitContainer.Panel2.Padding.Bottom
            MainSplitContainer.Panel2.Padding = pad
        End If

        ' The left picture sits at (10, 11) scaled. At scale 1.5, CInt rounds 16.5 to even, giving
        ' (15, 16).
        pt.Y = CInt(11.0F * DatabaseUpdater.UiScale)
        pt.X = CInt(10.0F * DatabaseUpdater.UiScale)
        TopLeftPicture.Location = pt
        ' The right picture keeps a fixed 10-pixel margin from Panel2's right edge, unscaled, and
        ' shares the left picture's Y.
        pt.X = MainSplitContainer.Panel2.Width - 10 - TopRightPicture.Width
        TopRightPicture.Location = pt
    End Sub

    Private Sub ShowButtonPressedPic(sender As Object, e As EventArgs) Handles HoverButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        ' getBtnPic receives the current image and a state flag, True here and False on
        ' MouseLeave. Its return value replaces the button image.
        btn.Image = btnPics.getBtnPic(btn.Image, True)
    End Sub

    Private Sub ShowButtonNormalPic(sender As Object, e As EventArgs) Handles HoverButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)
    End Sub

    ''' <summary>
    ''' Each info handler shows one fixed text with the same caption. Several menu items share each
    ''' handler.
    ''' </summary>
    Private Sub ShowInfoMessageA(sender As Object, e As EventArgs) Handles InfoMenuItemA1.Click, InfoMenuItemA2.Click, InfoMenuItemA3.Click, InfoMenuItemA4.Click
        MsgBox(ResourceStrings.LookupString(356226), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageB(sender As Object, e As EventArgs) Handles InfoMenuItemB1.Click, InfoMenuItemB2.Click, InfoMenuItemB3.Click, InfoMenuItemB4.Click
        MsgBox(ResourceStrings.LookupString(356125), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageC(sender As Object, e As EventArgs) Handles InfoMenuItemC1.Click, InfoMenuItemC2.Click, InfoMenuItemC3.Click
        MsgBox(ResourceStrings.LookupString(355483), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageD(sender As Object, e As EventArgs) Handles InfoMenuItemD1.Click, InfoMenuItemD2.Click, InfoMenuItemD3.Click
        MsgBox(ResourceStrings.LookupString(355451), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageE(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(355829), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageF(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(355680), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageG(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(348885), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageH(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(348747), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowInfoMessageI(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(349131), MsgBoxStyle.Information, ResourceStrings.LookupString(356134))
    End Sub

    Private Sub ShowTabAndRebuildTable(sender As Object, e As EventArgs) Handles tsmiGefBu.Click
        ' The table is rebuilt after the tab form call returns.
        PrintHelpers.OpenTabForm(AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung, Me, 0)
        BuildTable()
    End Sub

    Private Sub ShowNoticeMessage(sender As Object, e As EventArgs)
        MsgBox(ResourceStrings.LookupString(349020), MsgBoxStyle.OkOnly)
    End Sub

    Private Sub HandleMouseNoOp(sender As Object, e As MouseEventArgs)

    End Sub

    ''' <summary>
    ''' Plain data holder with public fields and no behavior of its own.
    ''' </summary>
    Public Class clAktionsStruktur
        Public ObjektID As String
        Public AlteEinheit As String
        Public Aktion As String
        Public bTableCut As Boolean
    End Class

    ''' <summary>
    ''' Only the first dropped path is handled, and only if its uppercased name ends with the
    ''' expected extension.
    ''' </summary>
    Private Sub HandleFileDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop

        Dim z As Boolean = True
        'Daten holen
        Dim data As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim s As String
        If Not data Is Nothing AndAlso data.Length > 0 Then
            ' der Einfachheit halber gehen wir nur den ersten Eintrag an
            s = data(0)
            If (s.Length > 0) Then
                ' (diese Umsetzung auf Großbuchstaben ist notwendig, da die EndsWith() offenbar Groß und Kleinschreibung 
                'unterscheidet)

                If s.ToUpper.EndsWith(ResourceStrings.LookupString(348271)) Then
                    ' When the updater reports AlreadyResolved, the file is opened first, before
                    ' validation.
                    If DatabaseUpdater.AlreadyResolved Then
                        OpenDatabaseFile(s)
                    End If

                    ' Unless the data path is fixed, the dropped file's folder becomes the data
                    ' folder, even if validation then fails.
                    If Not DatabaseUpdater.FixedDataPath Then
                        DatabaseUpdater.DataFolderPath = DocumentTools.GetDirectoryPart(s)
                    End If

                    ' A failed validation stops before the current connection is closed, so the
                    ' old database stays connected.
                    If Not ValidateDatabaseFile(s) Then
                        z = False
                    End If

                    If z = True Then
                        ' The path is recorded before the old connection is closed and
                        ' fdbVerbinden is called.
                        AppGlobals.RestoredDatabasePath = s
                        AppGlobals.FDB.Trennen()
                        ' Verbinden zur anderen Datei
                        Dim bRetValStatus As Boolean = fdbVerbinden(False)
                        If Not bRetValStatus Then
                            z = False
                        End If
                    End If

                End If

            End If
        End If

    End Sub

    Private Sub HandleFileDragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter

        ' WinForms raises DragDrop only when DragEnter set an effect other than None, so non-file
        ' drags are refused here.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If

    End Sub

    Private Sub SaveAppAgeTestValue(sender As Object, e As EventArgs)
        ' Copies the picker's date into the shared user value each time this handler runs.
        gUsrDatAppAgeTest = dtpAppAge.Value
    End Sub

    ''' <summary>
    ''' Implicit values 0 to 3.
    ''' </summary>
    Private Enum GridRowMode
        First
        Second
        Third
        Fourth
    End Enum

    ''' <summary>
    ''' Copy, move and insert each come in a string variant and an ID variant, numbered 1 to 6 with
    ''' None as 0.
    ''' </summary>
    Public Enum enumEditMode
        None = 0
        CopyString = 1
        CopyID = 2
        MoveString = 3
        MoveID = 4
        InsertString = 5
        InsertID = 6
    End Enum

    Public Enum enumGridViewType
        allObjects = 0
        singleObject = 1
    End Enum

    Public Enum enumGridViewTypeFilter
        allowDuplicates = 0
        doNotAllowDuplicates = 1
    End Enum

    Public Enum objActionEnum
        None = 0
        Edit = 1
        Add = 2
        Neu = 3
    End Enum

    ''' <summary>
    ''' Bundles a tab with three string values and a flag.
    ''' </summary>
    Private Structure TabEntry
        Public Tab As AppGlobals.SelectedTabNames
        Public FirstValue As String
        Public SecondValue As String
        Public ThirdValue As String
        Public IsFlagged As Boolean
    End Structure

End Class
