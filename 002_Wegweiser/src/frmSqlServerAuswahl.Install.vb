Option Strict Off
Option Explicit On

Imports Wegweiser.clsVerschl
Imports System.IO
Imports System.Threading
Imports System.Threading.Thread
Imports combit.ListLabel26
Imports System.Data.Odbc
Imports lorreVel.clsJvErr
Imports lorreVel.Const
Imports lorreVel.Types
Imports lorreVel
Imports lorreVel.SQLWerte

Partial Public Class frmSqlServerAuswahl
    Inherits Form

    ''' <summary>
    ''' Installs the main database for the current major version by running six SQL scripts in a
    ''' fixed order. Returns False if any script fails or an exception escapes.
    ''' </summary>
    Public Shared Function Datbauinstall(ByVal dbInstanz As DatenbankVerbindung, ByVal prgBarText As clsPbText, ByVal meinPfad As String) As Boolean
        Try
            Dim ok As Boolean = True
            If dbInstanz.IstVerbunden Then
                dbInstanz.Trennen()
            End If
            ' Any open connection is closed first so that the connection below is always opened
            ' with these settings.
            dbInstanz.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)
            Dim daten As New DBDaten(dbInstanz)
            daten.HoleDaten(ResourceStrings.LookupString(414660) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(22239), True, False)
            ' Any row count other than exactly 1 starts the install, so zero rows and duplicate
            ' rows both run the scripts.
            If daten.AnzahlZeilen <> 1 Then
                ' The progress thread receives prgBarText. Its text fields are set before Start so
                ' the thread sees the final values.
                Dim fortschritt As New Thread(AddressOf ProgressBarWorker.RunProgress)
                prgBarText.txtText = ResourceStrings.LookupString(414485) & CStr(My.Application.Info.Version.Major)
                prgBarText.txtFrom = ResourceStrings.LookupString(24384)
                prgBarText.txtTo = ResourceStrings.LookupString(59648)
                Try
                    Try
                        fortschritt.Start(prgBarText)
                        Dim sql As String = File.ReadAllText(meinPfad & ResourceStrings.LookupString(414475), System.Text.Encoding.UTF8)
                        ' The placeholders are replaced before execution, so the scripts must hold
                        ' them literally. The configured data path goes into the script text as it
                        ' stands.
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        Try
                            ' A failing script only sets ok to False. The remaining scripts still
                            ' run in order, so later scripts must tolerate earlier ones having
                            ' failed.
                            daten.pfcSqlCmd(sql, False)
                        Catch exSkript As Exception
                            MsgBox(ResourceStrings.LookupString(414566))
                            clsJvErr.jvErr(exSkript, False, "", "", False, ResourceStrings.LookupString(29313))
                            ok = False
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(414550), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        Try
                            daten.pfcSqlCmd(sql, False)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, True, "", "", False, ResourceStrings.LookupString(29313))
                            MsgBox(ResourceStrings.LookupString(414534))
                            ok = False
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(413878), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        Try
                            daten.pfcSqlCmd(sql, False)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, True, "", "", False, ResourceStrings.LookupString(29313))
                            MsgBox(ResourceStrings.LookupString(413862))
                            ok = False
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(413846), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        Try
                            daten.pfcSqlCmd(sql, False)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, True, "", "", False, ResourceStrings.LookupString(29313))
                            MsgBox(ResourceStrings.LookupString(413830))
                            ok = False
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(413942), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        Try
                            daten.pfcSqlCmd(sql, False)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, True, "", "", False, ResourceStrings.LookupString(29313))
                            MsgBox(ResourceStrings.LookupString(413926))
                            ok = False
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(413910), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        Try
                            daten.pfcSqlCmd(sql, False)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, True, "", "", False, ResourceStrings.LookupString(29313))
                            MsgBox(ResourceStrings.LookupString(413894))
                            ok = False
                        End Try
                    Catch exInstall As Exception
                        ok = False
                    End Try
                Finally
                    ' Abort ends the progress thread on .NET Framework. The loop then polls every
                    ' 100 ms until the thread has really ended, so no progress window outlives the
                    ' install.
                    fortschritt.Abort()
                    While fortschritt.IsAlive
                        Sleep(100)
                    End While
                End Try
            End If
            ' When exactly one row was found, no script runs and True is returned.
            Datbauinstall = ok
        Catch ex As Exception
            ' An exception here skips the assignment above, so the function returns the Boolean
            ' default, False.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Installs test data for the current major version. Errors are only logged, and the caller
    ''' gets no result.
    ''' </summary>
    Public Shared Sub Testinstall(ByVal dbInstanz As DatenbankVerbindung, ByVal prgBarText As clsPbText, ByVal meinPfad As String)
        Try
            If dbInstanz.IstVerbunden Then
                dbInstanz.Trennen()
            End If
            dbInstanz.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)
            Dim daten As New DBDaten(dbInstanz)
            daten.HoleDaten(ResourceStrings.LookupString(413750) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(22239), True, False)
            If Not (daten.AnzahlZeilen = 1) Then
                Dim fortschritt As New Thread(AddressOf ProgressBarWorker.RunProgress)
                Try
                    Try
                        prgBarText.txtText = ResourceStrings.LookupString(413721) & CStr(My.Application.Info.Version.Major)
                        prgBarText.txtFrom = ResourceStrings.LookupString(23882)
                        prgBarText.txtTo = ResourceStrings.LookupString(59648)
                        fortschritt.Start(prgBarText)
                        Dim sql As String = File.ReadAllText(meinPfad & ResourceStrings.LookupString(18190) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(413809), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        Try
                            ' Unlike Datbauinstall, the second argument here is True, and a
                            ' failing script shows no message and does not stop the second script.
                            daten.pfcSqlCmd(sql, True)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, False, "", "", False, ResourceStrings.LookupString(29313))
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(18190) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(413799), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        Try
                            daten.pfcSqlCmd(sql, True)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, False, "", "", False, ResourceStrings.LookupString(29313))
                        End Try
                    Catch exInstall As Exception
                    End Try
                Finally
                    fortschritt.Abort()
                    While fortschritt.IsAlive
                        Sleep(100)
                    End While
                End Try
            End If

            ' The version row is written only when the global data connection was not already open
            ' on entry.
            If Not AppGlobals.DataConnection.IstVerbunden Then
                Try
                    ' A failed connect is swallowed. The IstVerbunden check below decides whether
                    ' to continue.
                    AppGlobals.DataConnection.Verbinden(ResourceStrings.LookupString(21508), "", False, True, True)
                Catch exVerbinden As Exception
                End Try
                If AppGlobals.DataConnection.IstVerbunden Then
                    Dim versionen As New DBDaten(AppGlobals.DataConnection)
                    versionen.HoleDaten(ResourceStrings.LookupString(413805) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(22239), True, False)
                    ' A row is inserted only when none exists for this version, so repeated runs
                    ' add no duplicates. The second column is set to 1.
                    If versionen.AnzahlZeilen = 0 Then
                        Dim zeile As DataRow = versionen.Tabelle.NewRow()
                        zeile(ResourceStrings.LookupString(414128)) = ResourceStrings.LookupString(18190) & CStr(My.Application.Info.Version.Major)
                        zeile(ResourceStrings.LookupString(218578)) = 1
                        versionen.Tabelle.Rows.Add(zeile)
                        versionen.Speichern("", Nothing)
                        ' The connection is closed only after an insert. If a row already existed,
                        ' it stays open.
                        AppGlobals.DataConnection.Trennen()
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Installs templates. This method disconnects without first checking IstVerbunden.
    ''' </summary>
    Public Shared Sub Templateinstall(ByVal dbInstanz As DatenbankVerbindung, ByVal prgBarText As clsPbText, ByVal meinPfad As String)
        Try
            dbInstanz.Trennen()
            dbInstanz.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)
            Dim daten As New DBDaten(dbInstanz)
            daten.HoleDaten(ResourceStrings.LookupString(414137) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(414094), True, False)
            If daten.AnzahlZeilen <> 1 Then
                Dim fortschritt As New Thread(AddressOf ProgressBarWorker.RunProgress)
                Try
                    Try
                        prgBarText.txtText = ResourceStrings.LookupString(414196) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(421377)
                        prgBarText.txtFrom = ResourceStrings.LookupString(59678)
                        prgBarText.txtTo = ResourceStrings.LookupString(59648)
                        fortschritt.Start(prgBarText)
                        Dim sql As String = File.ReadAllText(meinPfad & ResourceStrings.LookupString(271639) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(414190), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        Try
                            daten.pfcSqlCmd(sql, True)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, False, "", "", False, ResourceStrings.LookupString(29313))
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(271639) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(414172), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        Try
                            daten.pfcSqlCmd(sql, True)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, False, "", "", False, ResourceStrings.LookupString(29313))
                        End Try
                    Catch exInstall As Exception
                    End Try
                Finally
                    fortschritt.Abort()
                End Try
                ' The wait sits after the Finally block. The inner Catch swallows every script
                ' error, so the wait is normally reached.
                While fortschritt.IsAlive
                    Sleep(100)
                End While
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Shared Sub TemplateOhneInstall(ByVal dbInstanz As DatenbankVerbindung, ByVal prgBarText As clsPbText, ByVal meinPfad As String)
        Try
            ' This connects without disconnecting first, so it assumes dbInstanz is not already in
            ' use.
            dbInstanz.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)
            Dim daten As New DBDaten(dbInstanz)
            daten.HoleDaten(ResourceStrings.LookupString(414137) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(414154), True, False)
            If Not (daten.AnzahlZeilen = 1) Then
                Dim fortschritt As New Thread(AddressOf ProgressBarWorker.RunProgress)
                Try
                    Try
                        prgBarText.txtText = ResourceStrings.LookupString(414196) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(414008)
                        prgBarText.txtFrom = ResourceStrings.LookupString(59648)
                        prgBarText.txtTo = ResourceStrings.LookupString(59648)
                        fortschritt.Start(prgBarText)
                        Dim sql As String = File.ReadAllText(meinPfad & ResourceStrings.LookupString(271639) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(413996), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        Try
                            daten.pfcSqlCmd(sql, True)
                        Catch exSkript As Exception
                            ' Unlike the other install methods, jvErr gets True as its fifth
                            ' argument here.
                            clsJvErr.jvErr(exSkript, False, "", "", True, ResourceStrings.LookupString(29313))
                        End Try

                        sql = File.ReadAllText(meinPfad & ResourceStrings.LookupString(271639) & CStr(My.Application.Info.Version.Major) & ResourceStrings.LookupString(413954), System.Text.Encoding.UTF8)
                        sql = sql.Replace(ResourceStrings.LookupString(419050), SQLWerte.exCfgSqlInstDataPath)
                        sql = sql.Replace(ResourceStrings.LookupString(414587), ResourceStrings.LookupString(29612))
                        Try
                            daten.pfcSqlCmd(sql, True)
                        Catch exSkript As Exception
                            clsJvErr.jvErr(exSkript, False, "", "", True, ResourceStrings.LookupString(29313))
                        End Try
                    Catch exInstall As Exception
                        clsJvErr.jvErr(exInstall, False, "", "", True, ResourceStrings.LookupString(29313))
                    End Try
                Finally
                    fortschritt.Abort()
                End Try
                While fortschritt.IsAlive
                    Sleep(100)
                End While
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Adds a column to an existing schema when it is missing. Each later step runs only while ok
    ''' is still True.
    ''' </summary>
    Private Sub UpgradeSchema()
        Try
            Dim daten As New DBDaten(AppGlobals.DataConnection)
            Dim ok As Boolean = True
            If AppGlobals.DataConnection.IstVerbunden Then
                daten.HoleDaten(ResourceStrings.LookupString(414072), True, False)
                Dim gefunden As Boolean = False
                ' The column is found by scanning the result set's column names, so the query must
                ' return that column when it exists.
                For i As Integer = 0 To daten.Tabelle.Columns.Count - 1
                    If daten.Tabelle.Columns(i).ColumnName = ResourceStrings.LookupString(362711) Then
                        gefunden = True
                        Exit For
                    End If
                Next
                If Not gefunden Then
                    Dim sql As String = ResourceStrings.LookupString(414035)
                    Dim befehl As New DBDaten(AppGlobals.DataConnection)
                    If Not befehl.pfcSqlCmd(sql, False) Then ok = False
                    Dim constraintName As String = ""
                    Dim abfrage As New DBDaten(AppGlobals.DataConnection)
                    sql = ResourceStrings.LookupString(415407)
                    abfrage.HoleDaten(sql, True, False)
                    ' If the lookup returns no row, the constraint name is unknown and both later
                    ' commands are skipped.
                    If abfrage.AnzahlZeilen = 0 Then ok = False
                    If ok Then
                        ' Only the first row is used. Any further rows are ignored.
                        constraintName = CStr(abfrage.Tabelle.Rows(0)(ResourceStrings.LookupString(312630)))
                        ' The constraint name read from the database is appended directly to the
                        ' command text.
                        sql = ResourceStrings.LookupString(415447) & constraintName
                        If Not befehl.pfcSqlCmd(sql, False) Then ok = False
                    End If
                    If ok Then
                        sql = ResourceStrings.LookupString(415283)
                        If Not befehl.pfcSqlCmd(sql, False) Then ok = False
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Writes the connection settings. The login name and password are passed through
    ''' clsVerschl.TextVerschluesseln, while the server name and data path are stored as they are.
    ''' </summary>
    Private Sub SaveSqlServerSettings()
        DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(28513), ResourceStrings.LookupString(415353), False)
        DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(24903), SQLWerte.exCfgSqlInstServername, False)
        DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(26275), SQLWerte.exCfgSqlInstDataPath, False)
        DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(26294), clsVerschl.TextVerschluesseln(SQLWerte.exCfgSqlInstAnmeldename), False)
        ' Only this last call passes True as the third argument. The other four pass False.
        DatabaseUpdater.SetXmlSetting(ResourceStrings.LookupString(26300), clsVerschl.TextVerschluesseln(SQLWerte.exCfgSqlInstKennwort), True)
    End Sub

    Private Sub HandlePlaceholder(ByVal sender As Object, ByVal e As EventArgs) Handles PortTextBox.TextChanged, TimeoutTextBox.TextChanged, FilterTextBox.TextChanged, HostTextBox.TextChanged, NameTextBox.TextChanged
    End Sub

    ''' <summary>
    ''' Returns True when an empty number was cleared or a valid number was stored. An invalid
    ''' number shows a message, returns False and stores nothing.
    ''' </summary>
    Private Function ValidateAndStoreAmsNumber() As Boolean
        ValidateAndStoreAmsNumber = True
        If BuildAmsNumber() = "" Then
            ' An empty number overwrites the stored value with an empty string, and the result of
            ' setIniVal is returned.
            ValidateAndStoreAmsNumber = clsLicense.setIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(22158), "", ResourceStrings.LookupString(22152))
        Else
            ' BuildAmsNumber rereads the text boxes on every call, so all three calls here see the
            ' same value only while the boxes are unchanged.
            If Not clsAms.checkAmsNr(BuildAmsNumber(), True, False) Then
                MsgBox(ResourceStrings.LookupString(415330))
                ValidateAndStoreAmsNumber = False
            End If
            If ValidateAndStoreAmsNumber Then
                If Not clsLicense.setIniVal(ResourceStrings.LookupString(22150), ResourceStrings.LookupString(22158), BuildAmsNumber(), ResourceStrings.LookupString(22152)) Then ValidateAndStoreAmsNumber = False
            End If
        End If
    End Function

    Private Sub FillAmsNumberBoxes()
        ' VB's And does not short-circuit, so checkAmsNr runs even for an empty number. The boxes
        ' are filled only when the stored number passes the check.
        If _amsNumber <> "" And clsAms.checkAmsNr(_amsNumber, True, False) Then
            ' The substrings assume a 20-character layout: 5 + 1 + 2 + 1 + 2 + 1 + 5 + 1 + 2.
            ' Field starts are at 0, 6, 9, 12 and 18, with separators at 5, 8, 11 and 17. A
            ' shorter string would make Substring throw.
            NameTextBox.Text = _amsNumber.Substring(0, 5)
            HostTextBox.Text = _amsNumber.Substring(6, 2)
            FilterTextBox.Text = _amsNumber.Substring(9, 2)
            TimeoutTextBox.Text = _amsNumber.Substring(12, 5)
            PortTextBox.Text = _amsNumber.Substring(18, 2)
        End If
    End Sub

    ''' <summary>
    ''' Joins the five boxes with separators in the same order that FillAmsNumberBoxes splits them.
    ''' </summary>
    Function BuildAmsNumber() As String

        BuildAmsNumber = NameTextBox.Text & ResourceStrings.LookupString(29327) _
            & HostTextBox.Text & ResourceStrings.LookupString(22237) _
            & FilterTextBox.Text & ResourceStrings.LookupString(29327) _
            & TimeoutTextBox.Text & ResourceStrings.LookupString(22235) _
            & PortTextBox.Text

        ' A result equal to this fixed value is treated as no number, and callers then get an
        ' empty string.
        If BuildAmsNumber = ResourceStrings.LookupString(415622) Then
            BuildAmsNumber = ""
        End If

    End Function

    Private Sub OnCheckAmsNumber(ByVal sender As Object, ByVal e As EventArgs) Handles CheckAmsButton.Click
        Dim meldung As String
        If BuildAmsNumber() <> "" Then
            ' The second argument is False here but True in the save path. The result of the check
            ' is not used.
            clsAms.checkAmsNr(BuildAmsNumber(), False, False)
        End If
        meldung = ResourceStrings.LookupString(415617)
        MsgBox(meldung, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
    End Sub

    Private Sub ClearAmsNumberBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles ClearAmsButton.Click
        NameTextBox.Text = ""
        HostTextBox.Text = ""
        FilterTextBox.Text = ""
        TimeoutTextBox.Text = ""
        PortTextBox.Text = ""
    End Sub

    Private Sub OnShowInfo(ByVal sender As Object, ByVal e As EventArgs) Handles InfoButton.Click
        MsgBox(ResourceStrings.LookupString(414789), MsgBoxStyle.Information, ResourceStrings.LookupString(116186))
    End Sub

End Class
