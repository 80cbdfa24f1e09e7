' Loads the stored SQL Server connection values into this dialog, lists license slots in a grid
' where an occupied slot can be released, enumerates SQL Server instances on the network and
' checks the credentials typed into the form. TestConnection, IsVersionCompatible and
' ResolveDatabaseState share the global SQLWerte connection values. Each one saves the current
' server name, password and login, writes the text box contents over them so that
' DatenbankVerbindung.Verbinden connects with them, and then restores the saved values.
' IsVersionCompatible and ResolveDatabaseState call ValidateInput before they connect.
' FillLicenseGrid clears _initialized, and OnLicenseCellClick sets it after a slot is released.
Imports System.Data.Sql

Partial Public Class frmSqlServerAuswahl
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The Do loop always ends at Exit Do, so its body runs exactly once. The value returned by
  ''' ShowConfigState is stored and not read afterwards.
  ''' </summary>
  Private Sub LoadServerSettings()
    Dim configState As Integer = ShowConfigState()
    Do
      StatusLabel.Text = clsLicense.getLicKey()
      'Server
      Dim server = lorreVel.SQLWerte.exCfgSqlInstServername
      Do
        ' The stored name fills both boxes only when splitting at the backslash gives exactly two
        ' parts. For example, "HOST\INST" puts "HOST" in ServerTextBox and "INST" in
        ' DatabaseTextBox. A name with no backslash, or with two of them, leaves both boxes as
        ' they were.
        Dim serverarray = server.Split("\"c)
        If serverarray.Length = 2 Then
          ServerTextBox.Text = serverarray(0)
          DatabaseTextBox.Text = serverarray(1)
        End If
        Exit Do
      Loop

      ' The AMS number boxes are filled only when a number is already held in _amsNumber.
      If Not _amsNumber = "" Then
        FillAmsNumberBoxes()
      End If

      ' The button caption follows the appCheckServer user setting, choosing one of two resource
      ' strings.
      If My.Settings.appCheckServer Then
        ServerStatusButton.Text = ResourceStrings.LookupString(333871)
      Else
        ServerStatusButton.Text = ResourceStrings.LookupString(333914)
      End If

      ' When no server name is stored, the placeholder text is shown only if the first tab's
      ' caption differs from the compared resource string. Otherwise the label keeps its current
      ' text.
      If Not lorreVel.SQLWerte.exCfgSqlInstServername = "" Then
        ServerNameLabel.Text = lorreVel.SQLWerte.exCfgSqlInstServername
      Else
        If Not Me.OptionsTabs.TabPages(0).Text = ResourceStrings.LookupString(58661) Then ServerNameLabel.Text = ResourceStrings.LookupString(423466)
      End If

      '1=bereits 1 Arbeitsplatz drin
      Dim _anzLicingsWeiteresentfernen As Integer = clsLicense.GetLicingsToGo
      ' The button is shown when fewer than three further removals are left. A tooltip is set here
      ' only for the values 1 and 2. For 0 or a negative value the button is visible but this
      ' method sets no tooltip.
      If _anzLicingsWeiteresentfernen < 3 Then
        Me.ChangeMaxLicensesButton.Visible = True
        Select Case _anzLicingsWeiteresentfernen
          Case 1
            ToolTipHelp.SetToolTip(ChangeMaxLicensesButton, ResourceStrings.LookupString(424770))
          Case 2
            ToolTipHelp.SetToolTip(ChangeMaxLicensesButton, ResourceStrings.LookupString(424185))
        End Select
      Else
        ChangeMaxLicensesButton.Visible = False
      End If
      Exit Do
    Loop
  End Sub

  ''' <summary>
  ''' Rebuilds the grid with one row for each license slot from 1 to anz, so an anz of zero or less
  ''' gives an empty grid. Each row has four text cells and a button cell. After the rows are added,
  ''' the method fixes the headers, visibility, read-only state and size.
  ''' </summary>
  Private Sub FillLicenseGrid(anz As Integer)

    ' The serials array is reused for every row, and each pass overwrites all four entries, so no
    ' value carries over from the previous slot.
    Dim serials(3) As String

    Try
      ResultsGrid.Rows.Clear()
      Dim wSerial() As String

      For l = 1 To anz
        Dim row As New DataGridViewRow
        ' The INI key is the slot number followed by a resource suffix. The third argument is
        ' passed to getIniVal as the fallback value.
        Dim txt = clsLicense.getIniVal(clsLicense.iniSektionLic, l & ResourceStrings.LookupString(22237), ResourceStrings.LookupString(22152))
        serials(0) = l & ResourceStrings.LookupString(10217)
        ' A slot counts as occupied unless its value equals licIsFree or is empty. Free slots get
        ' three empty text cells.
        If Not txt = clsLicense.licIsFree And Not txt = "" Then
          ' An occupied value must split into at least three parts. With fewer parts the index
          ' access throws, the Catch reports the error, and the grid keeps only the rows added up
          ' to that point.
          wSerial = Split(txt, ResourceStrings.LookupString(22790))
          serials(1) = wSerial(0)
          serials(2) = wSerial(1)
          serials(3) = wSerial(2)
        Else
          serials(1) = ""
          serials(2) = ""
          serials(3) = ""
        End If
        Dim cellText0 As New DataGridViewTextBoxCell
        cellText0.Value = serials(0)
        row.Cells.Add(cellText0)
        Dim cellText1 As New DataGridViewTextBoxCell
        cellText1.Value = serials(1)
        row.Cells.Add(cellText1)
        Dim cellText2 As New DataGridViewTextBoxCell
        cellText2.Value = serials(2)
        row.Cells.Add(cellText2)
        Dim cellText3 As New DataGridViewTextBoxCell
        cellText3.Value = serials(3)
        row.Cells.Add(cellText3)

        ' The button cell ends up at column index 4, which is the only column OnLicenseCellClick
        ' responds to.
        Dim cellButton As New DataGridViewButtonCell

        ' With the column text disabled, each button shows the value set on its own cell.
        cellButton.UseColumnTextForButtonValue = False
        cellButton.Value = ResourceStrings.LookupString(223740)
        cellButton.FlatStyle = FlatStyle.Standard
        cellButton.Style.BackColor = Color.LightGray
        cellButton.Style.Padding = New Padding(0, 0, 3, 0)

        row.Cells.Add(cellButton)

        ResultsGrid.Rows.Add(row)
      Next

      ResultsGrid.Columns(0).HeaderText = ResourceStrings.LookupString(58068)
      ResultsGrid.Columns(1).HeaderText = ResourceStrings.LookupString(423953)
      ' Columns 2 and 3 are hidden but still hold the parsed parts. The click handler clears them
      ' together with column 1.
      ResultsGrid.Columns(2).Visible = False
      ResultsGrid.Columns(3).Visible = False

      ResultsGrid.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
      ResultsGrid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
      ResultsGrid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

      '
      ' Inhalt Gridwerte auf nicht beschreibbar
      '
      Dim wertanzahl As Integer = 0
      ' Only the slot number and the first serial part are made read-only, and this is done per
      ' cell for each row.
      For lobj = 0 To ResultsGrid.Rows.Count - 1
        ResultsGrid.Rows(lobj).Cells(0).ReadOnly = True
        ResultsGrid.Rows(lobj).Cells(1).ReadOnly = True
      Next

      '
      ' Gridsize bearbeiten
      '
      Dim hgbDGV As Integer = ResultsGrid.RowTemplate.Height * (ResultsGrid.RowCount + 1) + 3 * DatabaseUpdater.UiScale
      ' The height allows one row-template height per row plus one for the header, plus 3 scaled
      ' pixels, and is capped at 400 scaled pixels. For example, a row height of 22 with 5 rows at
      ' scale 1 gives 22*6+3 = 135, which stays below 400.
      If hgbDGV < 400 * DatabaseUpdater.UiScale Then
        ResultsGrid.Height = hgbDGV
      Else
        ResultsGrid.Height = 400 * DatabaseUpdater.UiScale
      End If

      '
      ' Spaltensize
      '
      Dim hDGVScroller As Integer = DatabaseUpdater.GetVerticalScrollBarWidth(Me.ResultsGrid)
      Dim hw3 As Integer = 35
      ' The width left after a 3 pixel margin, the vertical scrollbar and the 35 pixel first
      ' column is split into fifths. Column 1 gets four fifths and column 3 one fifth minus 3. For
      ' example, width 600 with a 17 pixel scrollbar gives (597-17-35)/5 = 109, so column 1 is 436
      ' and column 3 is 106.
      Dim WChk4 As Double = ((ResultsGrid.Width - 3) - (hDGVScroller) - hw3) / 5

      ResultsGrid.Columns(0).Width = hw3
      ResultsGrid.Columns(1).Width = WChk4 * 4
      ResultsGrid.Columns(3).Width = (WChk4) - 3

      ' A freshly filled grid is marked as unchanged. OnLicenseCellClick sets the flag to True
      ' after it releases a slot.
      _initialized = False

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Reacts only to the button column (index 4) and to data rows. A RowIndex of -1 is the header
  ''' row.
  ''' </summary>
  Private Sub OnLicenseCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles ResultsGrid.CellClick
    Try
      If (e.ColumnIndex = 4 And e.RowIndex > -1) Then
        Dim listpath As String = clsLicense.getIniPath(True)
        ' If the INI file that holds the license list cannot be written, the path is shown in a
        ' message and nothing is released.
        If Not clsLicense.chkIniCanWrite(listpath.ToString) Then
          MsgBox(ResourceStrings.LookupString(423947) & listpath & ResourceStrings.LookupString(24430))
          Exit Sub
        End If

        ' An empty first serial part marks a free slot, so Exit Try leaves the handler without a
        ' prompt.
        If ResultsGrid.Rows(e.RowIndex).Cells(1).Value.ToString = "" Then Exit Try
        clsLicense.LicSingnInfoMsg()
        Dim erg = MsgBox(ResourceStrings.LookupString(424372) & ResultsGrid.Rows(e.RowIndex).Cells(1).Value.ToString & ResourceStrings.LookupString(424340),
                         MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
        If erg = vbYes Then
          ' After the user confirms, the timed dialog is shown with the serial. Then the three
          ' serial cells are blanked so the row appears free, and _initialized records the change.
          ShowProgressDialog(ResultsGrid.Rows(e.RowIndex).Cells(1).Value.ToString)
          ResultsGrid.Rows(e.RowIndex).Cells(1).Value = ""
          ResultsGrid.Rows(e.RowIndex).Cells(2).Value = ""
          ResultsGrid.Rows(e.RowIndex).Cells(3).Value = ""
          _initialized = True
        End If
      End If
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    End Try
  End Sub

  ''' <summary>
  ''' Runs ProgressBarWorker.RunProgressFromOne on a second thread, passing the clsPbText instance
  ''' that carries the title and texts. The calling thread then sleeps for 55000 ms (55 seconds) and
  ''' aborts the worker. It polls every 100 ms until the worker has ended, and only then shows the
  ''' closing message.
  ''' </summary>
  Private Sub ShowProgressDialog(key As String)

    Try
      Dim frm As New clsPbText
      Dim th As New Threading.Thread(AddressOf ProgressBarWorker.RunProgressFromOne)
      Dim tiout As Integer = 55000
      Do
        ' Thread einrichten, StartUp
        Dim interaction As Boolean = False

        With frm
          .txtTitle = ResourceStrings.LookupString(424444)
          .txtText = key & ResourceStrings.LookupString(424388)
          .txtFrom = ResourceStrings.LookupString(23764)
          .txtTo = ResourceStrings.LookupString(23764)
          th.Start(frm)
          Threading.Thread.Sleep(tiout)
          th.Abort()
          Do While th.IsAlive
            Threading.Thread.Sleep(100)
          Loop
          MsgBox(ResourceStrings.LookupString(424251))
        End With

        Exit Do
      Loop
      BringToFront()
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    Finally
      ' The Finally block restores the cursor and starts the fade-out of this form, on success and
      ' after an error alike.
      Me.Cursor = Cursors.Default
      FadeEffect.BeginFadeOut(Me)
    End Try
  End Sub

  ''' <summary>
  ''' Uses the same timed pattern as ShowProgressDialog, but with RunProgress and a wait of 10000
  ''' ms.
  ''' </summary>
  Private Sub ShowWaitDialog()
    Try
      Dim frm As New clsPbText
      Dim th As New Threading.Thread(AddressOf ProgressBarWorker.RunProgress)
      Dim tiout As Integer = 10000
      Do
        Dim run As Boolean = Debugger.IsAttached

        Select Case run
          Case True
            ' With a debugger attached the wait drops to 10000/10 = 1000 ms.
            tiout = tiout / 10
        End Select

        With frm
          .txtTitle = ResourceStrings.LookupString(424288)
          .txtText = ResourceStrings.LookupString(421930)
          .txtFrom = ResourceStrings.LookupString(23764)
          .txtTo = ResourceStrings.LookupString(23764)
          th.Start(frm)
          Threading.Thread.Sleep(tiout)
          th.Abort()
          Do While th.IsAlive
            Threading.Thread.Sleep(100)
          Loop
          MsgBox(ResourceStrings.LookupString(425654))
        End With

        Exit Do
      Loop
      BringToFront()
    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    Finally
      Me.Cursor = Cursors.Default
      FadeEffect.BeginFadeOut(Me)
    End Try
  End Sub

  ''' <summary>
  ''' Outside the debugger the user must confirm first, and Cancel leaves the grid untouched.
  ''' </summary>
  Private Sub RefreshSqlServerList(sender As Object, e As EventArgs) Handles btnSqlVgb.Click

    If Not Debugger.IsAttached Then
      Dim yn = MsgBox(ResourceStrings.LookupString(425604), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(425597))
      If yn = vbCancel Then Exit Sub
    End If

    ' Servername bestimmen
    Try
      Me.Cursor = Cursors.WaitCursor
      Dim instance As SqlDataSourceEnumerator

      ' SqlDataSourceEnumerator.GetDataSources returns a DataTable with the columns ServerName,
      ' InstanceName, IsClustered and Version for the instances that answer on the network. The
      ' call can take a while, which is why the wait cursor is set first.
      instance = SqlDataSourceEnumerator.Instance
      Dim dt As System.Data.DataTable = instance.GetDataSources

      ' An empty result only shows a message and leaves the current grid contents as they are.
      If dt.Rows.Count = 0 Then
        MsgBox(ResourceStrings.LookupString(425562), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
        Exit Try
      Else
        ' The binding, rows and columns are all cleared, so the column count check that follows is
        ' always true at this point.
        DatabaseGrid.DataSource = Nothing
        DatabaseGrid.Rows.Clear()
        DatabaseGrid.Columns.Clear()

        If DatabaseGrid.Columns.Count = 0 Then
          DatabaseGrid.DataSource = dt

          ' The first three bound columns are ServerName, InstanceName and IsClustered, in that
          ' order.
          DatabaseGrid.Columns(0).HeaderText = ResourceStrings.LookupString(422542)
          DatabaseGrid.Columns(1).HeaderText = ResourceStrings.LookupString(422568)
          DatabaseGrid.Columns(2).HeaderText = ResourceStrings.LookupString(425915)

          Dim tack As New DataGridViewCheckBoxColumn
          With tack
            .TrueValue = ResourceStrings.LookupString(23764)
            .FalseValue = ResourceStrings.LookupString(29313)
            .Name = ResourceStrings.LookupString(425891)
            .HeaderText = ResourceStrings.LookupString(425896)
            .Tag = ResourceStrings.LookupString(52099)
            .Visible = True
          End With

          ' The check box column is inserted at index 2, which moves IsClustered to 3 and Version
          ' to 4. The widths 40, 45 and 100 therefore apply to the check box, IsClustered and
          ' Version.
          DatabaseGrid.Columns.Insert(2, tack)
          DatabaseGrid.Columns(2).Width = 40
          DatabaseGrid.Columns(3).Width = 45
          DatabaseGrid.Columns(4).Width = 100
        End If

        For Each row As DataGridViewRow In DatabaseGrid.Rows
          Dim ip As String = row.Cells(1).Value.ToString
          Dim host As String = row.Cells(0).Value.ToString

          ' The box is ticked when the row has an instance name. "HOST" with the instance
          ' "SQLEXPRESS" gives 1. A default instance has DBNull there, which ToString turns into
          ' "", so it gives 0.
          Select Case row.Cells(1).Value.ToString.Length
            Case > 0
              row.Cells(2).Value = 1
            Case Else
              row.Cells(2).Value = 0
          End Select
        Next

      End If

    Catch ex As Exception
      lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  Private Sub OnServerSelectionChanged(sender As Object, e As EventArgs) Handles DatabaseGrid.SelectionChanged
    ' Only a single selected row acts, and it empties both text boxes. Any other selection count
    ' leaves them unchanged.
    Select Case DatabaseGrid.SelectedRows.Count
      Case 1
        ' nur Display der Auswahl in die Textboxen
        ServerTextBox.Text = ""
        DatabaseTextBox.Text = ""
      Case Else

    End Select
  End Sub

  Private Sub OnServerNameChanged(sender As Object, e As EventArgs) Handles ServerTextBox.TextChanged
    Select Case ServerTextBox.Text.Length
      Case > 0

      Case Else

    End Select
  End Sub

  ''' <summary>
  ''' Reads the same XML setting from two files below the application folder. A file counts as set
  ''' when it exists and the value is not empty. Only the long-named file set gives 3, only the
  ''' short-named file set gives 2, and neither set gives 1. When both are set, anzNgInis keeps its
  ''' default of 0, and an exception thrown before the assignments also leads to 0.
  ''' </summary>
  Public Shared Function chkKonfState() As Integer
    Dim anzNgInis As Integer

    Do
      Dim iniold As Boolean = True
      Dim ininew As Boolean = True

      Dim fi_inikurz As New IO.FileInfo(Application.StartupPath & ResourceStrings.LookupString(425883))
      Dim fi_inilang As New IO.FileInfo(Application.StartupPath & ResourceStrings.LookupString(425952))
      Try
        If fi_inilang.Exists Then
          Dim settingValue As String = DatabaseUpdater.ReadXmlSetting(ResourceStrings.LookupString(24903), fi_inilang.FullName)
          If Not settingValue = "" Then iniold = False
        End If
        If fi_inikurz.Exists Then
          Dim settingValue As String = DatabaseUpdater.ReadXmlSetting(ResourceStrings.LookupString(24903), fi_inikurz.FullName)
          If Not settingValue = "" Then ininew = False
        End If
        If iniold And ininew Then
          anzNgInis = 1
        End If
        If iniold And Not ininew Then
          anzNgInis = 2
        End If
        If Not iniold And ininew Then
          anzNgInis = 3
        End If
      Catch ex As Exception
        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      End Try
      Exit Do
    Loop
    chkKonfState = anzNgInis
  End Function

  ''' <summary>
  ''' Checks the fields in order: user name, password, server. The first empty one produces a
  ''' message, gets the focus and makes the method return False.
  ''' </summary>
  Private Function ValidateInput() As Boolean
    ' Prüft die Eingabe der Anmeldeinformationen auf Vollständigkeit

    Dim blHostpwdusrFill As Boolean = (UserNameTextBox.Text = "")
    If blHostpwdusrFill Then
      Dim antw = MsgBox(ResourceStrings.LookupString(425923), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(425744))
      UserNameTextBox.Focus()
      Return False
    Else
      If PasswordTextBox.Text = "" Then
        MsgBox(ResourceStrings.LookupString(425846), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(425744))
        PasswordTextBox.Focus()
        Return False
      End If
      If ServerTextBox.Text = "" Then
        MsgBox(ResourceStrings.LookupString(425812), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(425744))
        ServerTextBox.Focus()
        Return False
      End If
      ' An empty instance box is accepted only if the user answers Yes, in which case the bare
      ' server name is used for connecting.
      If DatabaseTextBox.Text = "" Then
        'Instanzname nachfragen
        Dim ant = MsgBox(ResourceStrings.LookupString(425149), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15481))
        If ant = MsgBoxResult.No Then
          DatabaseTextBox.Focus()
          Return False
        End If
      End If
    End If

    Return True

  End Function

  ''' <summary>
  ''' The value is True unless the connection attempt reports that it is not connected.
  ''' </summary>
  Private Function TestConnection(Optional testTextshow As Boolean = True) As Boolean
    ' Testet die Netzwerkkonnexion zu dem Hauptserver

    Dim erg As Boolean = True

    Do
      Dim DbB As New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))

      Dim exCfgSqlInstServername As String = lorreVel.SQLWerte.exCfgSqlInstServername
      ' hier wäre das Passwort im Klartext
      Dim exCfgSqlInstKennwort As String = lorreVel.SQLWerte.exCfgSqlInstKennwort
      Dim exCfgSqlInstAnmeldename As String = lorreVel.SQLWerte.exCfgSqlInstAnmeldename

      Try

        ' The instance part is appended, with a resource string between the two, only when the
        ' instance box has text.
        If DatabaseTextBox.Text.Length > 0 Then
          lorreVel.SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & ResourceStrings.LookupString(22235) & DatabaseTextBox.Text
        Else
          lorreVel.SQLWerte.exCfgSqlInstServername = ServerTextBox.Text
        End If
        lorreVel.SQLWerte.exCfgSqlInstKennwort = PasswordTextBox.Text
        lorreVel.SQLWerte.exCfgSqlInstAnmeldename = UserNameTextBox.Text

        ' Kann der Server angezogen werden ?
        DbB.Verbinden(ResourceStrings.LookupString(270585), "", False, False, True) ' Wird der server gefunden

        If Not DbB.IstVerbunden Then
          If testTextshow Then
            MsgBox(ResourceStrings.LookupString(425010), MsgBoxStyle.Information, ResourceStrings.LookupString(146846))
          End If
          erg = False
        Else
          If testTextshow Then
            MsgBox(ResourceStrings.LookupString(425053), MsgBoxStyle.Information, ResourceStrings.LookupString(146846))
          End If
        End If

        ' Anmelde Algorithmus vom Hauptserver zurückkehren
        If testTextshow Or Not erg Then
          ' The previous values are restored in test mode (testTextshow True) or when the
          ' connection failed. A silent call that succeeds keeps the new values and saves them
          ' through SaveSqlServerSettings.
          lorreVel.SQLWerte.exCfgSqlInstServername = exCfgSqlInstServername
          lorreVel.SQLWerte.exCfgSqlInstKennwort = exCfgSqlInstKennwort
          lorreVel.SQLWerte.exCfgSqlInstAnmeldename = exCfgSqlInstAnmeldename
        End If

        If Not testTextshow And erg Then SaveSqlServerSettings()

      Catch ex As Exception

        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        ' On an exception the previous connection values are put back before returning.
        lorreVel.SQLWerte.exCfgSqlInstServername = exCfgSqlInstServername
        lorreVel.SQLWerte.exCfgSqlInstKennwort = exCfgSqlInstKennwort
        lorreVel.SQLWerte.exCfgSqlInstAnmeldename = exCfgSqlInstAnmeldename

      End Try

      Exit Do
    Loop
    Return erg

  End Function

  ''' <summary>
  ''' Returns False when validation fails, the connection fails, the query gives anything other than
  ''' exactly one row, or an exception occurs. The Finally block always restores the saved
  ''' connection values.
  ''' </summary>
  Private Function IsVersionCompatible() As Boolean
    Dim erg As Boolean = True

    Dim DbB As New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
    If Not ValidateInput() Then erg = False

    If erg Then
      ' Verbindungsdaten vom DB-Server sichern
      Dim exCfgSqlInstServername As String = lorreVel.SQLWerte.exCfgSqlInstServername
      Dim exCfgSqlInstKennwort As String = lorreVel.SQLWerte.exCfgSqlInstKennwort
      Dim exCfgSqlInstAnmeldename As String = lorreVel.SQLWerte.exCfgSqlInstAnmeldename

      ' Verbindungsdaten vom DB-Server ändern
      Try
        lorreVel.SQLWerte.exCfgSqlInstAnmeldename = UserNameTextBox.Text
        lorreVel.SQLWerte.exCfgSqlInstKennwort = PasswordTextBox.Text
        If DatabaseTextBox.Text.Length > 0 Then
          lorreVel.SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & ResourceStrings.LookupString(22235) & DatabaseTextBox.Text
        Else
          lorreVel.SQLWerte.exCfgSqlInstServername = ServerTextBox.Text
        End If

        DbB.Verbinden(ResourceStrings.LookupString(270585), "", False, False, True)
        If Not DbB.IstVerbunden Then
          Dim verbunden As Boolean = False
          erg = False
        Else
          Dim DbDt As New lorreVel.DBDaten(DbB)
          DbDt.HoleDaten(ResourceStrings.LookupString(425038), True, False)
          If DbDt.AnzahlZeilen = 1 Then
            Dim versionNo As String = DbDt.Tabelle.Rows(0)(ResourceStrings.LookupString(312630)).ToString
            ' A version value of six characters is accepted only when the application's major
            ' version is above 14. Any other length is judged by its last two characters. For
            ' example, "12" with major version 15 gives True, while "15" with major version 15
            ' gives False.
            If versionNo.Length = 6 Then
              If My.Application.Info.Version.Major > 14 Then
                erg = True
              Else
                erg = False
              End If
            Else
              ' A value shorter than two characters, or one whose last two characters are not
              ' numeric, throws here, and the Catch then returns False.
              versionNo = versionNo.Substring(versionNo.Length - 2, 2)
              If CInt(versionNo) < My.Application.Info.Version.Major Then
                erg = True
              Else
                erg = False
              End If
            End If
          Else
            erg = False
          End If
        End If
      Catch ex As Exception
        ' An exception counts as not compatible.
        erg = False
        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      Finally
        ' Anmelde Algorithmus vom Hauptserver zurückkehren
        lorreVel.SQLWerte.exCfgSqlInstServername = exCfgSqlInstServername
        lorreVel.SQLWerte.exCfgSqlInstKennwort = exCfgSqlInstKennwort
        lorreVel.SQLWerte.exCfgSqlInstAnmeldename = exCfgSqlInstAnmeldename
      End Try
    End If

    Return erg

  End Function

  ''' <summary>
  ''' The result is 3 when validation fails or the user declines a prompt, 2 when the first query
  ''' returns no rows and the user answers Yes, 1 when the user confirms a different server, and 0
  ''' otherwise. The value 0 also covers a failed connection and a caught exception.
  ''' </summary>
  Private Function ResolveDatabaseState() As Integer
    Dim ergWert As Integer = 0

    Dim DbB As New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
    Dim DbD As New lorreVel.DBDaten(DbB)
    If Not ValidateInput() Then ergWert = 3 ' nicht Zugelassen

    If ergWert = 0 Then
      ' Verbindungsdaten vom DB-Server sichern
      Dim exCfgSqlInstServername As String = lorreVel.SQLWerte.exCfgSqlInstServername
      Dim exCfgSqlInstKennwort As String = lorreVel.SQLWerte.exCfgSqlInstKennwort
      Dim exCfgSqlInstAnmeldename As String = lorreVel.SQLWerte.exCfgSqlInstAnmeldename

      ' Verbindungsdaten vom DB-Server ändern
      Try
        lorreVel.SQLWerte.exCfgSqlInstAnmeldename = UserNameTextBox.Text
        lorreVel.SQLWerte.exCfgSqlInstKennwort = PasswordTextBox.Text
        If DatabaseTextBox.Text.Length > 0 Then
          lorreVel.SQLWerte.exCfgSqlInstServername = ServerTextBox.Text & ResourceStrings.LookupString(22235) & DatabaseTextBox.Text
        Else
          lorreVel.SQLWerte.exCfgSqlInstServername = ServerTextBox.Text
        End If

        If DbB IsNot Nothing Then

          DbB.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)   'ReadOnly
          If DbB.IstVerbunden Then
            Dim DbDt As New lorreVel.DBDaten(DbB)
            DbDt.HoleDaten(ResourceStrings.LookupString(425369), True, False)

            If DbDt.Tabelle.Rows.Count > 0 Then

              DbDt.HoleDaten(ResourceStrings.LookupString(425427), True, False)
              If DbDt.AnzahlZeilen > 0 Then

                ' When the second query returns more than one row, every row from index 1 on is
                ' deleted and saved one at a time, so only the first row is meant to remain.
                If DbDt.AnzahlZeilen > 1 Then
                  Dim x As Integer
                  For x = 1 To DbDt.AnzahlZeilen - 1
                    DbDt.Tabelle.Rows(x).Delete()
                    DbDt.Speichern("", Nothing)
                  Next
                End If

                Dim exSv = ServerNameLabel.Text
                ' The new name always includes the joining resource string, even when the instance
                ' box is empty. The comparison uses UCase on both sides, so it ignores case. Equal
                ' names leave the result at 0 without a prompt.
                Dim nwSv = ServerTextBox.Text & ResourceStrings.LookupString(22235) & DatabaseTextBox.Text

                If UCase(nwSv) <> UCase(exSv) Then
                  ' Prüft nach zusätzliche Information zum jetzt aktuellen Server
                  Dim erg = MsgBox(ResourceStrings.LookupString(425277) & nwSv & ResourceStrings.LookupString(425228) & exSv & ResourceStrings.LookupString(418478), MsgBoxStyle.YesNo, ResourceStrings.LookupString(422770))
                  If erg = vbYes Then
                    ergWert = 1
                  Else
                    ergWert = 3
                  End If
                End If
                ' Database exist

              End If
            Else
              Dim ant = MsgBox(ResourceStrings.LookupString(418412), MsgBoxStyle.YesNo, ResourceStrings.LookupString(417979))
              If ant = MsgBoxResult.Yes Then
                ' Database noch nicht vorhanden
                ergWert = 2
              Else
                ergWert = 3
              End If

            End If
            ' The connection is closed only on the path where it was opened. The Finally block
            ' then restores the saved connection values in every case.
            DbB.Trennen()
          End If
        End If
      Catch ex As Exception
        lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
      Finally
        ' Anmelde Algorithmus vom Hauptserver zurückkehren
        lorreVel.SQLWerte.exCfgSqlInstServername = exCfgSqlInstServername
        lorreVel.SQLWerte.exCfgSqlInstKennwort = exCfgSqlInstKennwort
        lorreVel.SQLWerte.exCfgSqlInstAnmeldename = exCfgSqlInstAnmeldename
      End Try
    End If

    Return ergWert

  End Function

End Class
