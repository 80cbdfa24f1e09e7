' Shows the people assigned to one record picked in the navigation combo, and lets the user add,
' remove and print those assignments while a database record lock is held on that record. Load
' checks the access level, takes the lock and calls AmvAnzeigen, which fills NamesGrid and enables
' or disables the controls from intTabIndex. Switching the combo takes the lock on the new record
' before releasing the old one, and FormClosing releases whatever lock varID still names. Adding
' goes through a selection dialog, InsertMitarbeiterClick and insertZuordnung, and deleting goes
' through delzuordnung; both reload the grid through AmvAnzeigen at the end. The two report
' buttons use the same two-column DataTable layout built by erstellen_Tabelle.
Imports combit.Reporting

Public Class frmAmvMaZuordng
#Region "Deklarationen"
    ''' <summary>
    ''' Id of the record currently shown and locked, kept as a string. A Visual Basic string
    ''' comparison with Nothing also matches "", so an empty value counts as no record: the grid
    ''' stays empty, the Documents and Report buttons are disabled and no lock is released on close.
    ''' </summary>
    Dim varID As String = Nothing
    Dim varBez As String
    Dim bolLoading As Boolean
    Dim bolMitMAListe As Boolean = True
    ''' <summary>
    ''' Access level from the rights check. 0 closes the form, 1 forces read-only display, and only
    ''' 2 lets btnButtonsEnabled enable Delete.
    ''' </summary>
    Dim intTab As Integer = 2
    ''' <summary>
    ''' Edit level actually applied. Below 2, AmvAnzeigen disables the controls and the Delete key
    ''' is ignored; at 2 or more, both are active.
    ''' </summary>
    Dim intTabIndex As Integer = 2
    ''' <summary>
    ''' Combo index of the current record, saved by AmvAnzeigen. JvCboNavII1_IndexChanged restores
    ''' it whenever it refuses a switch.
    ''' </summary>
    Dim intListID As Integer
    Private larOutProp As DatabaseMaintenance.LockResult
    ''' <summary>
    ''' Set by the caller before the form loads. It selects the access key, the titles, the
    ''' messages, the help target and the report labels.
    ''' </summary>
    Public bVorsorge As Boolean
    Dim liZeilenIndex As Dictionary(Of Integer, Integer)
    ''' <summary>
    ''' Column-0 ids of the selected rows. These are ids and not row indexes, so a selection can be
    ''' restored after a header click has re-sorted the grid.
    ''' </summary>
    Dim liZeilenselected As List(Of Integer)

#End Region

    Private Sub frmAmvMaZuordng_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            With Me
                .Font = lorreVel.modShared.gFntStd
                .offTop = CShort(50 * DatabaseUpdater.UiScale)
                .JvCboNavII1.Visible = DatabaseUpdater.ShowNavigation
                .JvLblTtl1.Visible = Not DatabaseUpdater.ShowNavigation
                bolLoading = True
                .DesignButton.Visible = DatabaseUpdater.SkipRegistryCheck
                .Panel1.BackgroundImage = My.Resources.Logo.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX), CInt(DatabaseUpdater.ScaledOffsetY), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
                .CloseButton.Image = My.Resources.CloseButtonImage.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
                .CloseButton.Image.Tag = ResourceStrings.LookupString(30569)
                .ReportButton.Image = My.Resources.PrintButtonImage.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
                .ReportButton.Image.Tag = ResourceStrings.LookupString(30587)
                DatabaseUpdater.ControlHighlighter.InitializeGrid(NamesGrid)
                liZeilenIndex = New Dictionary(Of Integer, Integer)
                liZeilenselected = New List(Of Integer)

                ' Combo changes go to JvCboNavII1_IndexChanged, which locks the new record before
                ' it gives up the old one.
                AddHandler JvCboNavII1.indexChanged, AddressOf JvCboNavII1_IndexChanged

                ' The access level comes from a different rights key depending on bVorsorge; only
                ' the bVorsorge path passes the form and its controls.
                If bVorsorge = True Then
                    intTab = AppGlobals.CheckAccessAndClose(Me.Controls, Me, "Vorsorgemassnahmen")
                Else
                    intTab = AppGlobals.GetAccessRight("Massnahmen")
                End If

                ' A level of 0 means no access, so the form closes before any lock is taken.
                If intTab = 0 Then
                    'Nicht gefunden,raus hier!
                    MsgBox("Das Formular kann hier nicht geöffnet werden.", MsgBoxStyle.OkOnly, ResourceStrings.LookupString(109981))
                    Me.Close()
                    Exit Sub
                End If

                Dim strUeberschrift As String = ResourceStrings.LookupString(110070)
                If bVorsorge = True Then
                    strUeberschrift = ResourceStrings.LookupString(110039)
                End If
                ' The id is read before locking so that the lock covers the record the combo
                ' starts on.
                If JvCboNavII1.NavComboBox.SelectedItem IsNot Nothing Then
                    varID = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
                End If
                ' The lock result decides what follows. Abbruch aborts the load, and Schreiben
                ' drops the form to read-only.
                larOutProp = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(110020), CInt(varID), strUeberschrift, intTab, True)

                If larOutProp = DatabaseMaintenance.LockResult.Abbruch Then
                    ' varID is cleared before Close so that FormClosing does not release a lock
                    ' this form never got.
                    varID = Nothing
                    Me.Close()
                    Exit Sub
                End If

                ' A Schreiben result sets intTabIndex to 1, so AmvAnzeigen disables the controls
                ' even when the access level would allow editing.
                If larOutProp = DatabaseMaintenance.LockResult.Schreiben Then
                    intTabIndex = 1
                End If
            End With

            ' Read-only access also caps the edit level at 1. Otherwise intTabIndex keeps its
            ' default of 2 unless the lock result lowered it.
            If intTab = 1 Then
                intTabIndex = 1
            End If

            If JvCboNavII1.NavComboBox.SelectedItem IsNot Nothing Then
                varID = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
                varBez = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text
            End If

            AmvAnzeigen()

            ' With more than one combo entry, the combo is re-pointed at the record. With a single
            ' entry, the combo is hidden and the title label shows that entry's text instead.
            If varID <> Nothing Then
                If JvCboNavII1.jvCboNavLst.Count > 1 And varID <> Nothing Then
                    JvCboNavII1.NavComboBox.SelectedValue = CInt(varID)
                    JvCboNavII1.bolInit = True
                Else
                    If JvCboNavII1.jvCboNavLst.Count = 1 Then JvLblTtl1.Text = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text
                    JvLblTtl1.setText(JvLblTtl1.Text, 40)
                    JvCboNavII1.Visible = False
                    JvLblTtl1.Visible = True
                End If
                ' The tooltip repeats the full entry text, since the combo may be too narrow to
                ' show it.
                ToolTip.SetToolTip(JvCboNavII1.NavComboBox, DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)
                If bVorsorge = True Then
                    Me.Text = ResourceStrings.LookupString(110031)
                    ViewTitleLabel.Text = ResourceStrings.LookupString(109864)
                Else
                    Me.Text = ResourceStrings.LookupString(109949)
                    ViewTitleLabel.Text = ResourceStrings.LookupString(109897)
                End If
            End If

            ' This records the id in column 0 of row 0, not the id of whichever row is selected. A
            ' header click right after load therefore reselects the first row.
            If NamesGrid.SelectedRows.Count > 0 Then
                liZeilenselected.Add(CInt(NamesGrid.Rows(0).Cells(0).Value.ToString))
            End If

            NamesGrid.Focus()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Switches the form to the record now selected in the combo. It takes the new lock first, then
    ''' releases the old one, updates varID and reloads the grid. Every refusal puts the combo back
    ''' to intListID.
    ''' </summary>
    Private Sub JvCboNavII1_IndexChanged()
        Try
            Dim varSelectedID As Integer
            varSelectedID = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id
            Dim NewID As String = varSelectedID.ToString
            varBez = DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text
            Dim bolSchreiben As Boolean
            Dim strCommand As String

            bolSchreiben = False

            ' Picking the record that is already shown just restores the index. This also stops a
            ' change raised by AmvAnzeigen re-selecting the current value, if the combo raises
            ' one.
            If CInt(NewID) = CInt(varID) Then
                JvCboNavII1.NavComboBox.SelectedIndex = intListID
                Exit Sub
            ElseIf DatabaseMaintenance.HasExistingLock(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(110020), NewID) = False Then
                If bVorsorge = True Then
                    MsgBox("Es ist keine Zuordnung von Maßnahmen an einen Mitarbeiter möglich, solange der Verantwortlichenbereich gesperrt ist.", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    MsgBox("Die Maßnahme kann einem Verantwortungsbereich nur zugeordnet werden, wenn die Verantwortungsbereiche im Verantwortungsbereichs-Kapitel angelegt wurden.", MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                End If
                JvCboNavII1.NavComboBox.SelectedIndex = intListID
                Exit Sub
            Else

                If bVorsorge = True Then
                    strCommand = ResourceStrings.LookupString(110039)
                Else
                    strCommand = ResourceStrings.LookupString(110070)
                End If
                ' The new lock is requested while the old one is still held. If the request ends
                ' in Abbruch, the form stays on the old record with its lock intact.
                larOutProp = DatabaseMaintenance.AcquireRecordLock(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(110020), CInt(NewID), strCommand, intTab, True)

                If larOutProp = DatabaseMaintenance.LockResult.Abbruch Then
                    JvCboNavII1.NavComboBox.SelectedIndex = intListID
                    Exit Sub
                End If

                ' The old lock is released only after the new one is granted. Releasing first
                ' would leave the form holding no lock whenever the new request is cancelled.
                DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(110020), varID)
                varID = varSelectedID.ToString

                ' Unlike Load, any result other than Schreiben resets the edit level to the raw
                ' access level, 1 or 2.
                If larOutProp = DatabaseMaintenance.LockResult.Schreiben Then
                    intTabIndex = 1
                Else
                    intTabIndex = intTab
                End If
            End If

            AmvAnzeigen()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Reloads NamesGrid for varID, hides all but two columns and sets the enabled state of the
    ''' controls. It runs after load, after a switch and after each add or delete, so it is the
    ''' single place where edit rights are applied.
    ''' </summary>
    Private Sub AmvAnzeigen()
        Try
            Dim tmpDb As lorreVel.DBDaten
            Dim sqlcmd As String
            Dim dbAdrDaten As lorreVel.DBDaten

            'Verantwortliche(r) im Combo
            If JvCboNavII1.NavComboBox.SelectedItem Is Nothing Then
                Exit Sub
            End If

            ' Re-selecting the value keeps the combo in step with varID. The resulting index is
            ' saved in intListID, which is what IndexChanged restores.
            If JvCboNavII1.jvCboNavLst.Count > 1 And varID <> Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(varID)
                JvCboNavII1.bolInit = True
                intListID = JvCboNavII1.NavComboBox.SelectedIndex
            Else
                'nur 1 Eintrag vorhanden -> anzeigen
                JvCboNavII1.Visible = False
                JvLblTtl1.Visible = True
            End If
            ToolTip.SetToolTip(JvCboNavII1.NavComboBox, DirectCast(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Text)

            tmpDb = New lorreVel.DBDaten(AppGlobals.FDB)

            ' Unbinding first removes the old rows and columns, so with no varID the grid ends up
            ' empty.
            NamesGrid.DataSource = Nothing

            If varID <> Nothing Then
                'füllen des gb datagridviews
                dbAdrDaten = New lorreVel.DBDaten(AppGlobals.FDB)
                sqlcmd = ResourceStrings.LookupString(102952)

                ' The filter is appended as " WHERE ...", so the stored query text must end
                ' without a WHERE clause of its own.
                sqlcmd = sqlcmd & " WHERE ZUORDNUNG.vbe_id = " & CInt(varID)

                dbAdrDaten.HoleDaten(sqlcmd, True, False)

                NamesGrid.DataSource = dbAdrDaten.Tabelle
                Dim strColumnName As String
                ' Every column is hidden first, so only the two named columns below are shown,
                ' whatever the query returns.
                For i As Integer = 0 To NamesGrid.ColumnCount - 1
                    NamesGrid.Columns.Item(i).Visible = False
                    strColumnName = NamesGrid.Columns.Item(i).Name
                Next i

                NamesGrid.Columns(ResourceStrings.LookupString(16170)).Visible = True
                NamesGrid.Columns(ResourceStrings.LookupString(57551)).Visible = True
                ' The second visible column takes its header from resource 16143. The report code
                ' also uses 16143 as the name of the column this grid column is copied into.
                NamesGrid.Columns(ResourceStrings.LookupString(57551)).HeaderText = ResourceStrings.LookupString(16143)
                ' In fill mode the two weights split the width 85 to 15, for example 850 and 150
                ' pixels of a 1000-pixel grid.
                NamesGrid.Columns(ResourceStrings.LookupString(16170)).FillWeight = 85
                NamesGrid.Columns(ResourceStrings.LookupString(57551)).FillWeight = 15

                NamesGrid.Update()

                'MS ganz, teilweise oder gar nicht anzeigen
                If intTabIndex < 2 Then
                    'MS nicht bearbeitbar
                    AppGlobals.SetControlsEnabled(Controls, False)
                Else
                    'MS bearbeitbar
                    AppGlobals.SetControlsEnabled(Controls, True)
                    btnButtonsEnabled()
                End If
            End If
            ' Documents and Report act on the current record, so they are enabled only when there
            ' is one.
            If varID <> Nothing Then
                DocumentsButton.Enabled = True
                ReportButton.Enabled = True
            Else
                DocumentsButton.Enabled = False
                ReportButton.Enabled = False
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the button image for its hover variant (True) on hover, and back to the normal variant
    ''' (False) on leave.
    ''' </summary>
    Private Sub btn_MouseEnter(sender As Object, e As System.EventArgs) Handles ReportButton.MouseHover, CloseButton.MouseHover
        Dim btn As Button = CType(sender, Button)
        btn.Image = lorreVel.modShared.btnPics.getBtnPic(btn.Image, True)
    End Sub
    Private Sub btn_MouseLeave(sender As Object, e As System.EventArgs) Handles ReportButton.MouseLeave, CloseButton.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = lorreVel.modShared.btnPics.getBtnPic(btn.Image, False)
    End Sub

    ''' <summary>
    ''' Clears the combo's list and releases the record lock still named by varID, then processes
    ''' pending window messages before the form closes.
    ''' </summary>
    Private Sub frmAmvMaZuordng_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
        Handles MyBase.FormClosing
        With Me
            .JvCboNavII1.jvCboNavLst.Clear()

            If varID <> Nothing Then
                DatabaseMaintenance.ClearRecordLock(ResourceStrings.LookupString(81557), ResourceStrings.LookupString(110020), varID)
            End If

            Application.DoEvents()
        End With
    End Sub

    Private Sub frmAmvMaZuordng_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' F1 opens the help document at a named destination: the form name, with "_Design"
        ' appended when bVorsorge is False.
        If e.KeyCode = Keys.F1 Then
            If bVorsorge = True Then
                lorreVel.Hilfe.pdfNamedDest(Me.Name, "")
            Else
                lorreVel.Hilfe.pdfNamedDest(Me.Name & "_Design", "")
            End If

        ElseIf e.KeyCode = Keys.Delete AndAlso intTabIndex >= 2 Then
            delzuordnung()
        End If
    End Sub
    Private Sub PhotoBox_Click(sender As Object, e As System.EventArgs) Handles PhotoBox.Click
        If bVorsorge = True Then
            lorreVel.Hilfe.pdfNamedDest(Me.Name)
        Else
            lorreVel.Hilfe.pdfNamedDest(Me.Name & "_Design")
        End If
    End Sub
    ''' <summary>
    ''' Opens the report designer with six group-by names and an empty table of the same layout that
    ''' btnNamen_Click prints.
    ''' </summary>
    Private Sub btnDesign_Click(sender As Object, e As System.EventArgs) Handles DesignButton.Click
        Dim groupby As New List(Of String)
        Try


            Dim dt As DataTable = Nothing


            Dim dslst As New List(Of DataTable)

            Dim ber As New clsBerichteKreieren

            groupby.Add(ResourceStrings.LookupString(15947))
            groupby.Add(ResourceStrings.LookupString(16309))
            groupby.Add(ResourceStrings.LookupString(16319))
            groupby.Add(ResourceStrings.LookupString(16294))
            groupby.Add(ResourceStrings.LookupString(103195))
            groupby.Add(ResourceStrings.LookupString(103180))

            erstellen_Tabelle(dt)

            dslst.Add(dt)
            'Bericht kreieren

            ber.DesignMitTable(dslst, groupby, "", ResourceStrings.LookupString(29313))
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' ByRef lets the caller pass Nothing and get back a new, empty table. Both columns use the
    ''' type whose name comes from resource 16149.
    ''' </summary>
    Private Sub erstellen_Tabelle(ByRef dt1 As Data.DataTable)
        dt1 = New DataTable("MitarbeiterMassnahme")
        dt1.Columns.Add(ResourceStrings.LookupString(16170), System.Type.GetType(ResourceStrings.LookupString(16149)))
        dt1.Columns.Add(ResourceStrings.LookupString(16143), System.Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub
    ''' <summary>
    ''' Prints the current grid. The report header fields go into hshPara, every grid row is copied
    ''' into the erstellen_Tabelle layout, and the result is passed to SchreibeBericht inside a
    ''' DataSet.
    ''' </summary>
    Private Sub btnNamen_Click(sender As Object, e As System.EventArgs) Handles ReportButton.Click
        'Werte für Berichtfelder
        Dim hshPara As New Hashtable
        Try
            Dim dtt As DataTable
            Dim dtr As DataRow
            Dim tobe As clsBerichteKreieren
            Dim dts As DataSet
            'ermitteln Spaltenangaben
            If bVorsorge = True Then
                ' One header value depends on bVorsorge, so the two variants of the form print
                ' different labels.
                hshPara.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(103195))
            Else
                hshPara.Add(ResourceStrings.LookupString(15947), ResourceStrings.LookupString(103271))
            End If

            'Berichtfelder
            hshPara.Add(ResourceStrings.LookupString(103180), ResourceStrings.LookupString(15575))
            hshPara.Add(ResourceStrings.LookupString(16309), DatabaseMaintenance.ReadSettingValue())
            hshPara.Add(ResourceStrings.LookupString(16319), Now.ToShortDateString)
            ' Two different report keys both receive the combo's display text.
            hshPara.Add(ResourceStrings.LookupString(15608), JvCboNavII1.NavComboBox.Text)
            hshPara.Add(ResourceStrings.LookupString(103195), JvCboNavII1.NavComboBox.Text)

            dtt = Nothing
            erstellen_Tabelle(dtt)
            With NamesGrid
                ' For Each walks all grid rows, including any made invisible. Grid column 57551
                ' feeds table column 16143, the name AmvAnzeigen used as its header.
                For Each row As DataGridViewRow In .Rows
                    dtr = dtt.NewRow
                    dtr.Item(ResourceStrings.LookupString(16170)) = row.Cells(ResourceStrings.LookupString(16170)).Value
                    dtr.Item(ResourceStrings.LookupString(16143)) = row.Cells(ResourceStrings.LookupString(57551)).Value
                    dtt.Rows.Add(dtr)
                Next

            End With
            tobe = New clsBerichteKreieren
            dts = New DataSet
            dts.Tables.Add(dtt)
            tobe.SchreibeBericht(dts, ResourceStrings.LookupString(103259), hshPara, True, True, False, "", "", False, Nothing, "", ResourceStrings.LookupString(29313), False)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub btnAddPersClick(sender As Object, e As System.EventArgs) Handles AddButton.Click
        Try
            ' The fade-out is in Finally, so the form fades back even when the insert exits early
            ' or fails.
            FadeEffect.BeginFadeIn(Me, False)
            InsertMitarbeiterClick()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            FadeEffect.BeginFadeOut(Me)
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick people and assigns each new one to varID. A person who already has
    ''' exactly one matching row only has their grid row made visible. Every other person gets a new
    ''' row, saved in one batch, plus the extra rows created by insertZuordnung.
    ''' </summary>
    Private Sub InsertMitarbeiterClick()
        Try
            Dim liverants As New List(Of Integer)

            ' Ids of the people already in the grid are passed to the selection dialog together
            ' with varID.
            For i As Integer = 0 To NamesGrid.Rows.Count - 1
                liverants.Add(CInt(NamesGrid.Rows(i).Cells(ResourceStrings.LookupString(14053)).Value))
            Next

            Dim str As String = PrintHelpers.ShowSelectionDialog(AppGlobals.SelectedTabNames.Mitarbeiter, False, CInt(varID), False, False, True, liverants, ResourceStrings.LookupString(103244), "", Nothing, "")
            ' A Nothing or empty result means the dialog was cancelled.
            If str = Nothing Then
                Exit Sub
            End If

            Dim selMitarbeiter() As String
            selMitarbeiter = Split(str, ResourceStrings.LookupString(58150))

            If selMitarbeiter.Length = 0 Then
                Exit Sub
            End If

            Dim dba As New lorreVel.DBDaten(AppGlobals.FDB)

            ' This table is loaded only to receive new rows. They are all added in the loop and
            ' written by the single Speichern call after it.
            dba.HoleDaten(ResourceStrings.LookupString(102591), False, False)

            For i As Integer = 0 To selMitarbeiter.Count - 1
                Dim dbd As New lorreVel.DBDaten(AppGlobals.FDB)
                dbd.HoleDaten("SELECT Zuordnung.maverm_id " _
                               & "FROM Zuordnung " _
                               & "WHERE Zuordnung.mom_maverm_id = " & CInt(varID) & ResourceStrings.LookupString(102615) & CInt(selMitarbeiter(i)), True, False)
                ' Only a count of exactly 1 counts as existing. Zero, or a duplicate count of two
                ' or more, both lead to a new row. For example, with varID 12 and picks 5 and 7,
                ' where 5 already has one row, only 7 gets a new row and insertZuordnung(7, 12).
                If dbd.AnzahlZeilen = 1 Then
                    For j As Integer = 0 To NamesGrid.Rows.Count - 1
                        If String.Equals(NamesGrid.Rows(j).Cells(ResourceStrings.LookupString(14053)).Value.ToString, selMitarbeiter(i)) Then
                            NamesGrid.Rows(j).Visible = True
                            Exit For
                        End If
                    Next
                Else
                    Dim newrow As DataRow = dba.Tabelle.NewRow
                    newrow.Item(ResourceStrings.LookupString(102616)) = varID
                    newrow.Item(ResourceStrings.LookupString(81017)) = selMitarbeiter(i)
                    dba.Tabelle.Rows.Add(newrow)
                    insertZuordnung(CInt(selMitarbeiter(i)), CInt(varID))
                End If
            Next
            ' The batch is saved before the reload, so AmvAnzeigen shows the new rows. The reload
            ' also rebinds the grid, which discards the visibility changes made above.
            dba.Speichern("", Nothing)
            AmvAnzeigen()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' For each Massnahme row of Empfaenger, adds a Zuordnung row that pairs MaId with that row's
    ''' value unless one already exists. For example, values 30 and 31 where MaId already has 30
    ''' give one insert, for 31. An error stops the remaining values for this person, but the caller
    ''' goes on with the next person.
    ''' </summary>
    Private Sub insertZuordnung(MaId As Integer, Empfaenger As Integer)
        Try
            Dim dbMassnahme As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim dbMass_id As Integer
            Dim dbr As DataRow

            dbMassnahme.HoleDaten("SELECT MASSNAHME.mamaverm_id FROM Massnahme WHERE Massnahme.maverm_id = " & Empfaenger, True, False)

            Dim dbMitarbeiter As New lorreVel.DBDaten(AppGlobals.FDB)

            'für jede MA_Verm_ID aus maverm
            For Each row As DataRow In dbMassnahme.Tabelle.Rows
                dbMass_id = CInt(row.Item(ResourceStrings.LookupString(14062)).ToString)
                ' The same DBDaten object is reloaded on each pass. The new row is therefore added
                ' to the table that this lookup just fetched, and it is saved right away.
                dbMitarbeiter.HoleDaten("SELECT Zuordnung.mom_maverm_id FROM Zuordnung Where Zuordnung.vom_maverm_id = " & MaId & " AND Zuordnung." & ResourceStrings.LookupString(14062) & " = " & dbMass_id, True, False)

                If dbMitarbeiter.AnzahlZeilen = 0 Then
                    dbr = dbMitarbeiter.Tabelle.NewRow
                    dbr.Item("vom_maverm_id") = MaId
                    dbr.Item(ResourceStrings.LookupString(14062)) = dbMass_id
                    dbMitarbeiter.Tabelle.Rows.Add(dbr)
                    dbMitarbeiter.Speichern("", Nothing)
                End If
            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub btnDelClick(sender As Object, e As System.EventArgs) Handles DeleteButton.Click
        Try
            delzuordnung()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected assignments after a three-way choice. Answer False deletes only the
    ''' selected rows' entries for varID. Answer True also deletes, for each selected person, the
    ''' dependent rows that no other path still needs. Both paths reload the grid at the end.
    ''' </summary>
    Private Sub delzuordnung()
        Dim Answer As Boolean = False
        Dim vterm As String
        vterm = ResourceStrings.LookupString(102496)

        ' Nothing is asked or deleted without a selection in the grid.
        If NamesGrid.SelectedRows.Count = 0 Then
            MsgBox(ResourceStrings.LookupString(102504), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If
        If bVorsorge = True Then
            vterm = ResourceStrings.LookupString(102845)
        End If
        Dim frmAw As New lorreVel.frmAuswahl
        With frmAw
            .strHelp = Me.Name.ToString
            .Text = ResourceStrings.LookupString(102821)
            ' The prompt, button texts and tooltips are built around vterm, which bVorsorge
            ' switches.
            .lblAuswahl.Text = vterm & ResourceStrings.LookupString(102910) & vterm & ResourceStrings.LookupString(102699)
            .btn1.Text = ResourceStrings.LookupString(102724)
            .btn2.Text = ResourceStrings.LookupString(102729)
            If bVorsorge = True Then
                .btn2.Text = ResourceStrings.LookupString(104123)
            End If
            .strTool1 = ResourceStrings.LookupString(104109)
            .strTool2 = ResourceStrings.LookupString(104077) + vterm + ResourceStrings.LookupString(104151) + vterm + ResourceStrings.LookupString(103975)
            .btn1.Image = My.Resources.ViewImage.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
            .btn2.Image = My.Resources.ViewImage.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
            .btn3.Image = My.Resources.CloseButtonImage.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
            .ShowDialog()
        End With

        ' 0 and 1 pick the two delete modes, while 2 and 3 cancel. Any other value falls through
        ' with Answer still False and acts like 0.
        Select Case frmAw.iAuswahl
            Case 0
                Answer = False
            Case 1
                Answer = True
            Case 2, 3
                Exit Sub
        End Select

        Try
            If Answer = False Then
                'Zuordnung von einzelnen Mitarbeiter z.B. Amv_Maß nicht aufheben
                'für  NO nur gewählte(r) Mitarbeiter dieses AMVs zuordnung löschen
                If NamesGrid.SelectedRows.Count > 0 Then
                    Dim dba As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim sqlcmd As String
                    ' One statement covers every selected row. The ids are joined with the
                    ' separator from resource 19217, the trailing separator is cut off, and the
                    ' closing text from 54824 is appended.
                    sqlcmd = ResourceStrings.LookupString(104055) & CInt(varID) & ResourceStrings.LookupString(104016)
                    For i As Integer = 0 To NamesGrid.SelectedRows.Count - 1
                        sqlcmd = sqlcmd & CInt(NamesGrid.SelectedRows.Item(i).Cells(ResourceStrings.LookupString(81017)).Value) & ResourceStrings.LookupString(19217)
                    Next i

                    ' Cutting exactly one character assumes the 19217 separator is a single
                    ' character. For example, "5<sep>7<sep>" becomes "5<sep>7".
                    sqlcmd = sqlcmd.Substring(0, sqlcmd.Length - 1)
                    sqlcmd = sqlcmd & ResourceStrings.LookupString(54824)
                    dba.pfcSqlCmd(sqlcmd, False)
                End If
            Else
                'für  Yes nur gewählte(r) Mitarbeiter eines AMVs zuordnung aufheben
                'Zuordnung von allen Mitarbeiter z.B. Amv_Maß  aufheben
                'für  Yes nun loop durch alle Verantwortliche des AMVs
                Dim dba As New lorreVel.DBDaten(AppGlobals.FDB)
                Dim sqlcmd As String
                Dim intMaverId As Integer
                ' Same list pattern as the other branch, but it uses the column 14053 ids, and the
                ' statement runs only after the per-person cleanup below.
                sqlcmd = ResourceStrings.LookupString(104015) & CInt(varID) & ResourceStrings.LookupString(104016)
                For i As Integer = 0 To NamesGrid.SelectedRows.Count - 1
                    intMaverId = CInt(NamesGrid.SelectedRows.Item(i).Cells(ResourceStrings.LookupString(14053)).Value.ToString)
                    sqlcmd = sqlcmd & intMaverId & ResourceStrings.LookupString(19217)
                    'Zuordnung aller MA des gewählten Mitarbeiters
                    Dim dbVerantw As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim sqlmaverm As String
                    ' The rows linked to this person and varID give the keys, from column 110020,
                    ' for a second lookup. Its column 14062 values, in liMaVerm, are the ones the
                    ' cleanup must keep.
                    sqlmaverm = ResourceStrings.LookupString(104360) & intMaverId & ResourceStrings.LookupString(104445) & CInt(varID)
                    dbVerantw.HoleDaten(sqlmaverm, True, False)
                    'loop durch Mitarbeiter, um MaVerm_ID zu bekommen
                    Dim liMaVerm As New List(Of Integer)
                    ' With no linked rows, liMaVerm stays empty, so every row of the varID lookup
                    ' below becomes a candidate for removal.
                    If dbVerantw.AnzahlZeilen > 0 Then
                        Dim dbAllAMVeMitarbeiter As New lorreVel.DBDaten(AppGlobals.FDB)
                        Dim sqlAllAMVeMitarbeiter As String
                        sqlAllAMVeMitarbeiter = ResourceStrings.LookupString(104431)
                        For Each rowVerant As DataRow In dbVerantw.Tabelle.Rows
                            sqlAllAMVeMitarbeiter = sqlAllAMVeMitarbeiter & rowVerant.Item(ResourceStrings.LookupString(110020)).ToString & ResourceStrings.LookupString(19217)
                        Next
                        sqlAllAMVeMitarbeiter = sqlAllAMVeMitarbeiter.Substring(0, sqlAllAMVeMitarbeiter.Length - 1)
                        sqlAllAMVeMitarbeiter = sqlAllAMVeMitarbeiter & ResourceStrings.LookupString(54824)

                        dbAllAMVeMitarbeiter.HoleDaten(sqlAllAMVeMitarbeiter, True, False)

                        For Each rowMitarbeiter As DataRow In dbAllAMVeMitarbeiter.Tabelle.Rows
                            liMaVerm.Add(CInt(rowMitarbeiter.Item(ResourceStrings.LookupString(14062)).ToString))
                        Next

                    End If

                    Dim dbMassZuordnungMitarbeiter As New lorreVel.DBDaten(AppGlobals.FDB)
                    dbMassZuordnungMitarbeiter.HoleDaten(ResourceStrings.LookupString(104242) & CInt(varID), True, False)

                    Dim dbMitarbeiterAMMassZuordnung As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim dbOrph As New lorreVel.DBDaten(AppGlobals.FDB)

                    Dim bolzurloeschen As Boolean = False
                    Dim sqlzurloeschen As String
                    sqlzurloeschen = ResourceStrings.LookupString(104199) & intMaverId & ResourceStrings.LookupString(104279)
                    For Each rowMAssignment As DataRow In dbMassZuordnungMitarbeiter.Tabelle.Rows
                        ' A row is removed only if its value is not in liMaVerm, the 104263 lookup
                        ' finds an id for it, and the check on that id returns no rows. If either
                        ' lookup comes back empty, the row is kept.
                        If liMaVerm.Contains(CInt(rowMAssignment.Item(ResourceStrings.LookupString(14062)).ToString)) = False Then
                            'Make Select for Massnahme_emp_table
                            Dim intMassid As Integer
                            Dim sqlcmdMassid As String
                            sqlcmdMassid = ResourceStrings.LookupString(104263) & intMaverId & ResourceStrings.LookupString(14067) & CInt(rowMAssignment.Item(ResourceStrings.LookupString(14062)).ToString)

                            Dim dbMassid As New lorreVel.DBDaten(AppGlobals.FDB)
                            dbMassid.HoleDaten(sqlcmdMassid, True, False)
                            If dbMassid.Tabelle.Rows.Count > 0 Then
                                intMassid = CInt(dbMassid.Tabelle.Rows(0).Item(ResourceStrings.LookupString(14056)).ToString)
                                dbOrph.HoleDaten(ResourceStrings.LookupString(103581) & intMassid, True, False)
                                If dbOrph.Tabelle.Rows.Count = 0 Then
                                    sqlzurloeschen = sqlzurloeschen & rowMAssignment.Item(ResourceStrings.LookupString(14062)).ToString & ResourceStrings.LookupString(19217)
                                    bolzurloeschen = True
                                End If
                            End If
                        End If
                    Next rowMAssignment

                    ' The statement runs only when at least one row was collected. Otherwise the
                    ' trim would cut into the fixed prefix.
                    If bolzurloeschen = True Then
                        sqlzurloeschen = sqlzurloeschen.Substring(0, sqlzurloeschen.Length - 1)
                        sqlzurloeschen = sqlzurloeschen & ResourceStrings.LookupString(54824)
                        dbMitarbeiterAMMassZuordnung.pfcSqlCmd(sqlzurloeschen, False)

                    End If
                Next i

                ' The main statement runs once, after all the per-person lookups above have been
                ' made.
                sqlcmd = sqlcmd.Substring(0, sqlcmd.Length - 1)
                sqlcmd = sqlcmd & ResourceStrings.LookupString(54824)
                dba.pfcSqlCmd(sqlcmd, False)

            End If

            'Zugeordnete MA neu laden'wenn nötig(z.B.nur teile gebunden)
            AmvAnzeigen()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows the help film stored under the form's name.
    ''' </summary>
    Private Sub frmAmvMaZuordng_Film(sender As Object, e As EventArgs)
        lorreVel.Hilfe.showFilm(Me.Name.ToString)
    End Sub

#Region "DataGridView Methoden"
    ''' <summary>
    ''' A header click re-sorts the rows, so the selection is cleared and rebuilt by matching each
    ''' row's column-0 id against liZeilenselected.
    ''' </summary>
    Private Sub NamesGrid_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) _
        Handles NamesGrid.ColumnHeaderMouseClick
        Try

            For index As Integer = 0 To NamesGrid.Rows.Count - 1
                If NamesGrid.Rows(index).Selected = True Then
                    NamesGrid.Rows(index).Selected = False
                End If
            Next
            ' Debug.Print only writes output in debug builds.
            Debug.Print(ResourceStrings.LookupString(103663) & liZeilenselected.Count)
            If NamesGrid.Rows.Count > 0 And liZeilenselected.Count > 0 Then
                For i As Integer = 0 To NamesGrid.Rows.Count - 1
                    If liZeilenselected.Contains(CInt(NamesGrid.Rows(i).Cells(0).Value.ToString)) Then
                        NamesGrid.Rows(i).Selected = True
                    End If

                Next
            End If


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    Private Sub NamesGrid_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NamesGrid.MouseDown
        Try
            'Der hitindex der zeilen
            Dim hti As Integer = NamesGrid.HitTest(e.X, e.Y).RowIndex

            'Range checking
            If hti < 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' The saved ids are rebuilt after every mouse release. A selection changed only with the
    ''' keyboard is not recorded until the next mouse up.
    ''' </summary>
    Private Sub NamesGrid_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NamesGrid.MouseUp
        Try
            With liZeilenselected
                .Clear()

                For index As Integer = 0 To NamesGrid.Rows.Count - 1
                    If NamesGrid.Rows(index).Selected = True Then
                        liZeilenselected.Add(CInt(NamesGrid.Rows(index).Cells(0).Value.ToString))
                    End If
                Next


            End With


        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
#End Region


#Region "Buttons"
    ''' <summary>
    ''' Delete needs at least one row and an access level of exactly 2. The call comes right after
    ''' SetControlsEnabled(True), which would otherwise leave Delete enabled at level 1 or with an
    ''' empty grid.
    ''' </summary>
    Private Sub btnButtonsEnabled()
        'buttons enabled/disabled setzen
        If (NamesGrid.Rows.Count > 0 And intTab = 2) Then
            With DeleteButton
                .Enabled = True
            End With
        Else
            DeleteButton.Enabled = False
        End If
    End Sub
#End Region

    Private Sub btnDokumente_Click(sender As Object, e As System.EventArgs) Handles DocumentsButton.Click

    End Sub
End Class
