Imports lorreVel

''' <summary>
''' What frmUeber's code uses and nothing declares: the function filter with its extra group, the
''' "show all" box, the forward, files and no-preview buttons, the extended options of frmUeber.Columns (created and placed by
''' ErgaenzeSteuerelemente, which the constructor calls after InitializeComponent), the id list
''' of marked rows, and the grid loaders of the task overview and the subcontractors.
''' </summary>
Partial Public Class frmUeber

    Friend WithEvents GrpBxFunktionZusatz As System.Windows.Forms.GroupBox
    Friend WithEvents cmbBxFunktion As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBxMaFunktionFilter As System.Windows.Forms.ComboBox
    Friend WithEvents ShowAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents btn_btnWeiter As System.Windows.Forms.Button
    Friend WithEvents btnFiles As System.Windows.Forms.Button
    Friend WithEvents CancelActionButton As System.Windows.Forms.Button

    ''' <summary>Ids of the rows marked in the tab's marker column, handed to the editor.</summary>
    Private MitsArr As New ArrayList
    ''' <summary>Set when an editor was opened for a record of the list.</summary>
    Private Editierung As Boolean

    ''' <summary>
    ''' Creates the controls above and puts them into the window: the function filter group in the
    ''' header, the buttons into the lower button column.
    ''' </summary>
    Private Sub ErgaenzeSteuerelemente()
        GrpBxFunktionZusatz = New System.Windows.Forms.GroupBox With {.Name = "GrpBxFunktionZusatz", .Text = "Funktion", .Location = New Point(134, 24), .Size = New Size(410, 40), .Visible = False}
        cmbBxFunktion = New System.Windows.Forms.ComboBox With {.Name = "cmbBxFunktion", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(6, 13), .Size = New Size(190, 23), .Visible = False}
        cmbBxMaFunktionFilter = New System.Windows.Forms.ComboBox With {.Name = "cmbBxMaFunktionFilter", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(204, 13), .Size = New Size(200, 23)}
        ShowAllCheckBox = New System.Windows.Forms.CheckBox With {.Name = "ShowAllCheckBox", .Text = "alle anzeigen", .AutoSize = True, .Location = New Point(550, 40)}
        GrpBxFunktionZusatz.Controls.Add(cmbBxFunktion)
        GrpBxFunktionZusatz.Controls.Add(cmbBxMaFunktionFilter)
        SidePanel.Controls.Add(GrpBxFunktionZusatz)
        SidePanel.Controls.Add(ShowAllCheckBox)
        btn_btnWeiter = New System.Windows.Forms.Button With {.Name = "btn_btnWeiter", .Text = "weiter", .Size = New Size(175, 32), .Visible = False}
        btnFiles = New System.Windows.Forms.Button With {.Name = "btnFiles", .Text = "Dateien", .Size = New Size(175, 32), .Visible = False}
        CancelActionButton = New System.Windows.Forms.Button With {.Name = "CancelActionButton", .Text = "ohne Vorschau", .Size = New Size(175, 32), .Visible = False}
        ListFlowPanel.Controls.Add(btn_btnWeiter)
        ListFlowPanel.Controls.Add(btnFiles)
        ListFlowPanel.Controls.Add(CancelActionButton)
        ' The extended options (frmUeber.Columns): a group nothing shows, with the box for the period
        ' columns and the box that keeps whether the copy group shows (read into showGrpBxCopy on
        ' close, set from it on load).
        ExtendedOptionsPanel = New System.Windows.Forms.GroupBox With {.Name = "ExtendedOptionsPanel", .Text = "erweitert", .Size = New Size(175, 64), .Visible = False}
        ExtendedCheckBox = New System.Windows.Forms.CheckBox With {.Name = "ExtendedCheckBox", .Text = "Zeitraum", .AutoSize = True, .Location = New Point(6, 16)}
        ExtendedModeCheckBox = New System.Windows.Forms.CheckBox With {.Name = "ExtendedModeCheckBox", .Text = "Kopieren anbieten", .AutoSize = True, .Location = New Point(6, 38)}
        ExtendedOptionsPanel.Controls.Add(ExtendedCheckBox)
        ExtendedOptionsPanel.Controls.Add(ExtendedModeCheckBox)
        ListFlowPanel.Controls.Add(ExtendedOptionsPanel)
    End Sub

    ''' <summary>
    ''' The display index that follows the visible columns of the grid.
    ''' </summary>
    Private Function GetNextDisplayIndex() As Integer
        Return PagesGrid.Columns.GetColumnCount(DataGridViewElementStates.Visible)
    End Function

    ''' <summary>The number of visible columns of the grid.</summary>
    Private Function CountVisibleColumns() As Integer
        Return GetNextDisplayIndex()
    End Function

    ''' <summary>
    ''' The employees of the task overview: the employee list, with a column that tells for each
    ''' employee which of the handed appointments (OverviewItems) of FromDate to ToDate already
    ''' collide with it.
    ''' </summary>
    Private Sub LoadTaskOverviewGrid()
        LoadOverviewGrid()
        If OverviewItems Is Nothing Then Exit Sub
        Dim eintraege As List(Of DocumentTools.DocumentEntry) = OverviewItems.OfType(Of DocumentTools.DocumentEntry)().ToList()
        If eintraege.Count = 0 Then Exit Sub
        If Not PagesGrid.Columns.Contains("Konflikt") Then PagesGrid.Columns.Add("Konflikt", "Termine im Zeitraum")
        For Each zeile As DataGridViewRow In PagesGrid.Rows
            Dim id As Integer
            If Integer.TryParse(Convert.ToString(zeile.Cells(0).Value), id) Then
                zeile.Cells("Konflikt").Value = DocumentTools.BuildUniqueEntryText(id, eintraege, FromDate, ToDate)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The subcontractors (tAdresse); with an organisation unit only those linked to it
    ''' (tOrg2Adresse). OhneListe and NurListe leave out or keep rows by their Kennung.
    ''' </summary>
    Private Sub LoadSubcontractorGrid()
        Try
            Dim cmd As Common.DbCommand = AppGlobals.FDB.Verbindung.CreateCommand()
            cmd.CommandText = "SELECT * FROM tAdresse"
            If Not String.IsNullOrEmpty(OrgUnit) Then
                cmd.CommandText &= " WHERE Kennung IN (SELECT tAdresse FROM tOrg2Adresse WHERE Organisation = @p0)"
                Dim p As Common.DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p0"
                p.Value = OrgUnit
                cmd.Parameters.Add(p)
            End If
            If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
            Dim tab As New DataTable
            Using leser As Common.DbDataReader = cmd.ExecuteReader()
                tab.Load(leser)
            End Using
            cmd.Dispose()
            For Each zeile As DataRow In tab.Select()
                Dim kennung As Integer = CInt(zeile("Kennung"))
                If (OhneListe IsNot Nothing AndAlso OhneListe.Contains(kennung)) OrElse (NurListe IsNot Nothing AndAlso Not NurListe.Contains(kennung)) Then zeile.Delete()
            Next
            tab.AcceptChanges()
            PagesGrid.DataSource = tab
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmUeber")
        End Try
    End Sub

End Class
