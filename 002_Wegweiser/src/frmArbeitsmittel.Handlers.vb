' Lets the user edit one equipment record and start its related dialogs for check schedules, new
' and existing checks, documents, and report printing and design. Most actions need a stored
' record, so when ObjID is empty the user is asked to confirm and SaveData runs first. SaveData
' inserts or updates the record, writes the assignment link rows, sets ObjID and takes a record
' lock. The dialogs that follow receive ObjID and values from the input boxes, and the grids
' reload after they close. Input handlers set SecondaryButtonGroup.HasChanged, which Schliessen
' uses to save before closing, and the closing handler releases the lock.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports vb = Microsoft.VisualBasic
Imports wwg = lorreVel.clsJvErr

Partial Public Class frmArbeitsmittel
    Inherits Form

#Region "private Variablen"

#End Region

    ''' <summary>
    ''' Opens the schedule selection dialog for this record. If the record is not stored yet and the
    ''' user answers No, or SaveData returns False, the handler returns before any dialog is
    ''' created, so the dialog never gets an empty ArbMittel.
    ''' </summary>
    Private Sub OpenTerminSelectionClick(sender As Object, e As EventArgs) Handles btnPruefTermin.Click

        If ObjID = Nothing Then
            Dim Antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(154193), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If Antwort = vb.MsgBoxResult.No Then Exit Sub
            If Not SaveData() Then Exit Sub
        End If
        Dim prmuft As New frmPruefTerminAuswahl
        prmuft.ArbMittel2 = False
        prmuft.strIdent = FourthInputBox.Text
        prmuft.strBez = ThirdInputBox.Text
        ' The check box picks which looked-up text goes to strLeihm. Only the unchecked case also
        ' passes AssignmentList as strZuordnung, so with the box checked the dialog gets no
        ' assignment list.
        If EnableCheckBox.Checked = True Then
            prmuft.strLeihm = ResourceStrings.LookupString(23764)
        Else
            prmuft.strLeihm = ResourceStrings.LookupString(29313)
            prmuft.strZuordnung = AssignmentList
        End If
        prmuft.ArbMittel = ObjID
        prmuft.bIstArbmittel = True
        prmuft.ShowDialog()
    End Sub

    ''' <summary>
    ''' Creates a new check for this record. TestMode gets DokumentPrmSt here, while editing an
    ''' existing check passes AccessLevel. Only an OK result reloads the reminder grid and runs
    ''' UpdateFormPruefg.
    ''' </summary>
    Private Sub OpenNuCheckClick(sender As Object, e As EventArgs) Handles btnPruefungNeu.Click

        If ObjID = Nothing Then
            Dim Antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(154623), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If Antwort = vb.MsgBoxResult.No Then Exit Sub
            If Not SaveData() Then Exit Sub
        End If
        Try
            Dim fprfg As New frmPruefgNu
            fprfg.ArbeitsmittelID = ObjID
            fprfg.TestMode = DokumentPrmSt
            fprfg.TitleLabel.Text = ThirdInputBox.Text
            ' The form fades in before the modal dialog and fades out once it returns, whatever
            ' result the dialog gives.
            FadeEffect.BeginFadeIn(Me, False)
            If fprfg.ShowDialog() = DialogResult.OK Then
                LoadReminderGrid()
                UpdateFormPruefg()
            End If
            FadeEffect.BeginFadeOut(Me)
        Catch ex As Exception
            wwg.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the check selected in the secondary grid. The selected ID is appended to a looked-up
    ''' query prefix, and only the first returned row is deleted and saved. The grids are reloaded
    ''' whenever the query finds a row, even if the user declines the deletion.
    ''' </summary>
    Private Sub DeleteEntryClick(sender As Object, e As EventArgs) Handles btnPruefungLoeschen.Click
        Dim bindig As String = GetSelectedId(1)

        ' GetSelectedId returns Nothing when no row is selected or the cell cannot be read. An
        ' empty string also compares equal to Nothing here, so both cases fall through to the
        ' information message.
        If bindig <> Nothing Then
            Try
                ListData.HoleDaten(ResourceStrings.LookupString(154394) + bindig, True)

                ' A query that finds no row skips the prompt and the grid reload entirely.
                If ListData.AnzahlZeilen > 0 Then
                    If MsgBox(ResourceStrings.LookupString(154158), MsgBoxStyle.YesNo, ResourceStrings.LookupString(40979)) = MsgBoxResult.Yes Then
                        ListData.Tabelle.Rows(0).Delete()
                        ListData.Speichern()

                    End If
                    LoadReminderGrid()
                    UpdateFormPruefg()
                End If

            Catch ex As Exception
                wwg.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
        End If
    End Sub

    ''' <summary>
    ''' Prints a report for this record. A hashtable of named header values is built, the record's
    ''' event rows are loaded, and four string columns are added and filled on every row. The rows
    ''' are then passed to SchreibeBericht inside a new DataSet.
    ''' </summary>
    Private Sub PrintReportClick(sender As Object, e As EventArgs) Handles btnBerichtDrucken.Click
        If ObjID = Nothing Then
            Dim Antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(154193), MsgBoxStyle.YesNo, ResourceStrings.LookupString(50757))
            If Antwort = vb.MsgBoxResult.No Then Exit Sub
            If Not SaveData() Then Exit Sub
        End If
        Try

            Dim pMit As New Collections.Hashtable
            pMit.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(154473))
            pMit.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            ' The date uses the current culture's short date format, so the printed text differs
            ' between regional settings.
            Dim datum As String = Now.ToShortDateString
            pMit.Add(ResourceStrings.LookupString(16319), datum)
            pMit.Add(ResourceStrings.LookupString(154457), OwnerName + ResourceStrings.LookupString(154432))
            pMit.Add(ResourceStrings.LookupString(153779), OwnerName + ResourceStrings.LookupString(153761))

            pMit.Add(ResourceStrings.LookupString(15608), DatabaseMaintenance.ReadSettingValue())
            Dim ErstellText As String, maID As Integer
            ' JoinNodeNames builds the text placed in the last added column of every row.
            ErstellText = DatabaseMaintenance.JoinNodeNames(ObjID, maID)
            Dim DtList As New Generic.List(Of Data.DataTable)
            Dim strList As New List(Of String)
            Dim rptGB As New clsBerichteKreieren
            Dim Infotext As String

            Dim DbEreignisse As New lorreVel.DBDaten(AppGlobals.FDB)
            Infotext = ResourceStrings.LookupString(151799) + ObjID.ToString
            DbEreignisse.HoleDaten(Infotext, True)
            ' The column type comes from Type.GetType on a looked-up type name. The four added
            ' columns share that type and are filled with form values, not database values.
            DbEreignisse.Tabelle.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
            DbEreignisse.Tabelle.Columns.Add(ResourceStrings.LookupString(153755), Type.GetType(ResourceStrings.LookupString(16149)))
            DbEreignisse.Tabelle.Columns.Add(ResourceStrings.LookupString(157674), Type.GetType(ResourceStrings.LookupString(16149)))
            DbEreignisse.Tabelle.Columns.Add(ResourceStrings.LookupString(153743), Type.GetType(ResourceStrings.LookupString(16149)))
            ' Every row gets the same name, identifier, check box text and JoinNodeNames text.
            ' This lets each event line in the report carry the equipment header.
            For Each R As Data.DataRow In DbEreignisse.Tabelle.Rows
                R(ResourceStrings.LookupString(13887)) = ThirdInputBox.Text
                R(ResourceStrings.LookupString(153755)) = FourthInputBox.Text
                If EnableCheckBox.Checked = True Then
                    R(ResourceStrings.LookupString(157674)) = ResourceStrings.LookupString(23764)
                Else
                    R(ResourceStrings.LookupString(157674)) = ResourceStrings.LookupString(29313)
                End If
                R(ResourceStrings.LookupString(153743)) = ErstellText
            Next
            DbEreignisse.Tabelle.TableName = ResourceStrings.LookupString(153598)

            Dim DsErstellungChemALs As New DataSet
            ' DataSet.Tables.Add throws when a table already belongs to another DataSet. A new
            ' DBDaten is created on each click, so its table is free to add here.
            DsErstellungChemALs.Tables.Add(DbEreignisse.Tabelle)
            rptGB.SchreibeBericht(DsErstellungChemALs, ResourceStrings.LookupString(153845), pMit, False, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
        Catch ex As Exception
            wwg.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Opens the check dialog for the schedule entry selected in the main grid. The cell value
    ''' becomes TerminID, and bVonTermine is False because the call comes from this form.
    ''' LoadToolOverview runs after the dialog whatever its result, and once more when it returns
    ''' OK.
    ''' </summary>
    Private Sub OpenBpCheckClick(sender As Object, e As EventArgs) Handles btnPruefungBpBearb.Click

        Dim bindig As String = GetSelectedId(0)
        If bindig <> Nothing Then
            Try
                Dim Herstell As New frmPruefgBp
                Herstell.ArbeitsmittelID = ObjID
                Herstell.TitleLabel.Text = ThirdInputBox.Text
                Herstell.TerminID = bindig
                Herstell.Prmst = AccessLevel
                Herstell.bVonTermine = False
                FadeEffect.BeginFadeIn(Me, False)
                If Herstell.ShowDialog() = DialogResult.OK Then
                    LoadToolOverview()
                End If
                LoadToolOverview()
                FadeEffect.BeginFadeOut(Me)
            Catch ex As Exception
                ' Unlike the other handlers, errors here only show the exception message.
                ' FadeBeginOut is also skipped when ShowDialog throws.
                MsgBox(ex.Message)
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
        End If
    End Sub

    ''' <summary>
    ''' Edits the existing check selected in the secondary grid. It passes AccessLevel as TestMode
    ''' and reloads only the reminder grid on OK. Unlike OpenNuCheckClick, it does not call
    ''' UpdateFormPruefg.
    ''' </summary>
    Private Sub OpenNuCheckFromCell(sender As Object, e As EventArgs) Handles btnPruefungNuBearb.Click

        Dim bindig As String = GetSelectedId(1)

        If bindig <> Nothing Then
            Try
                Dim frmPruefg As New frmPruefgNu
                frmPruefg.ArbeitsmittelID = ObjID
                frmPruefg.TerminID = bindig
                frmPruefg.TestMode = AccessLevel
                frmPruefg.TitleLabel.Text = ThirdInputBox.Text
                FadeEffect.BeginFadeIn(Me, False)
                If frmPruefg.ShowDialog() = DialogResult.OK Then
                    LoadReminderGrid()
                End If
                FadeEffect.BeginFadeOut(Me)
            Catch ex As Exception
                ' The fade is reversed before the error report, so the form is not left faded when
                ' the dialog fails.
                FadeEffect.BeginFadeOut(Me)
                wwg.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
            End Try
        Else
            MsgBox(ResourceStrings.LookupString(154227), MsgBoxStyle.Information, ResourceStrings.LookupString(50757))
        End If
    End Sub



    ''' <summary>
    ''' Selector 0 reads the main grid and 1 the secondary grid, each from the first selected row
    ''' and a looked-up column name; any other selector gives Nothing. Any exception also gives
    ''' Nothing. For example, with no selection SelectedRows(0) throws ArgumentOutOfRangeException,
    ''' and a cell whose Value is Nothing throws on ToString.
    ''' </summary>
    Private Function GetSelectedId(e As Integer) As String
        Try
            Select Case e
                Case 0
                    Return MainGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1092)).Value.ToString
                Case 1
                    Return SecondaryGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(151775)).Value.ToString
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A double-click forwards to the button handler. That handler ignores the clicked cell and
    ''' reads the grid's current selection.
    ''' </summary>
    Private Sub CellClickBp(sender As Object, e As DataGridViewCellEventArgs) Handles MainGrid.CellDoubleClick
        OpenBpCheckClick(sender, e)
    End Sub

    Private Sub CellClickNu(sender As Object, e As DataGridViewCellEventArgs) Handles SecondaryGrid.CellDoubleClick
        OpenNuCheckFromCell(sender, e)
    End Sub

    'Check if Equipment data are valid
    Private Function SaveData() As Boolean
        ' Returns True only when the catch block is not reached and the early exits are skipped.
        ' Each Exit Function before the final assignment returns the default False. A new record
        ' has its row appended first, and from then on the code always treats row 0 as the edited
        ' record.
        Dim erg As Boolean
        erg = False
        Try
            ' Trim makes a name of only spaces count as empty, because Trim of it equals Nothing.
            If Trim(ThirdInputBox.Text) = Nothing Then
                MsgBox(ResourceStrings.LookupString(153720), MsgBoxStyle.Information, ResourceStrings.LookupString(15202))
                ThirdInputBox.Focus()
                Exit Function
            ElseIf lorreVel.modShared.NamemitSonderzeichen(ThirdInputBox, False, True) Then
                Exit Function
            ElseIf ObjID Is Nothing Then
                ' For a new record, ConfirmExistingRecord checks the name against the looked-up
                ' table and field. A False result puts focus back on the name box and aborts the
                ' save.
                If DocumentTools.ConfirmExistingRecord(ResourceStrings.LookupString(80345), ResourceStrings.LookupString(77981), ThirdInputBox.Text, ResourceStrings.LookupString(154044), "") = False _
                  Then ThirdInputBox.Focus() : Exit Function
                Dim drNeu As Data.DataRow
                drNeu = MainData.Tabelle.NewRow
                drNeu.Item(ResourceStrings.LookupString(77981)) = ThirdInputBox.Text
                ' The new row starts with a looked-up field set to 1 before the control values are
                ' copied over it.
                drNeu.Item(ResourceStrings.LookupString(49628)) = 1
                MainData.Tabelle.Rows.Add(drNeu)
            End If
            DatabaseUpdater.SaveControlsToRow(MainData.Tabelle.Rows(0), Me.Controls)
            ' A responsible person ID below 1, including 0, is stored as DBNull rather than as the
            ' number.
            If VerantPersID < 1 Then
                MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14053)) = System.DBNull.Value
            Else
                MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14053)) = VerantPersID
            End If

            ' A True result from Speichern(Name) sends the code down the reload path. UpdateForm
            ' refreshes the controls and SaveData reports False, so callers stop.
            If MainData.Speichern(Name) Then
                UpdateForm()
                SaveData = False
                Exit Function
            End If
            If ObjID Is Nothing Then
                ' The new record's key is read back from row 0 after the first Speichern, and it
                ' becomes the foreign key of every link row.
                Dim neuDSId As Integer = MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(49221)).ToString
                If Not String.Equals(AssignmentList, "") Then
                    Dim DbZwVerknAM As New lorreVel.DBDaten(AppGlobals.FDB)
                    DbZwVerknAM.HoleDaten(ResourceStrings.LookupString(154026), True)
                    ' Each entry of AssignmentList, split on a looked-up separator, becomes one
                    ' link row. For example, a list with two entries yields two rows, both holding
                    ' neuDSId.
                    Dim arrverknKW As String() = _
                        Split(AssignmentList, ResourceStrings.LookupString(22790))
                    Dim anzLnVerknKW As Integer = _
                           arrverknKW.Count - 1
                    For lngLoop As Integer = 0 To anzLnVerknKW
                        Dim njDR2 As System.Data.DataRow
                        njDR2 = DbZwVerknAM.Tabelle.NewRow
                        njDR2.Item(ResourceStrings.LookupString(1777)) = _
                            arrverknKW(lngLoop)
                        njDR2.Item(ResourceStrings.LookupString(49221)) = neuDSId
                        DbZwVerknAM.Tabelle.Rows.Add(njDR2)
                        ' The copied-ID lists are cleared and refilled on every pass, so after the
                        ' loop they hold only the last pair. For two entries, CopiedSourceIds ends
                        ' with just the second one. An entry that cannot convert to Integer
                        ' throws, and the catch returns False.
                        DatabaseUpdater.CopiedTargetIds.Clear()
                        DatabaseUpdater.CopiedSourceIds.Clear()
                        DatabaseUpdater.CopiedTargetIds.Add(neuDSId)

                        DatabaseUpdater.CopiedSourceIds.Add(CType(arrverknKW(lngLoop), Integer))
                    Next
                    DbZwVerknAM.Speichern()
                End If

            End If
            ' The change flag is cleared only after all database writes succeed. bFrmHasChanges
            ' records that the stored data changed.
            SecondaryButtonGroup.HasChanged = False
            bFrmHasChanges = True
            ' An existing record jumps past the lock and stamp block. Only the first save of a new
            ' record takes the record lock and writes the time and user stamp.
            If Not ObjID = Nothing Then
                GoTo idGesetzt
            Else
                ' ObjID is taken from the first column of the saved row. From here on the record
                ' counts as stored, and the Nothing checks elsewhere pass.
                ObjID = MainData.Tabelle.Rows(0).Item(0).ToString
                ProtocolRef = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(158591), ResourceStrings.LookupString(49221), ObjID, ResourceStrings.LookupString(158541), DokumentPrmSt, True)
            End If

            ' The stamp needs a second Speichern because it is written after the key and lock
            ' already exist.
            MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14400)) = Now
            MainData.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14774)) = lorreVel.modShared.getUserName()
            MainData.Speichern()

idGesetzt:

            erg = True
        Catch ex As Exception
            erg = False
            wwg.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))

        End Try
        SaveData = erg
    End Function

#Region "Save changes in Text Fields"
    ''' <summary>
    ''' Marks the form as changed and recolors the search field. While IgnoreChanges is set, none of
    ''' these handlers touch HasChanged, so filling the controls then does not mark the form dirty.
    ''' </summary>
    Private Sub OnDataChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles ThirdInputBox.TextChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
            UpdateSearchFieldColor()
        End If
    End Sub

    Private Sub OnNameChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles SeventhInputBox.TextChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

    Private Sub OnDescriptionChanged(sender As Object, e As EventArgs) Handles EnableCheckBox.CheckedChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

    Private Sub OnOwnerChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles SecondInputBox.TextChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

    Private Sub OnCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles FifthInputBox.TextChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

    Private Sub OnQuantityChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles FirstInputBox.TextChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

    Private Sub OnLocationChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles FourthInputBox.TextChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

    Private Sub OnStatusChanged(ByVal sender As Object, ByVal e As EventArgs) _
            Handles SixthInputBox.TextChanged
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

    Private Sub OnNoteChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not IgnoreChanges Then
            SecondaryButtonGroup.HasChanged = True
        End If
    End Sub

#End Region


#Region "Documents"

    ''' <summary>
    ''' Opens document management for this record after making sure it is stored. GetValueAndDetail
    ''' supplies the text placed inside the caption. The document button is refreshed after the
    ''' dialog closes, whatever happened there.
    ''' </summary>
    Private Sub OpenDocumentsClick(sender As Object, e As EventArgs)
        If ObjID Is Nothing Then
            Dim Antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(153825), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
            If Antwort = vb.MsgBoxResult.No Then Exit Sub
            If Not SaveData() Then Exit Sub
        End If
        Dim inUnterln As String = ""
        Dim eru As String = DatabaseMaintenance.GetValueAndDetail(ObjID, inUnterln)

        Dim fdokAend As New frmDokuVerwaltung
        With fdokAend
            .Tabelle = ResourceStrings.LookupString(80345)
            .ExtNr = ObjID
            .PrmSt = AccessLevel
            .Aufruftext = ResourceStrings.LookupString(153612) + eru + ResourceStrings.LookupString(14645)
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            FadeEffect.BeginFadeOut(Me)
            RefreshDocumentButton()
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Opens the report designer with the field names and sample tables it may bind to. The name
    ''' list holds 4 base names, 30 numbered names and 40 names for the two groups, then 9 more, for
    ''' 83 in total. The record is not saved first, so ObjID is appended to each query as it stands.
    ''' </summary>
    Private Sub DesignReportClick(sender As Object, e As EventArgs) Handles btnBerichtDesign.Click
        Dim DtList As New Generic.List(Of Data.DataTable)
        Dim strList As New List(Of String)
        Dim rptGB As New clsBerichteKreieren
        strList.Add(ResourceStrings.LookupString(15947))
        strList.Add(ResourceStrings.LookupString(16309))
        strList.Add(ResourceStrings.LookupString(16294))
        strList.Add(ResourceStrings.LookupString(16319))
        ' For i from 1 to 10, three names get the number appended, for example prefix & "1"
        ' through prefix & "10", which gives 30 names.
        For i As Integer = 1 To 10
            strList.Add(ResourceStrings.LookupString(152963) & i)
            strList.Add(ResourceStrings.LookupString(152969) & i)
            strList.Add(ResourceStrings.LookupString(153086) & i)
        Next
        For j As Integer = 1 To 2
            strList.Add(ResourceStrings.LookupString(152891) & j)
            strList.Add(ResourceStrings.LookupString(152891) & j & ResourceStrings.LookupString(32980))
            ' For each j, k from 0 to 5 adds 18 names, plus the 2 added just before. The two
            ' groups together give 40.
            For k As Integer = 0 To 5
                strList.Add(ResourceStrings.LookupString(152891) & j & ResourceStrings.LookupString(152845) & k)
                strList.Add(ResourceStrings.LookupString(152891) & j & ResourceStrings.LookupString(49170) & k)
                strList.Add(ResourceStrings.LookupString(152891) & j & ResourceStrings.LookupString(32980) & k)
            Next
        Next
        Dim dtBericht1 As New Data.DataTable
        Dim dtBericht2 As New Data.DataTable
        CreateReportTable(dtBericht1, 1)
        CreateReportTable(dtBericht2, 2)
        strList.Add(ResourceStrings.LookupString(153044))
        strList.Add(ResourceStrings.LookupString(16294))
        strList.Add(ResourceStrings.LookupString(152885))
        strList.Add(ResourceStrings.LookupString(151984))
        strList.Add(ResourceStrings.LookupString(152859))
        strList.Add(ResourceStrings.LookupString(15608))
        strList.Add(ResourceStrings.LookupString(153563))
        strList.Add(ResourceStrings.LookupString(153558))
        strList.Add(ResourceStrings.LookupString(153493))
        Dim Infotext As String = ResourceStrings.LookupString(152543) + ObjID
        SecondaryData.HoleDaten(Infotext, True)
        SecondaryData.Tabelle.Columns.Add(ResourceStrings.LookupString(59662), Type.GetType(ResourceStrings.LookupString(16149)))
        SecondaryData.Tabelle.TableName = ResourceStrings.LookupString(153484)
        ListData.HoleDaten(ResourceStrings.LookupString(151799) + ObjID, True)
        ListData.Tabelle.TableName = ResourceStrings.LookupString(153598)
        DocumentData.HoleDaten(ResourceStrings.LookupString(159523) + ObjID, True)
        ' dtDoku gets five columns and no rows, so it only shows the designer a schema.
        Dim dtDoku As New Data.DataTable(ResourceStrings.LookupString(153161))
        dtDoku.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))
        dtDoku.Columns.Add(ResourceStrings.LookupString(2076), Type.GetType(ResourceStrings.LookupString(16149)))
        dtDoku.Columns.Add(ResourceStrings.LookupString(153521), Type.GetType(ResourceStrings.LookupString(16149)))
        dtDoku.Columns.Add(ResourceStrings.LookupString(152260), Type.GetType(ResourceStrings.LookupString(16149)))
        dtDoku.Columns.Add(ResourceStrings.LookupString(2192), Type.GetType(ResourceStrings.LookupString(16149)))
        DocumentData.Tabelle.TableName = ResourceStrings.LookupString(153570)
        ' The designer receives these six tables in this order: list, secondary, document, dtDoku
        ' and the two report tables.
        DtList.Add(ListData.Tabelle)
        DtList.Add(SecondaryData.Tabelle)
        DtList.Add(DocumentData.Tabelle)
        DtList.Add(dtDoku)
        DtList.Add(dtBericht1)
        DtList.Add(dtBericht2)
        rptGB.DesignMitTable(DtList, strList, "", ResourceStrings.LookupString(29313))
    End Sub

    ''' <summary>
    ''' Each validator hands its box to ValidateField without the event arguments. e.Cancel is never
    ''' set, so validation here never keeps focus in the box.
    ''' </summary>
    Private Sub ValidateNameClosing(sender As Object, e As CancelEventArgs) Handles ThirdInputBox.Validating
        DatabaseUpdater.ValidateField(ThirdInputBox)
    End Sub

    Private Sub ValidateOwnerClosing(sender As Object, e As CancelEventArgs) Handles SecondInputBox.Validating
        DatabaseUpdater.ValidateField(SecondInputBox)
    End Sub

    Private Sub ValidateNoteClosing(sender As Object, e As CancelEventArgs) Handles FifthInputBox.Validating
        DatabaseUpdater.ValidateField(FifthInputBox)
    End Sub

    Private Sub ValidateLocationClosing(sender As Object, e As CancelEventArgs) Handles SeventhInputBox.Validating
        DatabaseUpdater.ValidateField(SeventhInputBox)
    End Sub

    Private Sub ValidateQuantityClosing(sender As Object, e As CancelEventArgs) Handles FirstInputBox.Validating
        DatabaseUpdater.ValidateField(FirstInputBox)
    End Sub

    Private Sub ValidateDescriptionClosing(sender As Object, e As CancelEventArgs) Handles FourthInputBox.Validating
        DatabaseUpdater.ValidateField(FourthInputBox)
    End Sub

    Private Sub ValidateStatusClosing(sender As Object, e As CancelEventArgs) Handles SixthInputBox.Validating
        DatabaseUpdater.ValidateField(SixthInputBox)
    End Sub


    ''' <summary>
    ''' The preview image is disposed and the layout saved before CloseNachricht is asked. Both
    ''' therefore happen even when the close is then cancelled. The record lock is released and the
    ''' selection flow continues only when the close goes ahead.
    ''' </summary>
    Private Sub SaveFormLayoutOnClosing(sender As Object, e As FormClosingEventArgs)
        Try

            If Not picVorschau.BackgroundImage Is Nothing Then
                Dim Bilo As Image = picVorschau.BackgroundImage
                Bilo.Dispose()
                picVorschau.BackgroundImage = Nothing
            End If
            My.Settings.frmArbeitsmittel = Location
            My.Settings.frmArbeitsmittelHgt = Height
            My.Settings.Save()
            If Not SecondaryButtonGroup.CloseNachricht() Then e.Cancel = True Else e.Cancel = False
            If e.Cancel Then Exit Sub
            ' The lock is released only for a record that has an ID, since unsaved records never
            ' took one in SaveData.
            If Not ObjID = Nothing Then DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(158591), ResourceStrings.LookupString(61675), ObjID)
            ' A False ReturnToSelection is reset to True, and the selection dialog is skipped for
            ' this close only. Otherwise the selection dialog opens for this form's name.
            If Not DatabaseUpdater.ReturnToSelection Then
                DatabaseUpdater.ReturnToSelection = True
            Else
                DatabaseUpdater.ShowSelectionDialog(Me.Name)
            End If
        Catch ex As Exception
            wwg.jvErr(ex, True, , , , ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' F1 opens the help document at a destination named after the form, with an empty second
    ''' argument.
    ''' </summary>
    Private Sub ShowHelpOnKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub ShowHelpTopic(sender As Object, e As EventArgs)
        lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    Private Sub ShowFilmClick(sender As Object, e As EventArgs)
        lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub

#Region "Verlassen"

    ''' <summary>
    ''' Close raises FormClosing, so the same change prompt and lock release apply as for any other
    ''' close.
    ''' </summary>
    Private Sub CloseForm()
        Me.Close()
    End Sub
#End Region

#Region "SubThreadCode"

    ''' <summary>
    ''' Saves pending changes first; a failed save leaves the form open. It then reloads the day's
    ''' equipment appointments using the start and lead settings. The daily display is shown only
    ''' when the setting is on, and the form closes with DialogResult OK.
    ''' </summary>
    Public Sub Schliessen()
        If SecondaryButtonGroup.HasChanged Then
            If Not SaveData() Then Exit Sub
        End If
        DatabaseUpdater.TagesTermine.TagesTermineholen(DatabaseUpdater.TagesTermine.DicTAMPruefH, DatabaseUpdater.TagesTermine.AnzahlTAMPruefH, My.Settings.TagesAbmAnfang, False, My.Settings.TagesAbmVoraus, TerminArt.Arbeitsmittel)
        If My.Settings.Tagesanzeige Then DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region

End Class
