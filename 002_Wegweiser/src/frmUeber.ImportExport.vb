' The form wires three buttons to import, export and import rollback for the records shown in
' PagesGrid, always keyed on the active tab in PrintHelpers.CurrentTab. Import runs through
' ImportFile: the user picks a file, lorreVel.clsImpEx checks it and builds a summary for the
' frmUebersichtenImport dialog, and the data is imported and the tab reloaded only when that
' dialog leaves bImpSncQuitt False. The Gefaehrdungsbeurteilung and SiGePlan tabs open a
' frmDatenAustausch dialog instead. Import and export both save the row IDs from column 0 first
' and reselect those rows afterwards, falling back to the first row. UpdateButtonVisibility and
' UpdateButtonStates2 decide from OverViewProcess, StatusComboBox and _accessLevel which buttons
' are shown and enabled.
Imports System.Windows.Forms

Partial Public Class frmUeber
    Inherits Form

    ''' <summary>
    ''' Cancel and OK differ only in the ShowPreview value they set before RestoreRowSelection runs,
    ''' so code that reads ShowPreview afterwards sees False after cancel and True after OK.
    ''' </summary>
    Private Sub OnCancelClick(ByVal e As Object, ByVal g As System.EventArgs) Handles CancelActionButton.Click
        ShowPreview = False
        RestoreRowSelection()
    End Sub

    Private Sub OnOkClick(ByVal e As Object, ByVal g As System.EventArgs) Handles PrintButton.Click
        ShowPreview = True
        RestoreRowSelection()
    End Sub

    ''' <summary>
    ''' Zeigt Information zum jeweiligen Register an
    ''' </summary>
    Private Sub ShowTabHelp()
        ' Each listed tab gets its own message text, and all share caption string 29299. A tab
        ' with no Case here, such as PSA, Unfaelle or Arbeitsmittelpruefung, shows no message.
        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                MsgBox(ResourceStrings.LookupString(533978), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Personaleinsatz
                MsgBox(ResourceStrings.LookupString(533793), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.DokumenteFirma
                MsgBox(ResourceStrings.LookupString(236328), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Gefahrstoff
                MsgBox(ResourceStrings.LookupString(533873), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Mitarbeiter
                MsgBox(ResourceStrings.LookupString(533850), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Nachunternehmer
                MsgBox(ResourceStrings.LookupString(535203), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Qualifikationen
                MsgBox(ResourceStrings.LookupString(535176), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Schulungen
                MsgBox(ResourceStrings.LookupString(535262), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Schulungsorte
                MsgBox(ResourceStrings.LookupString(535097), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Unterweisungen
                MsgBox(ResourceStrings.LookupString(535041), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Baustellen
                MsgBox(ResourceStrings.LookupString(535133), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                MsgBox(ResourceStrings.LookupString(535463), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Objekte
                MsgBox(ResourceStrings.LookupString(535539), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.AMVUntersuchung
                MsgBox(ResourceStrings.LookupString(535505), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Untersuchgruppe
                MsgBox(ResourceStrings.LookupString(535330), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung
                MsgBox(ResourceStrings.LookupString(535421), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Eiguntersgruppe
                MsgBox(ResourceStrings.LookupString(535372), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            ' The three SiGePlan variants share one text. SiGePlanDirekt is not among them, so
            ' that tab shows nothing.
            Case AppGlobals.SelectedTabNames.SiGePlanClassic,
                 AppGlobals.SelectedTabNames.SiGePlanAlternative,
                 AppGlobals.SelectedTabNames.SiGePlanNeu
                MsgBox(ResourceStrings.LookupString(534660), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                MsgBox(ResourceStrings.LookupString(534752), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.MobileVorgaenge
                MsgBox(ResourceStrings.LookupString(534591), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Vorank
                MsgBox(ResourceStrings.LookupString(534556), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Case AppGlobals.SelectedTabNames.Aushang
                MsgBox(ResourceStrings.LookupString(534624), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        End Select
    End Sub


    ''' <summary>
    ''' Meldung in Abhängigkeit vom gewählten Register ausgeben.
    ''' </summary>
    ''' <param name="bNew">Neue neue Dateneberartigung auslösen?</param>
    ''' <returns>Auswahlergebnis</returns>
    Private Function AskTabConfirmation(ByVal bNew As Boolean) As MsgBoxResult
        ' bNew chooses between two sets of question texts. Every box has Yes/No buttons and
        ' caption 40979, and the button the user clicks is returned unchanged as the MsgBoxResult.
        If bNew Then
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Arbeitsmittel
                    Return MsgBox(ResourceStrings.LookupString(534605), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.DokumenteFirma
                    Return MsgBox(ResourceStrings.LookupString(534952), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    Return MsgBox(ResourceStrings.LookupString(535034), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    Return MsgBox(ResourceStrings.LookupString(534982), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    Return MsgBox(ResourceStrings.LookupString(534819), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    Return MsgBox(ResourceStrings.LookupString(534796), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Schulungen
                    Return MsgBox(ResourceStrings.LookupString(534868), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Schulungsorte
                    Return MsgBox(ResourceStrings.LookupString(536242), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    Return MsgBox(ResourceStrings.LookupString(536221), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Baustellen
                    Return MsgBox(ResourceStrings.LookupString(536298), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    Return MsgBox(ResourceStrings.LookupString(536264), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Objekte
                    Return MsgBox(ResourceStrings.LookupString(536071), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
            End Select
        Else
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Arbeitsmittel
                    Return MsgBox(ResourceStrings.LookupString(536184), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.DokumenteFirma
                    Return MsgBox(ResourceStrings.LookupString(536130), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    Return MsgBox(ResourceStrings.LookupString(536479), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    Return MsgBox(ResourceStrings.LookupString(536571), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    Return MsgBox(ResourceStrings.LookupString(534819), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    Return MsgBox(ResourceStrings.LookupString(536519), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Schulungen
                    Return MsgBox(ResourceStrings.LookupString(536353), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Schulungsorte
                    Return MsgBox(ResourceStrings.LookupString(536321), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    Return MsgBox(ResourceStrings.LookupString(536428), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Baustellen
                    Return MsgBox(ResourceStrings.LookupString(535741), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    Return MsgBox(ResourceStrings.LookupString(535708), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
                Case AppGlobals.SelectedTabNames.Objekte
                    Return MsgBox(ResourceStrings.LookupString(535789), vbYesNo Or vbQuestion, ResourceStrings.LookupString(40979))
            End Select
        End If
    End Function

    ''' <summary>
    ''' Vorselektierte Zeilen markieren (oder die oberste Zeile markieren :-) ).
    ''' </summary>
    Private Sub RefreshGridSelection(ByVal e As Object, ByVal g As System.EventArgs) Handles ExitButton.Click
        ' Row IDs are kept instead of row indexes, so the reselection at the end finds the same
        ' records even if the row count or order has changed. Cell 0 must hold a value whose text
        ' converts to Integer; an empty or non-numeric cell throws here.
        Dim inpArr As New List(Of Integer)
        For i As Integer = 0 To PagesGrid.Rows.Count - 1
            If PagesGrid.Rows(i).Selected Then
                inpArr.Add(CType(PagesGrid.Rows(i).Cells(0).Value.ToString, Integer))
            End If
        Next
        ' Every listed tab except the Gefaehrdungsbeurteilung/SiGePlan group goes through the same
        ' ImportFile. For any other tab the handler exits at once, so the selection is not
        ' reapplied and the day appointments are not refreshed.
        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Mitarbeiter
                ImportFile()
            Case AppGlobals.SelectedTabNames.Nachunternehmer
                ImportFile()
            Case AppGlobals.SelectedTabNames.Arbeitsmittel, AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                ImportFile()
            Case AppGlobals.SelectedTabNames.DokumenteFirma
                ImportFile()
            Case AppGlobals.SelectedTabNames.Gefahrstoff
                ImportFile()
            Case AppGlobals.SelectedTabNames.PSA
                ImportFile()
            Case AppGlobals.SelectedTabNames.Baustellen, AppGlobals.SelectedTabNames.Objekte
                ImportFile()
            Case AppGlobals.SelectedTabNames.Unfaelle
                ImportFile()
            Case AppGlobals.SelectedTabNames.Unterweisungen, AppGlobals.SelectedTabNames.UnterwNachweis
                ImportFile()
            Case AppGlobals.SelectedTabNames.Schulungen, AppGlobals.SelectedTabNames.Qualifikationen, AppGlobals.SelectedTabNames.Schulungsorte
                ImportFile()
            Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                ImportFile()
            Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung,
                     AppGlobals.SelectedTabNames.SiGePlanClassic,
                     AppGlobals.SelectedTabNames.SiGePlanAlternative,
                     AppGlobals.SelectedTabNames.SiGePlanDirekt,
                     AppGlobals.SelectedTabNames.SiGePlanNeu
                ' The progType string tells the dialog which of the five tabs opened it. Each tab
                ' has its own resource string, and the dialog is shown modally below.
                Dim ImpMStrpParams As New frmDatenAustausch
                Select Case PrintHelpers.CurrentTab
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                        ImpMStrpParams.progType = ResourceStrings.LookupString(80238)
                    Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                        ImpMStrpParams.progType = ResourceStrings.LookupString(218976)
                    Case AppGlobals.SelectedTabNames.SiGePlanNeu
                        ImpMStrpParams.progType = ResourceStrings.LookupString(132793)
                    Case AppGlobals.SelectedTabNames.SiGePlanClassic
                        ImpMStrpParams.progType = ResourceStrings.LookupString(218886)
                    Case AppGlobals.SelectedTabNames.SiGePlanAlternative
                        ImpMStrpParams.progType = ResourceStrings.LookupString(218997)
                End Select

                ' The fade-in starts before the modal dialog opens. The fade-out starts only after
                ' ShowDialog has returned and RefreshTabData has run.
                FadeEffect.BeginFadeIn(Me, False)
                ImpMStrpParams.ShowDialog()
                RefreshTabData()
                FadeEffect.BeginFadeOut(Me)
            Case Else
                Exit Sub
        End Select

        ' Rows whose cell 0 ID was saved are selected again and all other rows are cleared.
        ' Example: saved IDs 4 and 9, rows now hold 9, 12, 4, so rows 0 and 2 become selected and
        ' row 1 does not.
        Dim iDGVcount As Integer = PagesGrid.Rows.Count - 1
        For i As Integer = 0 To iDGVcount
            If inpArr.Contains(CType(PagesGrid.Rows(i).Cells(0).Value.ToString, Integer)) Then
                PagesGrid.Rows(i).Selected = True
            Else
                PagesGrid.Rows(i).Selected = False
            End If
        Next
        ' This fallback applies when nothing was selected before or none of the saved IDs is still
        ' present. On an empty grid nothing is selected.
        If PagesGrid.SelectedRows.Count = 0 Then
            If PagesGrid.Rows.Count > 0 Then PagesGrid.Rows(0).Selected = True
        End If

        ' When the Tagesanzeige setting is on, the day appointments are fetched first and then
        ' their display is set, in that order.
        If My.Settings.Tagesanzeige Then
            DatabaseUpdater.TagesTermine.AlleTagestermineholen()
            DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        End If
    End Sub

    ''' <summary>
    ''' Import eines Files auswhäle und rückgäng machen.
    ''' </summary>
    Private Sub ShowRollbackImport(ByVal e As Object, ByVal g As System.EventArgs) Handles CopyButton.Click
        ' CurrentTab is converted into clsImpEx's own enum by its underlying number. Both
        ' enumerations must therefore use the same value for each tab handled here.
        Dim ImpTable As lorreVel.clsImpEx.SelectedTabNamesImp = PrintHelpers.CurrentTab
        ' A Nothing result skips everything below. Otherwise the first five entries are read by
        ' position. Here entry 0 goes to iAllorNewDs and entry 1 to UpdateRecordCount, the reverse
        ' of how ImportFile reads ImportChkToDos.
        Dim RollbackToDos() As String = lorreVel.clsImpEx.ImportRollbackChkToDos(AppGlobals.FDB, ImpTable)
        If RollbackToDos IsNot Nothing Then
            Dim Importing As New frmUebersichtenImport()
            Importing.iAllorNewDs = RollbackToDos(0)
            Importing.UpdateRecordCount = RollbackToDos(1)
            Importing.iDelDs = RollbackToDos(2)
            Importing.TypeName = RollbackToDos(3)
            ' Only an empty fifth entry sets bFullDel. Any other value leaves the new form's own
            ' default in place.
            If RollbackToDos(4) = "" Then Importing.bFullDel = True
            ' Setting bImport to False is the only thing that sets this call apart from the import
            ' path, because ImportFile never assigns bImport.
            Importing.bImport = False
            Importing.ShowDialog()
            ' The shared flag bImpSncQuitt is read after the modal dialog closes. The tab data is
            ' reloaded only when the flag is False.
            If lorreVel.clsImpEx.bImpSncQuitt = False Then
                RefreshTabData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Alle Selektierten Parts exportieren.
    ''' </summary>
    Private Sub ExportSelectedRows(ByVal e As Object, ByVal g As System.EventArgs) Handles BackButton.Click
        ' The IDs are saved before the export, the same way as in the import handler, so that the
        ' selection can be reapplied by ID afterwards.
        Dim inpArr As New List(Of Integer)
        For i As Integer = 0 To PagesGrid.Rows.Count - 1
            If PagesGrid.Rows(i).Selected Then inpArr.Add(CType(PagesGrid.Rows(i).Cells(0).Value.ToString, Integer))
        Next


        ' With nothing selected the user only gets a message. The reselection at the end still
        ' runs, which then selects the first row.
        If PagesGrid.SelectedRows.Count = 0 Then
            MsgBox(ResourceStrings.LookupString(535758), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(535581))
        Else
            Dim ExpDsMtr As lorreVel.clsImpEx.SelectedTabNamesImp = PrintHelpers.CurrentTab
            ' This call receives the tab before the dialog is prepared. impKey(5), read
            ' afterwards, supplies the suggested file name.
            lorreVel.clsImpEx.impExSetParams(ExpDsMtr)
            ' This is the dialog instance that frmMain.ExportSaveDialog returns. The settings
            ' below change that shared instance, and setting the local variable to Nothing later
            ' drops only this reference.
            Dim saveFileDialog1 As SaveFileDialog = frmMain.ExportSaveDialog
            saveFileDialog1.InitialDirectory = DatabaseUpdater.BackupFolderPath
            saveFileDialog1.Filter = ResourceStrings.LookupString(50882)
            saveFileDialog1.CheckPathExists = True
            saveFileDialog1.ValidateNames = True
            saveFileDialog1.FileName = lorreVel.clsImpEx.impKey(5)
            ' CheckFileExists is False so the user can type the name of a file that does not exist
            ' yet.
            saveFileDialog1.CheckFileExists = False
            saveFileDialog1.Title = ResourceStrings.LookupString(535558)
            If saveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim datei As String = saveFileDialog1.FileName
                ' In VB, comparing a string with Nothing treats Nothing as an empty string, so an
                ' empty file name skips the export.
                If datei <> Nothing Then
                    ' Unless FixedImpExPath is set, the folder of the chosen file becomes
                    ' BackupFolderPath. Both the import and the export dialogs start there next
                    ' time.
                    If DatabaseUpdater.FixedImpExPath = False Then DatabaseUpdater.BackupFolderPath = DocumentTools.GetDirectoryPart(datei)
                    ' ExportMain receives the grid itself, so what it can see is the grid as it
                    ' stands at this moment, before the selection is rebuilt below.
                    lorreVel.clsImpEx.ExportMain(datei, PagesGrid, ExpDsMtr)
                End If
            End If
            saveFileDialog1 = Nothing
        End If

        ' Same reselection by ID as after an import: saved rows are selected again and, if none
        ' remain, the first row is selected.
        Dim iDGVcount As Integer = PagesGrid.Rows.Count - 1
        For i As Integer = 0 To iDGVcount
            If inpArr.Contains(CType(PagesGrid.Rows(i).Cells(0).Value.ToString, Integer)) Then
                PagesGrid.Rows(i).Selected = True
            Else
                PagesGrid.Rows(i).Selected = False
            End If
        Next
        If PagesGrid.SelectedRows.Count = 0 Then
            If PagesGrid.Rows.Count > 0 Then PagesGrid.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Daten importieren.
    ''' </summary>
    Private Sub ImportFile()
        ' The form's FileOpenDialog instance is reused, so every property set below stays on it
        ' between calls.
        Dim OpenFileDialog1 As OpenFileDialog
        OpenFileDialog1 = FileOpenDialog
        OpenFileDialog1.InitialDirectory = DatabaseUpdater.BackupFolderPath
        OpenFileDialog1.Filter = ResourceStrings.LookupString(50882)
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.ValidateNames = True
        ' Clearing FileName keeps the previously chosen file from being preselected.
        OpenFileDialog1.FileName = Nothing

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim datei As String = OpenFileDialog1.FileName
            ' Unlike the export path, the folder is remembered here before the empty-name check.
            If DatabaseUpdater.FixedImpExPath = False Then DatabaseUpdater.BackupFolderPath = DocumentTools.GetDirectoryPart(datei)
            If datei <> Nothing Then
                Dim BetreffImpDS As String = ""
                Dim FoundCount As Integer = 0
                Dim ImpMtr As lorreVel.clsImpEx.SelectedTabNamesImp = PrintHelpers.CurrentTab
                ' The summary is built only when importChk accepts the file for this table and
                ' database.
                If lorreVel.clsImpEx.importChk(datei, FoundCount, AppGlobals.FDB, ImpMtr) Then
                    ' Entry 0 goes to UpdateRecordCount and entry 1 to iAllorNewDs. An empty fifth
                    ' entry sets bFullDel, as in the rollback path.
                    Dim ImpMitAlleLoeschen() As String = lorreVel.clsImpEx.ImportChkToDos(datei)
                    If ImpMitAlleLoeschen IsNot Nothing Then
                        Dim Importing As New frmUebersichtenImport()
                        Importing.UpdateRecordCount = ImpMitAlleLoeschen(0)
                        Importing.iAllorNewDs = ImpMitAlleLoeschen(1)
                        Importing.iDelDs = ImpMitAlleLoeschen(2)
                        Importing.TypeName = ImpMitAlleLoeschen(3)
                        If ImpMitAlleLoeschen(4) = "" Then Importing.bFullDel = True
                        ' After the modal summary, a False bImpSncQuitt lets importMain run. The
                        ' tab is reloaded only when importMain returns True, so a failed import
                        ' leaves the grid as it was.
                        Importing.ShowDialog()
                        If lorreVel.clsImpEx.bImpSncQuitt = False Then
                            If lorreVel.clsImpEx.importMain(datei, AppGlobals.FDB, ImpMtr) Then
                                RefreshTabData()
                            End If
                        End If
                    End If
                End If
            End If

        End If
        OpenFileDialog1 = Nothing
    End Sub

    ''' <summary>
    ''' When OverViewProcess is False, or the tab has no Case below, all three buttons are hidden.
    ''' For the listed tabs the visibility is left to UpdateButtonStates2. That method sets only
    ''' ExitButton.Visible and SaveButton.Visible, so CopyButton and BackButton keep their earlier
    ''' Visible value.
    ''' </summary>
    Private Sub UpdateButtonVisibility()
        Try
            If Not OverViewProcess Then
                ExitButton.Visible = False
                CopyButton.Visible = False
                BackButton.Visible = False
            Else
                Select Case PrintHelpers.CurrentTab
                    Case AppGlobals.SelectedTabNames.Mitarbeiter
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Nachunternehmer
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Arbeitsmittel
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Gefahrstoff
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Unfaelle
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.PSA
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Baustellen, AppGlobals.SelectedTabNames.Objekte
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.UnterwNachweis
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Unterweisungen
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Qualifikationen
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Schulungen
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Schulungsorte
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                        UpdateButtonStates2()
                    Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung,
                         AppGlobals.SelectedTabNames.SiGePlanClassic,
                         AppGlobals.SelectedTabNames.SiGePlanAlternative,
                         AppGlobals.SelectedTabNames.SiGePlanDirekt,
                         AppGlobals.SelectedTabNames.SiGePlanNeu
                        UpdateButtonStates2()
                    Case Else
                        ExitButton.Visible = False
                        CopyButton.Visible = False
                        BackButton.Visible = False
                End Select
            End If
        Catch ex As Exception
            ' Any exception is passed to jvErr together with resource caption 29313.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The three buttons are disabled first. A status other than Aktiv, an access level other than
    ''' 2, or an exception part-way through therefore leaves them disabled.
    ''' </summary>
    Private Sub UpdateButtonStates2()
        Try
            ExitButton.Enabled = False
            CopyButton.Enabled = False
            BackButton.Enabled = False
            Dim eZustand As DatabaseUpdater.Zustand
            ' When no status is selected, the status counts as Aktiv.
            If StatusComboBox.SelectedItem Is Nothing Then
                eZustand = DatabaseUpdater.Zustand.Aktiv
            Else
                ' The selected item must be an AppGlobals.ComboItem whose Value converts with
                ' CInt. Anything else throws, and the catch below reports it.
                eZustand = CType(CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value), DatabaseUpdater.Zustand)
            End If
            If eZustand = DatabaseUpdater.Zustand.Aktiv Then
                ' Only access level 2 enables any button. Every other level keeps all three
                ' buttons disabled.
                If _accessLevel = 2 Then
                    Select Case PrintHelpers.CurrentTab
                        Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung,
                             AppGlobals.SelectedTabNames.SiGePlanClassic,
                             AppGlobals.SelectedTabNames.SiGePlanAlternative,
                             AppGlobals.SelectedTabNames.SiGePlanDirekt,
                             AppGlobals.SelectedTabNames.SiGePlanNeu
                            ' These five tabs get only ExitButton, which opens frmDatenAustausch
                            ' through RefreshGridSelection. CopyButton and BackButton stay
                            ' disabled.
                            ExitButton.Enabled = True
                            ExitButton.Visible = True
                            HintToolTip.SetToolTip(ExitButton, ResourceStrings.LookupString(535670))
                        Case Else
                            Dim ImpTable As lorreVel.clsImpEx.SelectedTabNamesImp = PrintHelpers.CurrentTab
                            ExitButton.Enabled = True
                            BackButton.Enabled = True
                            ' The rollback button is enabled only when importRollbackBtnState
                            ' reports that the current table allows it.
                            CopyButton.Enabled = lorreVel.clsImpEx.importRollbackBtnState(AppGlobals.FDB, ImpTable)
                            SaveButton.Visible = True
                            SaveButton.Enabled = True
                            SaveButton.Text = ResourceStrings.LookupString(539921)
                            ' GetThumbnailImage builds a new square image with ThumbnailSize as
                            ' both width and height. The Tag is set on that new image right after.
                            SaveButton.Image = My.Resources.vup.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
                            SaveButton.Image.Tag = ResourceStrings.LookupString(29822)
                            HintToolTip.SetToolTip(SaveButton, ResourceStrings.LookupString(535623))
                    End Select
                End If
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
