' Adds shared database checks and clean-up routines to the server-selection form, along with its
' dialog handlers. Testallesda connects in turn through the shared AppGlobals connections and
' compares one value read from each database with an expected number. It stops at the first
' failure and reports it through its ByRef argument. Datenbankenlöschen closes those same shared
' connections before running a command for each database it finds, using a connection of its own.
' The remaining handlers copy a grid row into the text boxes, track a hidden four-key sequence in
' _keySequenceStep that toggles two stored settings, and write grid rows or a typed key into the
' licence store.
Imports System.IO
Imports System.Threading
Imports lorreVel
Imports jvLicense

Partial Public Class frmSqlServerAuswahl
    Inherits Form

    ''' <summary>
    ''' Progress through the key sequence in HandleKeyDown: 0 means nothing has matched yet and 4
    ''' means all four keys matched. It drops back to 0 on any key that does not match, and again
    ''' once the action has run.
    ''' </summary>
    Private _keySequenceStep As Integer

#Region "Spezialfunktionen"

    ''' <summary>
    ''' Returns True only when every connect, query and value comparison succeeds. On the first
    ''' failure it writes a message into Datname and returns False, so callers should read Datname
    ''' only after a False result. Exceptions are reported through clsJvErr and also give False.
    ''' </summary>
    Public Shared Function Testallesda(ByRef Datname As String) As Boolean
        Try

            Dim reg As Integer
            Dim Daten As DBDaten
            ' The first three databases must each return exactly this number in the first column
            ' of their first row.
            reg = 122
            Dim dbsr As Integer = reg
            ' Set up front so that passing every check falls through to True; the Catch resets it
            ' to False.
            Testallesda = True
            ' FDB is created on first use and then reused for the three checks below. Each check
            ' disconnects FDB before reconnecting it under another database name.
            If AppGlobals.FDB Is Nothing Then AppGlobals.FDB = New DatenbankVerbindung(ResourceStrings.LookupString(33196))

            If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()
            ' The database name ends in the application's major version, so a build with major
            ' version 12 connects to a name ending in "12".
            If Not AppGlobals.FDB.Verbinden(ResourceStrings.LookupString(18190) & My.Application.Info.Version.Major, "", False, True, True) Then
                Datname = ResourceStrings.LookupString(18190) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421534)
                Return False
            End If
            Daten = New DBDaten(AppGlobals.FDB)
            If Not Daten.HoleDaten(ResourceStrings.LookupString(421514), True, False) Then
                Datname = ResourceStrings.LookupString(18190) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421429)
                Return False
            End If
            ' Rows(0) assumes the query returned at least one row. An empty result throws, and the
            ' Catch turns that into False.
            If CInt(Daten.Tabelle.Rows(0).Item(0)) <> dbsr Then
                Datname = ResourceStrings.LookupString(18190) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421423)
                Return False
            End If

            If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()
            If Not AppGlobals.FDB.Verbinden(ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421377), "", False, True, True) Then
                Datname = ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421384)
                Return False
            End If
            Daten = New DBDaten(AppGlobals.FDB)
            If Not Daten.HoleDaten(ResourceStrings.LookupString(421514), True, False) Then
                Datname = ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421484)
                AppGlobals.FDB.Trennen()
                Return False
            End If
            If CInt(Daten.Tabelle.Rows(0).Item(0)) <> dbsr Then
                Datname = ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421454)
                AppGlobals.FDB.Trennen()
                Return False
            End If

            If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()
            If Not AppGlobals.FDB.Verbinden(ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421800), "", False, True, True) Then
                Datname = ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421767)
                Return False
            End If
            Daten = New DBDaten(AppGlobals.FDB)
            If Not Daten.HoleDaten(ResourceStrings.LookupString(421514), True, False) Then
                Datname = ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421859)
                AppGlobals.FDB.Trennen()
                Return False
            End If
            If CInt(Daten.Tabelle.Rows(0).Item(0)) <> dbsr Then
                Datname = ResourceStrings.LookupString(271639) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421837)
                AppGlobals.FDB.Trennen()
                Return False
            End If
            If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()

            ' The expected value switches to 9 for DataConnection, which is checked with a
            ' different query than the three FDB databases.
            dbsr = 9
            ' Connects only if not already connected. IstVerbunden is then tested again because
            ' the result of Verbinden is not used.
            If Not AppGlobals.DataConnection.IstVerbunden Then AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(421663), "", False, True, True)
            If Not AppGlobals.DataConnection.IstVerbunden Then
                Datname = ResourceStrings.LookupString(421638)
                Return False
            End If
            Daten = New DBDaten(AppGlobals.DataConnection)
            If Not Daten.HoleDaten(ResourceStrings.LookupString(421755), True, False) Then
                Datname = ResourceStrings.LookupString(421030)
                Return False

            End If
            If CInt(Daten.Tabelle.Rows(0).Item(0)) <> dbsr Then
                ' The message carries both numbers, for example a found 8 against the expected 9.
                Datname = ResourceStrings.LookupString(421017) & CStr(CInt(Daten.Tabelle.Rows(0).Item(0))) & ResourceStrings.LookupString(421090) & CStr(dbsr) & ResourceStrings.LookupString(421098)
                Return False
            End If
            If AppGlobals.DataConnection.IstVerbunden Then AppGlobals.DataConnection.Trennen()

            ' SecondaryConnection must return 77. Unlike DataConnection, nothing in this method
            ' disconnects it after a successful check.
            dbsr = 77
            If Not AppGlobals.SecondaryConnection.IstVerbunden Then
                AppGlobals.SecondaryConnection.Verbinden(ResourceStrings.LookupString(273275) & My.Application.Info.Version.Major, "", False, True, True)
                If Not AppGlobals.SecondaryConnection.IstVerbunden Then
                    Datname = ResourceStrings.LookupString(273275) & My.Application.Info.Version.Major & ResourceStrings.LookupString(421087)
                    Return False
                End If
            End If
            Daten = New DBDaten(AppGlobals.SecondaryConnection)
            If Not Daten.HoleDaten(ResourceStrings.LookupString(421068), True, False) Then
                Datname = ResourceStrings.LookupString(273275) & My.Application.Info.Version.Major & ResourceStrings.LookupString(420908)
                Return False
            End If
            If CInt(Daten.Tabelle.Rows(0).Item(0)) <> dbsr Then
                Datname = ResourceStrings.LookupString(273275) & My.Application.Info.Version.Major & ResourceStrings.LookupString(420871) &
                    CStr(CInt(Daten.Tabelle.Rows(0).Item(0))) & ResourceStrings.LookupString(421090) &
                    CStr(dbsr) & ResourceStrings.LookupString(420984)
                ' Besides filling Datname, this failure also shows the value found directly to the
                ' user.
                MsgBox(ResourceStrings.LookupString(420974) & CStr(CInt(Daten.Tabelle.Rows(0).Item(0))))
                Return False
            End If
        Catch ex As Exception
            Testallesda = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function


    ''' <summary>
    ''' Works through a separate connection, dbvl, after closing the three shared AppGlobals
    ''' connections. BMitRechte decides which one extra name joins the three fixed names: the
    ''' versioned database when False, or the name under LookupString(21508) when True.
    ''' </summary>
    Public Shared Sub Datenbankenlöschen(BMitRechte As Boolean)
        Dim dbvl As DatenbankVerbindung = Nothing
        Try
            dbvl = New DatenbankVerbindung(ResourceStrings.LookupString(33196))
            Dim listDB As New List(Of String)
            listDB.Add(ResourceStrings.LookupString(273275))
            listDB.Add(ResourceStrings.LookupString(421800))
            listDB.Add(ResourceStrings.LookupString(421377))
            ' The two If blocks test opposite conditions, so exactly one extra name is added.
            If Not BMitRechte Then
                Dim strDb As String = ResourceStrings.LookupString(18190) & My.Application.Info.Version.Major
                listDB.Add(strDb)
            End If
            If BMitRechte Then
                listDB.Add(ResourceStrings.LookupString(21508))
            End If
            If AppGlobals.SecondaryConnection IsNot Nothing Then
                If AppGlobals.SecondaryConnection.IstVerbunden Then AppGlobals.SecondaryConnection.Trennen()
            End If

            If AppGlobals.FDB IsNot Nothing Then
                If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()
            End If

            If AppGlobals.DataConnection IsNot Nothing Then
                If AppGlobals.DataConnection.IstVerbunden Then AppGlobals.DataConnection.Trennen()
            End If

            Thread.Sleep(1000)

            dbvl.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)

            Dim db As New DBDaten(dbvl)
            Dim dbstr As String = ""

            For Each dbName As String In listDB

                ' The return value of HoleDaten is ignored. Only a lookup that yields exactly one
                ' row goes on; zero rows or several rows skip that name.
                db.HoleDaten(ResourceStrings.LookupString(421311) & dbName & ResourceStrings.LookupString(34118), True, False)
                If db.AnzahlZeilen = 1 Then
                    ' For this one name, the database is kept when DataConnection's check query
                    ' returns 9, the same value Testallesda expects.
                    If dbName = ResourceStrings.LookupString(21508) Then
                        Dim comp As New DBDaten(AppGlobals.DataConnection)
                        If comp.HoleDaten(ResourceStrings.LookupString(421755), True, False) Then
                            If CInt(comp.Tabelle.Rows(0).Item(0)) = 9 Then
                                Continue For
                            End If
                        End If
                    End If
                    ' The command uses the name read from the looked-up row, not dbName itself.
                    dbstr = db.Tabelle.Rows(0).Item(ResourceStrings.LookupString(312630)).ToString()
                    If dbstr.StartsWith(ResourceStrings.LookupString(18190)) Then
                        ' The version is parsed from characters 5 and 6 of dbName, for example
                        ' "12" gives 12. Versions below the running major version are skipped,
                        ' while current or newer ones reach the command. Non-digits there make
                        ' CInt throw, which ends the whole loop through the Catch.
                        Dim dbv As Integer = CInt(dbName.Substring(4, 2))

                        If dbv < My.Application.Info.Version.Major Then
                            Continue For
                        End If
                    End If
                    Dim ganz As String
                    ganz = ResourceStrings.LookupString(359313) & dbstr & ResourceStrings.LookupString(14645)

                    db.pfcSqlCmd(ganz, False)
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' The Finally ensures dbvl is disconnected even when a name in the middle of the list
            ' throws.
            If dbvl IsNot Nothing AndAlso dbvl.IstVerbunden Then dbvl.Trennen()
        End Try
    End Sub
#End Region

#Region " OnPaint "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Paints the background on the form.
    ''' </summary>
    ''' <param name="e"></param>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        ' The background split point is a third of the width, so a 900-pixel-wide form passes 300.
        Call modShared.sbBckCol(Me, e, _backColorIndex, CInt(Width / 3), 0, 0)
    End Sub
#End Region

    ''' <summary>
    ''' The OK button closes the dialog with DialogResult.Cancel, so callers cannot tell it apart
    ''' from cancelling by the result alone.
    ''' </summary>
    Private Sub CloseWithResult(sender As System.Object, e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing the grid selection leaves no selected row, so LoadSelectedRow then does nothing
    ''' until a row is chosen again.
    ''' </summary>
    Private Sub ClearSelectionIfEmpty(sender As Object, e As EventArgs) Handles DatabaseTextBox.TextChanged
        If DatabaseTextBox.Text.Length > 0 Then
            DatabaseGrid.ClearSelection()
        End If

    End Sub

    Private Sub OnRowSelectionChanged(sender As System.Object, e As System.EventArgs) Handles TakeOverButton.Click
        Call LoadSelectedRow()
    End Sub


    Private Sub OnCellClick(sender As System.Object, e As DataGridViewCellEventArgs) Handles DatabaseGrid.CellDoubleClick
        Call LoadSelectedRow()
    End Sub
    ''' <summary>
    ''' Acts only when exactly one row is selected. A 0 in column 2 or an empty column 1 shows the
    ''' same information message. Otherwise column 0 goes to the server box and column 1 to the
    ''' database box. Setting DatabaseTextBox.Text raises TextChanged, which clears the grid
    ''' selection because the text is non-empty.
    ''' </summary>
    Private Sub LoadSelectedRow()
        If DatabaseGrid.SelectedRows.Count = 1 Then
            If CInt(DatabaseGrid.SelectedRows(0).Cells(2).Value) = 0 Then
                MsgBox(ResourceStrings.LookupString(421249), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Else
                If DatabaseGrid.SelectedRows(0).Cells(1).Value.ToString() = "" Then
                    MsgBox(ResourceStrings.LookupString(421249), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Else
                    ServerTextBox.Text = DatabaseGrid.SelectedRows(0).Cells(0).Value.ToString()
                    DatabaseTextBox.Text = DatabaseGrid.SelectedRows(0).Cells(1).Value.ToString()
                    UserNameTextBox.Focus()
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' F1 opens the help first and then takes part in the sequence like any other key, so pressing
    ''' it mid-sequence resets progress. The sequence is 1 or 6, then 3 or 4, then U or S, then 5 or
    ''' 2. For example, 1, 3, U, 2 reaches step 4 on its last key.
    ''' </summary>
    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
        Select Case _keySequenceStep
            Case 0
                If e.KeyCode = Keys.D1 Or e.KeyCode = Keys.D6 Then
                    If _keySequenceStep = 0 Then _keySequenceStep = 1
                End If
            Case 1
                If e.KeyCode = Keys.D3 Or e.KeyCode = Keys.D4 Then
                    If _keySequenceStep = 1 Then _keySequenceStep = 2 Else _keySequenceStep = 0
                Else
                    _keySequenceStep = 0
                End If
            Case 2
                If e.KeyCode = Keys.U Or e.KeyCode = Keys.S Then
                    If _keySequenceStep = 2 Then _keySequenceStep = 3 Else _keySequenceStep = 0
                Else
                    _keySequenceStep = 0
                End If
            Case 3
                If e.KeyCode = Keys.D5 Or e.KeyCode = Keys.D2 Then
                    If _keySequenceStep = 3 Then _keySequenceStep = 4 Else _keySequenceStep = 0
                Else
                    _keySequenceStep = 0
                End If
        End Select
        ' Step 4 can only be reached by the key just pressed being D5 or D2, because it is reset
        ' to 0 below. That means one of the two branches always runs here.
        If _keySequenceStep = 4 Then
            If (e.KeyCode = Keys.D2) Then
                ' D2 toggles the server-check setting: the value written, and the message shown,
                ' depend on the current appCheckServer.
                If (My.Settings.appCheckServer) Then
                    DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(27486), ResourceStrings.LookupString(135467), True)
                    MsgBox(ResourceStrings.LookupString(421178))
                Else
                    DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(27486), ResourceStrings.LookupString(9852), True)
                    MsgBox(ResourceStrings.LookupString(421122))
                End If
            ElseIf (e.KeyCode = Keys.D5) Then
                ' D5 does the same for the user-check setting, based on appCheckUser.
                If (My.Settings.appCheckUser) Then
                    DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(21251), ResourceStrings.LookupString(135467), True)
                    MsgBox(ResourceStrings.LookupString(421228))
                Else
                    DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(21251), ResourceStrings.LookupString(9852), True)
                    MsgBox(ResourceStrings.LookupString(414386))
                End If
            End If
            _keySequenceStep = 0
            ' Saving and then reloading makes My.Settings hold the persisted values before the
            ' next sequence reads appCheckServer or appCheckUser.
            My.Settings.Save()
            My.Settings.Reload()
        End If
    End Sub

    Private Sub ShowHelpPage(sender As Object, e As EventArgs) Handles HelpMenuItem.Click
        Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

    Private Sub ShowFilmHelp(sender As Object, e As EventArgs) Handles FilmHelpButton.Click
        Hilfe.showFilm(Me.Name.ToString())
    End Sub

    ''' <summary>
    ''' Appends each line of the file, followed by a resource-string separator, to wl. wl is not
    ''' cleared first, so the text adds to whatever the caller passed in. Encoding.Default reads
    ''' with the system's ANSI code page. On an error, the lines already read stay in wl.
    ''' </summary>
    Private Sub ReadFileInto(ByRef wl As String, fp As String)

        Dim sr As StreamReader = Nothing
        Dim fs As FileStream = Nothing
        Try

            fs = File.Open(fp, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs, System.Text.Encoding.Default)

            Dim z As String

            Do While Not sr.EndOfStream
                z = sr.ReadLine()
                wl = wl & z & ResourceStrings.LookupString(29612)
            Loop

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            If Not sr Is Nothing Then sr.Close()
            If Not fs Is Nothing Then fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one numbered licence entry for each grid row whose column 1 is non-empty, then fills
    ''' the remaining numbers up to HostLabel's value with the free marker. For example, two filled
    ''' rows and HostLabel "5" give entries 1 and 2 from the grid and 3 to 5 free. The first failed
    ''' write stops the method with False. An exception is reported but does not itself change the
    ''' result.
    ''' </summary>
    Private Function SaveLicenseEntries() As Boolean
        SaveLicenseEntries = True
        Dim gef As Integer

        Dim lic As String
        Dim lkcod As String

        Try
            gef = 0
            For Each tgk As DataGridViewRow In ResultsGrid.Rows
                If Not tgk.Cells(1).Value.ToString() = "" Then
                    gef += 1
                    ' Each entry joins columns 1, 2 and 3 with the same separator.
                    lkcod = tgk.Cells(1).Value.ToString() & ResourceStrings.LookupString(22790) & tgk.Cells(2).Value.ToString() & ResourceStrings.LookupString(22790) & tgk.Cells(3).Value.ToString()
                    If Not clsLicense.setIniVal(clsLicense.iniSektionLic, CStr(gef) & ResourceStrings.LookupString(22237), lkcod, ResourceStrings.LookupString(22152)) Then
                        SaveLicenseEntries = False
                        Exit For
                    End If
                End If
            Next
            If SaveLicenseEntries Then
                ' gef resumes after the last number written. If HostLabel is not larger than gef,
                ' no free entries are written.
                For gef = gef + 1 To CInt(HostLabel.Text)
                    lic = clsLicense.licIsFree
                    If Not clsLicense.setIniVal(clsLicense.iniSektionLic, CStr(gef) & ResourceStrings.LookupString(22237), lic, ResourceStrings.LookupString(22152)) Then
                        SaveLicenseEntries = False
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' If the licence ini is not writable, it shows a message and saves nothing. Entries are saved
    ''' only after a key was accepted (_initialized). A failure in either step shows the same
    ''' not-writable message. e.Cancel is never set, so the form closes in every case.
    ''' </summary>
    Private Sub ValidateOnClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        Dim formOK As Boolean
        formOK = True
        Dim LicVz As String = clsLicense.getIniPath(True)

        If Not clsLicense.chkIniCanWrite(LicVz.ToString()) Then
            MsgBox(ResourceStrings.LookupString(423947) & LicVz & ResourceStrings.LookupString(24430))
            Exit Sub
        End If
        If _initialized Then
            If Not SaveLicenseEntries() Then formOK = False
        End If

        If formOK Then
            If Not ValidateAndStoreAmsNumber() Then formOK = False
        End If
        If formOK Then
            Exit Sub
        End If
        MsgBox(ResourceStrings.LookupString(423947) & LicVz & ResourceStrings.LookupString(24430))
    End Sub

    ''' <summary>
    ''' Decodes both the typed key and the stored key, then applies checks in order. An identical
    ''' key is rejected, and the new key must be numeric with 16 characters. Characters 4 to 9 must
    ''' match the stored key, characters 11 and 12 must equal the major version, and the ini must be
    ''' writable. The first check that fails fills lkBF, and the later checks are skipped. For
    ''' example, a decoded key with "12" at characters 11 and 12 passes the version check only under
    ''' major version 12.
    ''' </summary>
    Private Sub ValidateLicenseKey(sender As System.Object, e As System.EventArgs) Handles LicenseKeyButton.Click
        Dim lk As String = InputBox(ResourceStrings.LookupString(414362), ResourceStrings.LookupString(421930), clsLicense.getLicKey())
        Dim lkBF As String = ""
        Dim vergl As String = clsLicense.getLicKey()
        ' An empty result, which is also what InputBox returns on cancel, ends the handler.
        If lk.Length = 0 Then Exit Sub

        vergl = clsLicense.DeCode(vergl)
        lk = clsLicense.DeCode(lk)
        If vergl = lk Then lkBF = ResourceStrings.LookupString(414444)
        If lkBF = "" Then
            If Not IsNumeric(lk) Or Not Len(lk) = 16 Then lkBF = ResourceStrings.LookupString(414404)
        End If
        If lkBF = "" Then
            If Not vergl.Substring(3, 6) = lk.Substring(3, 6) Then lkBF = ResourceStrings.LookupString(414250)
        End If
        If lkBF = "" Then
            If Not CInt(lk.Substring(10, 2)) = My.Application.Info.Version.Major Then
                lkBF = ResourceStrings.LookupString(414322) & CStr(CInt(lk.Substring(10, 2))) & ResourceStrings.LookupString(414299) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(414614)
            End If
        End If
        If lkBF = "" Then
            Dim licfp As String = clsLicense.getIniPath(True)
            If Not clsLicense.chkIniCanWrite(licfp.ToString()) Then lkBF = ResourceStrings.LookupString(423947) & licfp & ResourceStrings.LookupString(24430)
        End If
        If Not lkBF = "" Then
            MsgBox(lkBF, MsgBoxStyle.Information, ResourceStrings.LookupString(414610))
            Exit Sub
        End If
        ' This is a string comparison, so "005" is lower than "010". A lower prefix asks for
        ' confirmation before the key is stored.
        If lk.Substring(0, 3) < vergl.Substring(0, 3) Then
            If MsgBox(ResourceStrings.LookupString(414606), MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
        End If

        If clsLicense.setLicKey(clsLicense.Encode(lk)) Then
            ' The licence count is taken from the first three digits of the previously stored key,
            ' vergl, not from the new key.
            clsLicense.setLicAmntToIni(CInt(vergl.Substring(0, 3)))
            clsLicense.setTestLicAmntToIni()
            clsLicense.setLicKeyCuReg(clsLicense.Encode(lk))
            ShowWaitDialog()
            StatusLabel.Text = clsLicense.Encode(lk)
            ShowLicenseCount()
            LoadServerNumber()
            ' Setting _initialized lets ValidateOnClosing save the licence entries when the form
            ' closes.
            _initialized = True
        End If
    End Sub
End Class
