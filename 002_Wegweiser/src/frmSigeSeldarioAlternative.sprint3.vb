Imports lorreVel

''' <summary>
''' Sprint 3: the members of the schedule that the start window and the form's own pieces call and
''' nobody defined, written from their callers: the whole load (Allesladen), the markers of the rows
''' (VerknPunkteLaden, KPunkteAnzeigen), the second checkbox of a trade row and the release of a
''' pressed bar.
''' </summary>
Partial Class frmSigeSeldarioAlternative

    ''' <summary>
    ''' Loads the whole plan anew: one row per Gantt trade of the plan (in the order they were
    ''' created), the empty row for a new trade below them, the bars of every row, then redraws.
    ''' </summary>
    Public Sub Allesladen()
        Try
            ' The rows shown so far go, with their bars, markers and dividers.
            For Each de In Groups
                For Each lt In de.entries
                    PanelTimeline.Controls.Remove(lt.label)
                Next
                ContentPanel.Controls.Remove(de.numberLabel)
                ContentPanel.Controls.Remove(de.headerLabel)
                ContentPanel.Controls.Remove(de.deleteButton)
                ContentPanel.Controls.Remove(de.upButton)
                ContentPanel.Controls.Remove(de.downButton)
                ContentPanel.Controls.Remove(de.optionPanel1)
                ContentPanel.Controls.Remove(de.optionPanel2)
            Next
            Groups.Clear()
            For Each ma In ScheduleGroups
                PanelTimeline.Controls.Remove(ma.markerLabel)
            Next
            ScheduleGroups.Clear()
            While ViewOffset > 0
                ViewOffset -= 1
                HeaderLines(ViewOffset).MeinFinalize()
            End While

            Dim gewerke As DataTable = StammdatenZugriff.Abfrage("SELECT * FROM GaebGewerke WHERE ProjektIndex = @p0 AND Gantt = 1 ORDER BY Verknuepfung", ConstructionId)
            For Each zeile As DataRow In gewerke.Rows
                AppendRow()
                Dim de As ActivityRow = Groups(Groups.Count - 1)
                Dim nummer As String = zeile("Nummer").ToString
                de.rowId = zeile("Verknuepfung").ToString
                ' The name is set without the TextChanged handler, which would take it for a new trade.
                RemoveHandler de.headerLabel.TextChanged, AddressOf HandleComboTextChanged
                de.headerLabel.Text = zeile(ResourceStrings.LookupString(37072)).ToString
                de.headerLabel.Name = "txbBezeichnung" & nummer
                AddHandler de.headerLabel.TextChanged, AddressOf HandleComboTextChanged
                ConfigureReadOnlyCombo(de.headerLabel, Nothing)
                de.ceabarbeitz.Name = FirstCheckPrefix & nummer
                de.ceabarbeitz.Checked = zeile("GanzAnders") IsNot DBNull.Value AndAlso CInt(zeile("GanzAnders")) = 1
                de.checeabarbeitbei.Name = "btnGewOhne" & nummer
                de.deleteButton.Enabled = True
                If Groups.Count > 1 Then
                    Groups(Groups.Count - 2).downButton.Enabled = True
                    de.upButton.Enabled = True
                End If
            Next
            ' The empty row a new trade is typed into.
            AppendRow()

            Balkeneinlesen()
            RefreshChart(False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Puts the markers of the rows (ScheduleGroups) back on the timeline, each on its row at the
    ''' height its colour gives it (as UpdateMarkerPosition places them).
    ''' </summary>
    Public Sub VerknPunkteLaden()
        Try
            For Each ma In ScheduleGroups
                If ma.groupIndex < 0 OrElse ma.groupIndex >= Groups.Count Then Continue For
                If Not PanelTimeline.Controls.Contains(ma.markerLabel) Then PanelTimeline.Controls.Add(ma.markerLabel)
                If ma.markerLabel.BackColor = Color.Red Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 - 4
                If ma.markerLabel.BackColor = Color.Yellow Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 - 1
                If ma.markerLabel.BackColor = Color.FromArgb(200, 200, 200) Then ma.markerLabel.Top = Groups(ma.groupIndex).headerLabel.Bottom - 15 + 2
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the row markers above the bars, or hides them.
    ''' </summary>
    Public Sub KPunkteAnzeigen(ByVal anzeigen As Boolean)
        For Each ma In ScheduleGroups
            ma.markerLabel.Visible = anzeigen
            If anzeigen Then ma.markerLabel.BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' The row's second checkbox toggles by itself; the handler marks the plan changed, so the
    ''' start window reloads it, as the first checkbox does.
    ''' </summary>
    Private Sub OnSecondCheckClicked(sender As Object, e As EventArgs)
        If AccessLevel < 2 Then Exit Sub
        bGanzAnders = True
    End Sub

    ''' <summary>
    ''' Ends a bar's press: its label gives the mouse back.
    ''' </summary>
    Private Sub ReleaseBarBlock(ByVal bar As GanttBar)
        If bar IsNot Nothing AndAlso bar.label IsNot Nothing Then bar.label.Capture = False
    End Sub

End Class
