' Handles the events of a record-editing form. Edits to its text boxes, check boxes and combo box
' set a dirty flag on TwoButtonsControl, but only while _isLoading is False, and Schliessen checks
' that flag to decide whether to call SaveEntry before closing. The first two text boxes also get
' the mandatory-field color while empty and feed the title label. Unchecking FirstCheckBox runs
' two database queries and up to two confirmation prompts, and may then clear a column that refers
' to this record's ID. Three print buttons each build a list of report variable names and one or
' more named DataTable column layouts through ByRef helpers, then pass both to
' clsBerichteKreieren.DesignMitTable; the full report relies on the shared field _intValue13 to
' name its seven indexed tables.
Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a text from two columns of the first row of _dbData.Tabelle, so that table must hold
    ''' at least one row. If the first value is empty, "" is returned at once. If the second value
    ''' is empty, the partial text is thrown away and "" is returned as well. Only when both are
    ''' filled is the result prefix, first value, separator, second value and suffix; for values "A"
    ''' and "B" it is LookupString(342259) &amp; "A" &amp; LookupString(342256) &amp; "B" &amp;
    ''' LookupString(54824).
    ''' </summary>
    Private Function BuildLocationText() As String
        Dim A As String = ""
        Try
            If _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14774)).ToString <> "" Then
                A = ResourceStrings.LookupString(342259) & _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14774)).ToString
            Else
                Return ""
            End If

            If _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14400)).ToString <> "" Then
                A &= ResourceStrings.LookupString(342256) & _dbData.Tabelle.Rows(0)(ResourceStrings.LookupString(14400)).ToString & ResourceStrings.LookupString(54824)
            Else
                A = ""
            End If
        Catch ex As Exception
            ' On any exception the error is reported through jvErr, and the text built so far,
            ' possibly "", is returned.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return A

    End Function

    ''' <summary>
    ''' Opens the document dialog for this record. A record without ObjID must be saved first:
    ''' answering No, or a SaveEntry that returns False, ends the handler without opening anything.
    ''' </summary>
    Private Sub OpenDocumentsClick(e As Object, a As System.EventArgs) _
                                   Handles DragDropButton.Click
        If ObjID Is Nothing Then
            Dim Antwort As MsgBoxResult = MsgBox(ResourceStrings.LookupString(342266), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
            If Antwort = MsgBoxResult.No Then Exit Sub
            If SaveEntry() = False Then Exit Sub
        End If
        ' Integer.Parse throws unless ObjID holds a numeric string at this point, so this step
        ' depends on the branch above having left ObjID set.
        Dim Bezeichnung As String = DatabaseMaintenance.GetDisplayLabel(Integer.Parse(ObjID))
        ' Using disposes the dialog once it closes. Its table name, record number, access level
        ' and caption text are all set before ShowDialog blocks.
        Using frmDoku As New frmDokuVerwaltung
        With frmDoku
            .Tabelle = ResourceStrings.LookupString(80338)
            .ExtNr = ObjID
            frmDoku.PrmSt = _accessLevel
            .Aufruftext = ResourceStrings.LookupString(342022) & Bezeichnung & ResourceStrings.LookupString(14645)
            FadeEffect.BeginFadeIn(Me, False)
            .ShowDialog()
            ' Runs only after the modal dialog has returned, so the button text reflects whatever
            ' was changed inside it. The fade started before ShowDialog is paired with the
            ' fade-out that follows.
            ApplyDocButtonText()
            FadeEffect.BeginFadeOut(Me)
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Closes the form with DialogResult.OK and saves first only when the dirty flag is set. If
    ''' that save fails, the method returns early and the form stays open with its edits intact.
    ''' </summary>
    Public Sub Schliessen()
        If Me.TwoButtonsControl.HasChanged Then
            If SaveEntry() = False Then Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Reloads the form through UpdateForm(Nothing) and clears the dirty flag only afterwards. Any
    ''' flag set by change events during the reload is discarded, so the form counts as unchanged.
    ''' </summary>
    Public Sub AlteWerteSetzen()
        UpdateForm(Nothing)
        Me.TwoButtonsControl.HasChanged = False
    End Sub

    ''' <summary>
    ''' Colors the first and second text boxes with the mandatory-field color while empty and white
    ''' otherwise. It then rebuilds the title from the second text, a separator and the first text,
    ''' passing 40 to setText.
    ''' </summary>
    Private Sub UpdateFieldColors()
        If Me.SecondTextBox.Text = "" Then
            Me.SecondTextBox.BackColor = lorreVel.modShared.colMndFld
        Else
            Me.SecondTextBox.BackColor = Color.White
        End If
        If Me.FirstTextBox.Text = "" Then
            Me.FirstTextBox.BackColor = lorreVel.modShared.colMndFld
        Else
            Me.FirstTextBox.BackColor = Color.White
        End If

        Me.TitleLabel.setText(Me.SecondTextBox.Text & ResourceStrings.LookupString(29325) & Me.FirstTextBox.Text, 40)
    End Sub

    Private Sub MarkDirtyAfterEdit1(e As Object, a As System.EventArgs) _
                                    Handles FirstTextBox.TextChanged

        ' This handler and every other MarkDirtyAfterEdit handler set the flag only when
        ' _isLoading is False, so values filled in by code do not count as user edits.
        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True
        ' Called outside the _isLoading check, so the colors and title also follow values loaded
        ' by code, not just typed ones.
        UpdateFieldColors()

    End Sub

    Private Sub MarkDirtyAfterEdit2(e As Object, a As System.EventArgs) _
                                    Handles SecondTextBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True
        UpdateFieldColors()

    End Sub

    Private Sub MarkDirtyAfterEdit3(e As Object, a As System.EventArgs) _
                                    Handles SeventhTextBox.TextChanged

        ' Only the first two text boxes recolor and retitle; this and the remaining text handlers
        ' just set the dirty flag.
        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub MarkDirtyAfterEdit4(e As Object, a As System.EventArgs) _
                                    Handles EighthTextBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    ''' <summary>
    ''' Runs on a click of FirstCheckBox. When the click has cleared the box on a record that has an
    ''' ObjID, it checks whether the first row of a lookup query points at this record and, after
    ''' confirmations, clears that reference. Declining any prompt re-ticks the box and leaves
    ''' without marking the form dirty.
    ''' </summary>
    Private Sub CheckAssignmentConflict(e As Object, a As System.EventArgs) _
                                        Handles FirstCheckBox.Click
        Dim zeile As DataRow
        Dim doCl As Boolean = False
        Dim tmpds As lorreVel.DBDaten
        Dim tmpdsPruef As lorreVel.DBDaten
        ' Ticking the box, or clicking on a record without ObjID, skips all queries and goes
        ' straight to setting the dirty flag.
        If Me.FirstCheckBox.Checked = False And Me.ObjID <> Nothing Then
            tmpds = New lorreVel.DBDaten(AppGlobals.FDB)
            tmpds.HoleDaten(ResourceStrings.LookupString(43247), True, False)
            zeile = tmpds.Tabelle.Rows(0)
            ' A DBNull value is skipped here because Integer.Parse on its ToString text would
            ' throw.
            If Not zeile(ResourceStrings.LookupString(34668)) Is System.DBNull.Value Then
                If Integer.Parse(zeile(ResourceStrings.LookupString(34668)).ToString) = Integer.Parse(ObjID) Then
                    ' On Yes the clearing is only scheduled in doCl. On No, the single-line Else
                    ' both re-ticks the box and exits, because the colon joins the two statements
                    ' into one Else part.
                    If MsgBox(ResourceStrings.LookupString(342133), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.Yes Then doCl = True Else Me.FirstCheckBox.Checked = True : Exit Sub
                End If
            End If
            tmpdsPruef = New lorreVel.DBDaten(AppGlobals.FDB)
            ' The second query is built from the record's numeric ID and a literal 1. The column
            ' read below from its first row is parsed as an integer and compared with 0.
            tmpdsPruef.HoleDaten(ResourceStrings.LookupString(342272) & Integer.Parse(ObjID).ToString & ResourceStrings.LookupString(47677) & 1, True, False)
            ' A value of 0 triggers an extra confirmation; answering No re-ticks the box and exits
            ' before anything is written.
            If Integer.Parse(tmpdsPruef.Tabelle.Rows(0)(ResourceStrings.LookupString(343736)).ToString) = 0 Then
                If MsgBox(ResourceStrings.LookupString(343722), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                    Me.FirstCheckBox.Checked = True
                    Exit Sub
                End If
            End If
            ' The write happens only after both prompts have been passed. Declining the second
            ' prompt therefore leaves the stored reference untouched, even if the first was
            ' accepted.
            If doCl = True Then
                tmpds.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)) = System.DBNull.Value
                tmpds.Speichern("", Nothing)
            End If
        End If

        ' No _isLoading check here. The line is reached when the box was ticked, when there is no
        ' ObjID, or after every prompt was accepted.
        Me.TwoButtonsControl.HasChanged = True
    End Sub

    Private Sub MarkDirtyAfterEdit5(e As Object, a As System.EventArgs) _
                                    Handles SecondCheckBox.Click

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub MarkDirtyAfterEdit6(e As Object, a As System.EventArgs) _
                                    Handles FourthTextBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub MarkDirtyAfterEdit7(e As Object, a As System.EventArgs) _
                                    Handles FifthTextBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub MarkDirtyAfterEdit8(e As Object, a As System.EventArgs) _
                                    Handles SixthTextBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub MarkDirtyAfterEdit9(e As Object, a As System.EventArgs) _
                                    Handles ThirdTextBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub MarkDirtyAfterEdit10(e As Object, a As System.EventArgs) _
                                     Handles KeyNavigationTextBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    ''' <summary>
    ''' Builds the short report from seven variable names and the single column layout made by
    ''' FillSummaryTable, passed together to DesignMitTable.
    ''' </summary>
    Private Sub PrintStaffReport(e As Object, a As System.EventArgs) _
                                 Handles PrintStaffReportButton.Click

        Try
            Dim reportvarDict As New List(Of String)
            Dim varList As clsBerichteKreieren
            Dim TabelleX As New List(Of DataTable)
            Dim tableMitarbeiter As DataTable = Nothing
            varList = New clsBerichteKreieren

            reportvarDict.Add(ResourceStrings.LookupString(15947))
            reportvarDict.Add(ResourceStrings.LookupString(16309))
            reportvarDict.Add(ResourceStrings.LookupString(16319))
            reportvarDict.Add(ResourceStrings.LookupString(16294))
            reportvarDict.Add(ResourceStrings.LookupString(102389))
            reportvarDict.Add(ResourceStrings.LookupString(257697))
            reportvarDict.Add(ResourceStrings.LookupString(102398))
            ' FillSummaryTable catches its own errors, so a failure there does not stop this
            ' handler. The list then receives whatever the ByRef variable holds, which is Nothing
            ' if the table was never created.
            FillSummaryTable(tableMitarbeiter)
            TabelleX.Add(tableMitarbeiter)
            varList.DesignMitTable(TabelleX, reportvarDict, "", ResourceStrings.LookupString(29313))
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub

    ''' <summary>
    ''' Builds the detailed report from 22 variable names and two column layouts.
    ''' </summary>
    Private Sub PrintDetailedReport(e As Object, a As System.EventArgs) _
                                    Handles PrintDetailedReportButton.Click
        Try
            Dim reportvarDict As New List(Of String)
            Dim varList As clsBerichteKreieren
            Dim TabelleX As New List(Of DataTable)
            Dim tableMitarbeiter As DataTable = Nothing
            Dim tableMitarbeiter2 As DataTable = Nothing
            varList = New clsBerichteKreieren

            reportvarDict.Add(ResourceStrings.LookupString(15947))
            reportvarDict.Add(ResourceStrings.LookupString(16309))
            reportvarDict.Add(ResourceStrings.LookupString(16319))
            reportvarDict.Add(ResourceStrings.LookupString(16294))
            reportvarDict.Add(ResourceStrings.LookupString(102389))
            reportvarDict.Add(ResourceStrings.LookupString(101980))
            reportvarDict.Add(ResourceStrings.LookupString(102398))
            reportvarDict.Add(ResourceStrings.LookupString(102353))
            reportvarDict.Add(ResourceStrings.LookupString(102340))
            reportvarDict.Add(ResourceStrings.LookupString(101895))
            reportvarDict.Add(ResourceStrings.LookupString(13887))
            reportvarDict.Add(ResourceStrings.LookupString(34072))
            reportvarDict.Add(ResourceStrings.LookupString(101291))
            reportvarDict.Add(ResourceStrings.LookupString(54285))
            reportvarDict.Add(ResourceStrings.LookupString(100702))
            reportvarDict.Add(ResourceStrings.LookupString(100672))
            reportvarDict.Add(ResourceStrings.LookupString(75749))
            reportvarDict.Add(ResourceStrings.LookupString(102069))
            reportvarDict.Add(ResourceStrings.LookupString(13638))
            reportvarDict.Add(ResourceStrings.LookupString(41104))
            reportvarDict.Add(ResourceStrings.LookupString(16351))
            reportvarDict.Add(ResourceStrings.LookupString(102276))

            ' The simple table comes first and the basic table second, each with its own fixed
            ' name.
            CreateSimpleTable(tableMitarbeiter)
            ' Neither table helper catches errors, so an exception in either one jumps to the
            ' Catch below and DesignMitTable is never reached.
            CreateBasicTable(tableMitarbeiter2)

            TabelleX.Add(tableMitarbeiter)
            TabelleX.Add(tableMitarbeiter2)
            varList.DesignMitTable(TabelleX, reportvarDict, "", ResourceStrings.LookupString(29313))
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the caller's variable with a new named table of seven columns, all of the one type
    ''' that Type.GetType resolves from a lookup string. ByRef is what lets the caller see the new
    ''' table, whose variable starts as Nothing. Only the layout is defined; no rows are added.
    ''' </summary>
    Private Sub FillSummaryTable(ByRef AnsprechpTable As DataTable)
        Try
            AnsprechpTable = New DataTable(ResourceStrings.LookupString(3309))
            Dim Spalte As DataColumn = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))
            Spalte = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(13887), Type.GetType(ResourceStrings.LookupString(16149)))
            Spalte = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(268270), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(344057), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(344045), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(344030), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(344006), Type.GetType(ResourceStrings.LookupString(16149)))
        Catch ex As Exception
            ' Errors are reported here and swallowed, so the calling handler carries on.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the full report from 164 variable names and ten column layouts, all in a fixed order.
    ''' </summary>
    Private Sub BuildFullReport(e As Object, a As System.EventArgs) _
                                Handles FullReportButton.Click

        Dim T1 As DataTable = Nothing
        Dim T2 As DataTable = Nothing
        Dim T3 As DataTable = Nothing
        Dim T4 As DataTable = Nothing
        Dim T5 As DataTable = Nothing
        Dim T6 As DataTable = Nothing
        Dim T7 As DataTable = Nothing
        Dim tab8 As DataTable = Nothing
        Dim tab9 As DataTable = Nothing
        Dim T10 As DataTable = Nothing

        Dim reportvarDict As New List(Of String)
        Try
            Dim varList As clsBerichteKreieren
            Dim TabelleX As New List(Of DataTable)
            varList = New clsBerichteKreieren
            reportvarDict.Add(ResourceStrings.LookupString(15947))
            reportvarDict.Add(ResourceStrings.LookupString(16309))
            reportvarDict.Add(ResourceStrings.LookupString(16319))
            reportvarDict.Add(ResourceStrings.LookupString(16294))
            reportvarDict.Add(ResourceStrings.LookupString(342702))
            ' Each of the 16 passes adds three names with the pass number appended, 48 names in
            ' all; the first is LookupString(341462) & "1".
            For Num = 1 To 16
                reportvarDict.Add(ResourceStrings.LookupString(341462) & Num)
                reportvarDict.Add(ResourceStrings.LookupString(341468) & Num)
                reportvarDict.Add(ResourceStrings.LookupString(341441) & Num)
            Next
            reportvarDict.Add(ResourceStrings.LookupString(341289))
            ' The count so far is 5 + 48 + 2 = 55; the loop below adds four numbered names and the
            ' next six lines bring it to 65.
            reportvarDict.Add(ResourceStrings.LookupString(32975))
            For Num = 1 To 4
                reportvarDict.Add(ResourceStrings.LookupString(342734) & Num)
            Next
            reportvarDict.Add(ResourceStrings.LookupString(32976))
            reportvarDict.Add(ResourceStrings.LookupString(32817))
            reportvarDict.Add(ResourceStrings.LookupString(342686))
            reportvarDict.Add(ResourceStrings.LookupString(344013))
            reportvarDict.Add(ResourceStrings.LookupString(343847))
            reportvarDict.Add(ResourceStrings.LookupString(49495))

            ' 32 passes of two names each add 64 names, bringing the total to 129.
            For Num = 1 To 32
                reportvarDict.Add(ResourceStrings.LookupString(343001) & Num.ToString)
                reportvarDict.Add(ResourceStrings.LookupString(342976) & Num.ToString)
            Next
            ' Seven groups of five names add 35 more, for 164 in all. Each name is the prefix
            ' LookupString(152891), the group number 1 to 7 and a suffix; CreateIndexedTable names
            ' its tables with the same prefix and the same numbers 1 to 7.
            For Num = 1 To 7
                reportvarDict.Add(ResourceStrings.LookupString(152891) & Num & ResourceStrings.LookupString(341368))
                reportvarDict.Add(ResourceStrings.LookupString(152891) & Num & ResourceStrings.LookupString(341326))
                reportvarDict.Add(ResourceStrings.LookupString(152891) & Num & ResourceStrings.LookupString(341332))
                reportvarDict.Add(ResourceStrings.LookupString(152891) & Num & ResourceStrings.LookupString(341358))
                reportvarDict.Add(ResourceStrings.LookupString(152891) & Num & ResourceStrings.LookupString(32980))
            Next

            ' Both helpers catch their own errors, so a failure leaves Nothing or a partly built
            ' table in T1 or T2 and the handler continues.
            CreateMainTable(T1)
            CreateSecondTable(T2)
            TabelleX.Add(T1)
            TabelleX.Add(T2)

            ' _intValue13 is the only input CreateIndexedTable uses besides its ByRef target, so
            ' it must be set right before each call. The seven calls produce tables numbered 1 to
            ' 7, and the field is left at 7 afterwards.
            _intValue13 = 1
            CreateIndexedTable(T3)
            _intValue13 = 2
            CreateIndexedTable(T4)
            _intValue13 = 3
            CreateIndexedTable(T5)
            _intValue13 = 4
            CreateIndexedTable(T6)
            _intValue13 = 5
            CreateIndexedTable(T7)
            _intValue13 = 6
            CreateIndexedTable(tab8)
            _intValue13 = 7
            CreateIndexedTable(tab9)

            ' The final list holds ten tables in this order: main, second, indexed 1 to 7, then
            ' last.
            TabelleX.Add(T3)
            TabelleX.Add(T4)
            TabelleX.Add(T5)
            TabelleX.Add(T6)
            TabelleX.Add(T7)
            TabelleX.Add(tab8)
            TabelleX.Add(tab9)

            ' CreateLastTable has no Try of its own, so an exception there is caught by this
            ' handler and the report is abandoned.
            CreateLastTable(T10)
            TabelleX.Add(T10)
            varList.DesignMitTable(TabelleX, reportvarDict, "", ResourceStrings.LookupString(29313))
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Builds the main layout with eighteen columns of the shared type; its first two column names
    ''' also head CreateSecondTable.
    ''' </summary>
    Private Sub CreateMainTable(ByRef AnsprechpTable As DataTable)
        Try
            AnsprechpTable = New DataTable(ResourceStrings.LookupString(343838))
            Dim Spalte As DataColumn = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(235460), Type.GetType(ResourceStrings.LookupString(16149)))
            Spalte = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(342831), Type.GetType(ResourceStrings.LookupString(16149)))
            Spalte = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(203988), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343809), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(204082), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343822), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343819), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343816), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343925), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(197153), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(204119), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(197147), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343922), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343934), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343930), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343910), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343906), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343918), Type.GetType(ResourceStrings.LookupString(16149)))
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a second eighteen-column layout that starts with the same two column names as
    ''' CreateMainTable, followed by sixteen others.
    ''' </summary>
    Private Sub CreateSecondTable(ByRef AnsprechpTable As DataTable)
        Try
            AnsprechpTable = New DataTable(ResourceStrings.LookupString(343914))
            Dim Spalte As DataColumn = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(235460), Type.GetType(ResourceStrings.LookupString(16149)))
            Spalte = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(342831), Type.GetType(ResourceStrings.LookupString(16149)))
            Spalte = AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343901), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343897), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343877), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343873), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343885), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343881), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343221), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343217), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343229), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343225), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343205), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343201), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343213), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343209), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343189), Type.GetType(ResourceStrings.LookupString(16149)))
            AnsprechpTable.Columns.Add(ResourceStrings.LookupString(343185), Type.GetType(ResourceStrings.LookupString(16149)))
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Builds a seven-column layout. It has no Try, so any exception propagates to the calling
    ''' handler.
    ''' </summary>
    Private Sub CreateLastTable(ByRef Ansprechp _
                                    As DataTable)
        Ansprechp = New DataTable(ResourceStrings.LookupString(343197))
        Dim Spalte As DataColumn = Ansprechp.Columns.Add(ResourceStrings.LookupString(12573), Type.GetType(ResourceStrings.LookupString(16149)))
        Spalte = Ansprechp.Columns.Add(ResourceStrings.LookupString(80151), Type.GetType(ResourceStrings.LookupString(16149)))
        Spalte = Ansprechp.Columns.Add(ResourceStrings.LookupString(80200), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(12610), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(343174), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(46883), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(343169), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Names the table from the prefix plus the current _intValue13, so with _intValue13 = 3 the
    ''' name is LookupString(152891) &amp; "3". Its five columns end with the same column name that
    ''' FillSummaryTable uses first.
    ''' </summary>
    Private Sub CreateIndexedTable(ByRef Ansprechp _
                                    As DataTable)
        Ansprechp = New DataTable(ResourceStrings.LookupString(152891) & _intValue13)
        Dim Spalte As DataColumn = Ansprechp.Columns.Add(ResourceStrings.LookupString(152957), Type.GetType(ResourceStrings.LookupString(16149)))
        Spalte = Ansprechp.Columns.Add(ResourceStrings.LookupString(152926), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(152902), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(152910), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Builds a four-column layout whose last two column names also appear in CreateBasicTable, and
    ''' whose first name is shared with CreateLastTable.
    ''' </summary>
    Private Sub CreateSimpleTable(ByRef Ansprechp _
                                    As DataTable)
        Ansprechp = New DataTable(ResourceStrings.LookupString(160586))
        Dim Spalte As DataColumn = Ansprechp.Columns.Add(ResourceStrings.LookupString(12610), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(34072), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(102204), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Builds a four-column layout; like the other helpers without a Try, its exceptions reach
    ''' PrintDetailedReport's Catch.
    ''' </summary>
    Private Sub CreateBasicTable(ByRef Ansprechp _
                                    As DataTable)
        Ansprechp = New DataTable(ResourceStrings.LookupString(159931))
        Dim Spalte As DataColumn = Ansprechp.Columns.Add(ResourceStrings.LookupString(102496), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(102204), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(102165), Type.GetType(ResourceStrings.LookupString(16149)))
        Ansprechp.Columns.Add(ResourceStrings.LookupString(16143), Type.GetType(ResourceStrings.LookupString(16149)))
    End Sub

    ''' <summary>
    ''' Typed text and a list selection on ItemComboBox both mark the form dirty, through this
    ''' handler and the next.
    ''' </summary>
    Private Sub MarkDirtyAfterEdit11(e As Object, a As System.EventArgs) _
                                     Handles ItemComboBox.TextChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub MarkDirtyAfterEdit12(e As Object, a As System.EventArgs) _
                                     Handles ItemComboBox.SelectedIndexChanged

        If Me._isLoading = False Then Me.TwoButtonsControl.HasChanged = True

    End Sub

    Private Sub ValidateRequiredField(e As Object, a As System.EventArgs) _
                                      Handles ItemComboBox.Leave
        ' Checks the combo box when focus leaves it, handing the control and a lookup string to
        ' DatabaseUpdater.IsComboSelectionValid.
        DatabaseUpdater.IsComboSelectionValid(Me.ItemComboBox, ResourceStrings.LookupString(343177))
    End Sub

    ''' <summary>
    ''' Each Validating handler passes only its own text box to DatabaseUpdater.ValidateField. The
    ''' CancelEventArgs is not touched here, so these handlers themselves never cancel the focus
    ''' change.
    ''' </summary>
    Private Sub ValidateGField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles FirstTextBox.Validating
        DatabaseUpdater.ValidateField(Me.FirstTextBox)
    End Sub

    Private Sub ValidateHField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles SecondTextBox.Validating
        DatabaseUpdater.ValidateField(Me.SecondTextBox)
    End Sub

    Private Sub ValidateNField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles SeventhTextBox.Validating
        DatabaseUpdater.ValidateField(Me.SeventhTextBox)
    End Sub

    Private Sub ValidateJField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles FourthTextBox.Validating
        DatabaseUpdater.ValidateField(Me.FourthTextBox)
    End Sub

    Private Sub ValidateKField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles FifthTextBox.Validating
        DatabaseUpdater.ValidateField(Me.FifthTextBox)
    End Sub

    Private Sub ValidateLField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles SixthTextBox.Validating
        DatabaseUpdater.ValidateField(Me.SixthTextBox)
    End Sub

    Private Sub ValidateIField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles ThirdTextBox.Validating
        DatabaseUpdater.ValidateField(Me.ThirdTextBox)
    End Sub

    Private Sub ValidateMField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles KeyNavigationTextBox.Validating
        DatabaseUpdater.ValidateField(Me.KeyNavigationTextBox)
    End Sub

    Private Sub ValidatePField(e As Object, a As System.ComponentModel.CancelEventArgs) _
                               Handles EighthTextBox.Validating
        DatabaseUpdater.ValidateField(Me.EighthTextBox)
    End Sub

End Class
