' Collects a usage-tracking table from the database into a text file, checks write access, copies
' linked documents into the folder set in globMnoPath, and moves values between a DataRow and form
' controls. The form helpers all rely on one naming rule: a control's name minus its first three
' characters is the column name, so "txtOrt" maps to column "Ort". setTextfieldValues,
' BelegeDatenreihe and Felderleeren share a convention in which a date picker showing the blank
' custom format " " stands for a null value. Each of them walks nested containers recursively.
' Most methods catch errors and pass them to jvErr instead of raising them to the caller.
Imports ww.wwNetAPI
Imports ww.wwNetAPI.modAPI
Imports System
Imports ww.wwTypen
Imports ww.wwConst
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports lorreVel.clsJvErr
Imports System.Threading
Imports System.Data.OleDb
Imports System.Text
Imports System.Windows.Forms
Imports System.IO
Imports System.Globalization

Imports parCon = ww.wwTypen.clsWinParam.Constants
Imports compCon = ww.wwTypen.cInstanzDaten.Compare
Imports mainCon = ww.wwTypen.clsMandant.Constants
Imports lorreVel
Imports basKl
Imports gef

Partial Module ModGlobal

#Region "Declarations"

    ''' <summary>
    ''' Names of data subdirectories; sbAppTrackToDat uses element 6 as the folder for jvApp.dat.
    ''' </summary>
    Public gArDataSubdirs() As String

    ''' <summary>
    ''' Base path that the subdirectory name is appended to directly; no separator is inserted
    ''' between the two.
    ''' </summary>
    Public gAppDataPath As String

#End Region

#Region "DB Tracking"

    ''' <remarks>Datei jvApp.dat auf Laufwerk m: zusammenführen</remarks>
    Public Sub sbAppTrackToDat()
        ' When tracking is switched off, neither the file nor the table is touched.
        If Not gTrack Then Exit Sub
        Dim pfad As String = gAppDataPath & gArDataSubdirs(6) & "\jvApp.dat"
        Dim DBWerkzeug As New DBDaten(AppGlobals.FDB)
        Dim hasDateidaten = False
        Dim hasstand = True
        Dim reihe As DataRow
        Dim reihen() As DataRow
        Dim dbReihe As DataRow
        ' Holds the label and count pairs read from the existing file, so they can be merged with
        ' the database rows before the file is rewritten.
        Dim tb = New DataTable("tblTmp")

        tb.Columns.Add("Label", GetType(String))
        tb.Columns.Add("Anzahl", GetType(Integer))

        Try

            ' With a closed connection the method returns before the file is read or created.
            If AppGlobals.FDB.Verbindung.State = ConnectionState.Closed Then
                Exit Sub
            End If
            ' Only in debug mode: if the probe query on tblAppTracker reports failure, the table
            ' is created with an autoincrement key.
            If gJvDebug Then
                If Not DBWerkzeug.pfcSqlCmd("SELECT * FROM tblAppTracker;", True) Then
                    Dim sql As String
                    sql = "CREATE TABLE tblAppTracker ( ID Autoincrement, Label Text(255), Anzahl Integer, Primary Key(ID));"
                    DBWerkzeug.pfcSqlCmd(sql, False)
                End If
            End If
            DBWerkzeug.HoleDaten("SELECT * FROM tblAppTracker;", True, False)
            ' An empty table means nothing new to merge, so the file is left as it is and nothing
            ' is deleted.
            If DBWerkzeug.AnzahlZeilen = 0 Then
                Exit Sub
            End If

            If Not File.Exists(pfad) Then
                ' Creates an empty file; hasstand = False then makes the database rows be written
                ' unchanged, with no merge.
                File.Open(pfad, FileMode.CreateNew).Close()
                hasstand = False
            Else
                'Stand aus Datei holen
                Dim data As FileStream = Nothing
                Dim SR As StreamReader
                Dim zeile As String
                Dim saetze() As String
                Dim trenner As String = " "

                Try
                    data = File.Open(pfad, FileMode.Open, FileAccess.Read)
                    SR = New StreamReader(data, System.Text.Encoding.Default)
                    ' Each line is split on single spaces: the first token is the label and the
                    ' second is the count, so "Suche 4" gives Label "Suche" and Anzahl 4. Lines of
                    ' three characters or fewer are skipped.
                    While Not SR.EndOfStream
                        zeile = SR.ReadLine
                        If zeile.Length > 3 Then
                            saetze = Split(zeile, trenner)
                            reihe = tb.Rows.Add
                            reihe.Item("Label") = saetze(0)
                            reihe.Item("Anzahl") = saetze(1)
                        End If
                    End While
                Catch ex As Exception
                    ' A read error is only shown to the user; the merge then goes on with the rows
                    ' read up to that point.
                    MsgBox(ex.Message)
                Finally
                    data.Close()
                    data = Nothing
                End Try

            End If

            'Stand in Dateu aktualisieren
            Dim DStream As New StreamWriter(pfad, False)
            If hasstand Then
                For Each dbReihe In DBWerkzeug.Tabelle.Rows
                    ' Single quotes in the label are doubled so the DataTable.Select filter stays
                    ' a valid string literal.
                    reihen = tb.Select("Label='" & dbReihe.Item("Label").ToString.Replace("'", "''") & "'")
                    If reihen.Length = 1 Then
                        ' Adds the database count to the stored count; file "Suche 4" plus
                        ' database "Suche 3" gives "Suche 7".
                        reihen(0).Item("Anzahl") = CInt(reihen(0).Item("Anzahl").ToString) + CInt(dbReihe.Item("Anzahl").ToString)
                    Else
                        ' Labels that are not yet in the file are appended as new rows.
                        reihe = tb.Rows.Add
                        reihe.Item("Label") = dbReihe.Item("Label")
                        reihe.Item("Anzahl") = dbReihe.Item("Anzahl")
                    End If
                Next
                ' Writes every row of tb, so labels that are in the file but not in the database
                ' keep their old totals.
                For Each reihe In tb.Rows
                    DStream.Write(reihe.Item("Label").ToString & " " & reihe.Item("Anzahl").ToString)
                    DStream.Write(vbCrLf)
                Next
            Else
                For Each dbReihe In DBWerkzeug.Tabelle.Rows
                    DStream.Write(dbReihe.Item("Label").ToString & " " & dbReihe.Item("Anzahl").ToString)
                    DStream.Write(vbCrLf)
                Next
            End If
            DStream.Close()
            'DB leeren

            For i As Integer = 0 To DBWerkzeug.Tabelle.Rows.Count - 1
                DBWerkzeug.Tabelle.Rows(i).Delete()
            Next
            ' Speichern persists the rows marked as deleted above.
            DBWerkzeug.Speichern("", Nothing)

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        Finally

        End Try

    End Sub

#End Region

#Region "Dokumentenmanagement"

    ''' <summary>
    ''' Prüfen, ob Schreibrechte auf einem Pfad vorhanden sind
    ''' </summary>
    ''' <remarks>Legt temporär eine Datei an, und löscht sie anschließend wieder</remarks>
    Public Function pfcChkFsRights(ByVal strPath As String) As Boolean
        ' Tests write access by creating a file with a fixed name in strPath. The result is True
        ' only if the write succeeds.
        Dim testfile As String
        Try
            testfile = strPath & "\kompAcsTest.txt"
            File.WriteAllText(testfile, "Schreibtest, kann gelöscht werden")
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Runs on both success and failure, so the probe file is removed in either case, along
            ' with any existing file of the same name.
            If File.Exists(testfile) Then
                File.Delete(testfile)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Synchronisiert alle Dokumente in einen Mitnahmeordner
    ''' </summary>
    ''' <remarks>Bedwingung sind Datenbankverknüpfung und das Setting globMnoAktiv in My.Settings</remarks>
    Public Sub refreshMtnOrd(Optional ByVal silent As Boolean = False)
        Dim datenbank As New DBDaten(AppGlobals.FDB)
        Dim DokPfd As String
        Dim MnoPfd As String
        Dim reihe As DataRow
        Dim fileOrd As FileInfo
        Dim fileMno As FileInfo
        Dim PfadSelekt As String
        Dim anzDok As Integer
        Dim fehlermeldung As String = ""
        Try


            ' Syncing only runs while globMnoAktiv is set.
            If Not My.Settings.globMnoAktiv Then
                Exit Sub
            End If
            ' An active setting with an empty path is switched off and saved, so later calls exit
            ' at the first check.
            If My.Settings.globMnoAktiv AndAlso My.Settings.globMnoPath = "" Then
                My.Settings.globMnoAktiv = False
                My.Settings.Save()
                Exit Sub
            End If

            ' Each row of Dok supplies a directory (dokPfad) and a file name (DokDateiName) for
            ' one linked document.
            datenbank.HoleDaten("Select * from Dok", True, False)

            Dim directoryMno As New System.IO.DirectoryInfo(My.Settings.globMnoPath)
            If Not directoryMno.Exists Then
                ' Creates the target folder on demand, including any missing parent folders.
                directoryMno.Create()
            End If

            For Each reihe In datenbank.Tabelle.Rows
                PfadSelekt = reihe("dokPfad").ToString
                ' Adds a trailing backslash so that the directory and the file name can be joined
                ' by plain concatenation.
                If Not PfadSelekt.EndsWith("\") Then
                    PfadSelekt = PfadSelekt & "\"
                End If
                DokPfd = PfadSelekt & reihe("DokDateiName").ToString
                fileOrd = New System.IO.FileInfo(DokPfd)
                Try
                    ' Source files that do not exist are skipped without any message.
                    If Not fileOrd.Exists Then
                        Continue For
                    End If
                    ' Read-only source files are not copied; they are added to the error list
                    ' instead.
                    If fileOrd.IsReadOnly Then
                        fehlermeldung = fehlermeldung & "Die Datei '" & DokPfd & "' kann nicht Kopiert werden. Zugriff verweigert" & vbCrLf
                        Continue For
                    End If

                    ' The target name is "mno_" plus the file name only, so documents with the
                    ' same name in different dokPfad folders map to the same target file.
                    MnoPfd = My.Settings.globMnoPath & "\mno_" & reihe("DokDateiName").ToString
                    ' Copies when the target is missing or the source was written later than the
                    ' target. An unchanged source is left alone, which makes repeated runs
                    ' incremental.
                    If Not File.Exists(MnoPfd) OrElse System.IO.File.GetLastWriteTime(DokPfd) > System.IO.File.GetLastWriteTime(MnoPfd) Then
                        fileOrd.CopyTo(MnoPfd, True)
                        anzDok += 1
                        Continue For
                    End If
                Catch ex2 As Exception
                    fehlermeldung = fehlermeldung & "Die Datei '" & DokPfd & "' wird momentan verwendet und kann nicht kopiert werden." & vbCrLf
                End Try


            Next
            ' Collected errors are shown once as a single message, unless silent is set.
            If silent = False AndAlso fehlermeldung <> "" Then
                fehlermeldung = "Fehler beim Versuch die folgende(n), zur Firmendatenbank verknüpfte(n) Datei(en) zu synchronisieren:" & vbCrLf & vbCrLf & fehlermeldung & vbCrLf & "Nähere Informationen finden Sie im Handbuch unter 'Mitnahmeordner'"
                MsgBox(fehlermeldung, vbInformation, "Fehler beim  Synchronisieren des Mitnahmeordners")
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub
#End Region


#Region "Formulare"
    ''' <summary>
    ''' Liefert das benutzerdefinierte Datumsformat
    ''' </summary>
    Public Function HoleDatumsFormat() As String
        Dim regionalformat As DateTimeFormatInfo

        ' Takes the short date pattern of the current thread's culture, for example "dd.MM.yyyy"
        ' under a German culture. This pattern is used for pickers that show a date.
        regionalformat = Thread.CurrentThread.CurrentCulture.DateTimeFormat
        HoleDatumsFormat = regionalformat.ShortDatePattern.ToString


    End Function
    ''' <summary>
    ''' Sets each TextBox and ComboBox MaxLength to the MaxLength of the column named by the control
    ''' name from its fourth character on. Other controls are searched recursively for their
    ''' children.
    ''' </summary>
    Public Sub setDatafieldLengths(ByVal Tabelle As DataTable, ByVal controlListe As Control.ControlCollection)

        Dim ctl As Object
        Dim TypName As String
        Dim colName As String
        Try

            For Each ctl In controlListe


                TypName = ctl.GetType.Name
                ' Matches on the exact type name, so subclasses of TextBox or ComboBox are not
                ' sized; they are only searched for child controls.
                Select Case TypName
                    Case "TextBox"
                        Try
                            ' A missing column or a rejected length raises an error here. It is
                            ' swallowed, so the control keeps its current limit and the loop
                            ' continues.
                            CType(ctl, TextBox).MaxLength = Tabelle.Columns.Item(Mid(CType(ctl, TextBox).Name, 4)).MaxLength
                        Catch
                        End Try

                    Case "ComboBox"
                        Try
                            CType(ctl, ComboBox).MaxLength = Tabelle.Columns.Item(Mid(CType(ctl, ComboBox).Name, 4)).MaxLength
                        Catch ex As Exception
                        End Try

                    Case Else
                        If TypeOf (ctl) Is System.Windows.Forms.Control Then
                            With CType(ctl, Windows.Forms.Control)
                                If .Controls.Count > 0 Then
                                    setDatafieldLengths(Tabelle, .Controls)
                                End If
                            End With
                        End If
                End Select
            Next

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try


    End Sub

    ''' <summary>
    ''' Übernimmt Felder aus einer Tabelle auf Form
    ''' </summary>
    Public Sub setTextfieldValues(ByVal reihe As DataRow, ByVal controlListe As Control.ControlCollection)
        Dim ctl As Control
        Dim TypName As String
        Dim ct As Control
        Dim datum As DateTime
        Dim jvdattmp As jvDatum
        Dim jvdztmp As jvDatumZeit
        Dim dztmp As DateTime

        Try

            For Each ctl In controlListe
                ' Controls whose name starts with "_" are skipped together with all their
                ' children, because the check comes before the recursion.
                If ctl.Name.ToString.StartsWith("_") Then Continue For
                TypName = ctl.GetType.Name

                Select Case ctl.GetType.Name
                    Case "TextBox", "ComboBox"
                        If Not ctl.Name.ToString.StartsWith("_") Then
                            ' The column lookup throws if no column matches the name. The outer
                            ' handler then ends the pass, and the remaining controls stay
                            ' unfilled.
                            ctl.Text = reihe(Mid(ctl.Name, 4)).ToString
                        End If


                    Case "CheckBox"
                        ' A null value leaves the box in its current state. For SQL databases the
                        ' value is read as a Boolean; for other types the value is parsed as an
                        ' integer, and only 1 checks the box, so "0" or "-1" uncheck it.
                        If reihe(Mid(ctl.Name, 4)) IsNot DBNull.Value Then
                            Try
                                If AppGlobals.FDB.DBType.ToUpper = "SQL" Then
                                    If reihe(Mid(ctl.Name, 4)) Then
                                        CType(ctl, System.Windows.Forms.CheckBox).Checked = True
                                    Else
                                        CType(ctl, System.Windows.Forms.CheckBox).Checked = False
                                    End If
                                Else
                                    If Integer.Parse(reihe(Mid(ctl.Name, 4)).ToString) = 1 Then
                                        CType(ctl, System.Windows.Forms.CheckBox).Checked = True
                                    Else
                                        CType(ctl, System.Windows.Forms.CheckBox).Checked = False
                                    End If
                                End If

                            Catch ex As Exception
                            End Try
                        End If


                    Case "DateTimePicker"
                        If reihe(Mid(ctl.Name, 4)) Is DBNull.Value Then
                            datum = Nothing
                        Else
                            datum = CDate(reihe(Mid(ctl.Name, 4)))
                        End If

                        ' Comparing with Nothing tests against DateTime.MinValue, so a stored
                        ' minimum date is also shown as blank.
                        If datum = Nothing Then
                            CType(ctl, DateTimePicker).Format = DateTimePickerFormat.Custom
                            ' The blank custom format " " is the marker that BelegeDatenreihe
                            ' reads back as a null value.
                            CType(ctl, DateTimePicker).CustomFormat = " "

                        Else
                            CType(ctl, DateTimePicker).Format = DateTimePickerFormat.Short
                            CType(ctl, DateTimePicker).CustomFormat = HoleDatumsFormat()
                            CType(ctl, DateTimePicker).Value = datum
                        End If

                    Case "jvDatum"
                        If reihe(Mid(ctl.Name, 4)) Is DBNull.Value Then
                            datum = Nothing
                        Else
                            datum = CDate(reihe(Mid(ctl.Name, 4)))
                        End If
                        jvdattmp = CType(ctl, jvDatum)
                        If datum = Nothing Then
                            jvdattmp.Datum.Format = DateTimePickerFormat.Custom
                            jvdattmp.Datum.CustomFormat = " "

                        Else
                            jvdattmp.Datum.Format = DateTimePickerFormat.Short
                            jvdattmp.Datum.CustomFormat = HoleDatumsFormat()
                            jvdattmp.Datum.Value = datum
                        End If

                    ' Both branches use a custom format here. A set value gets the date pattern
                    ' plus " HH:mm", which BelegeDatenreihe tells apart from the one-character
                    ' blank marker by its length.
                    Case "jvDatumZeit"
                        If reihe(Mid(ctl.Name, 4)) Is DBNull.Value Then
                            dztmp = Nothing
                        Else
                            dztmp = reihe(Mid(ctl.Name, 4))
                        End If
                        jvdztmp = CType(ctl, jvDatumZeit)
                        If dztmp = Nothing Then
                            jvdztmp.Datum.Format = DateTimePickerFormat.Custom
                            jvdztmp.Datum.CustomFormat = " "

                        Else
                            jvdztmp.Datum.Format = DateTimePickerFormat.Custom
                            jvdztmp.Datum.CustomFormat = HoleDatumsFormat() & " HH:mm"
                            jvdztmp.Datum.Value = dztmp
                        End If
                    ' Any other control is searched for children, so panels and group boxes are
                    ' filled as well.
                    Case Else
                        If TypeOf (ctl) Is System.Windows.Forms.Control Then
                            ct = ctl
                            If ct.Controls.Count > 0 Then
                                setTextfieldValues(reihe, ct.Controls)
                            End If
                        End If
                End Select

            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub

    ''' <summary>
    ''' Daten aus Formularfeldern in ein Datenset speichern
    ''' </summary>
    Public Sub BelegeDatenreihe(ByVal dr As DataRow, ByVal controlListe As Control.ControlCollection)
        ' Reverse of setTextfieldValues: writes control contents back into dr using the same
        ' name-to-column rule and the same null markers.
        Dim ctl As Object
        Dim TypName As String
        Dim ct As Control
        Dim dztmp As jvDatumZeit
        Dim dattmp As jvDatum

        Try

            For Each ctl In controlListe
                TypName = ctl.GetType.Name
                ' The cast to Control assumes that every item in the collection is a Control;
                ' names starting with "_" are skipped.
                If CType(ctl, Control).Name.StartsWith("_") Then Continue For
                Select Case ctl.GetType.Name
                    Case "TextBox"
                        ' Text is trimmed; an empty or whitespace-only entry is stored as a null
                        ' value rather than an empty string.
                        If Trim(CType(ctl, TextBox).Text).Length > 0 Then
                            dr(Mid(CType(ctl, TextBox).Name, 4)) = Trim(CType(ctl, TextBox).Text)
                        Else
                            dr(Mid(CType(ctl, TextBox).Name, 4)) = DBNull.Value
                        End If
                    ' Stores True or False for SQL databases and 1 or 0 otherwise, mirroring how
                    ' setTextfieldValues reads the value back.
                    Case "CheckBox"
                        If CType(ctl, CheckBox).Checked Then
                            If AppGlobals.FDB.DBType.ToString.ToUpper = "SQL" Then
                                dr(Mid(CType(ctl, CheckBox).Name, 4)) = True
                            Else
                                dr(Mid(CType(ctl, CheckBox).Name, 4)) = 1
                            End If
                        Else
                            If AppGlobals.FDB.DBType.ToString.ToUpper = "SQL" Then
                                dr(Mid(CType(ctl, CheckBox).Name, 4)) = False
                            Else
                                dr(Mid(CType(ctl, CheckBox).Name, 4)) = 0
                            End If
                        End If



                    Case "DateTimePicker"
                        ' Only pickers whose names start with "dtp" are written. A Custom format
                        ' means the blank marker and becomes a null value.
                        If CType(ctl, DateTimePicker).Name.Length > 1 And CType(ctl, DateTimePicker).Name.ToString.StartsWith("dtp") Then
                            If CType(ctl, DateTimePicker).Format <> DateTimePickerFormat.Custom Then
                                dr(Mid(CType(ctl, DateTimePicker).Name, 4)) = CType(ctl, DateTimePicker).Value
                            Else
                                dr(Mid(CType(ctl, DateTimePicker).Name, 4)) = DBNull.Value
                            End If
                        End If

                    Case "ComboBox"
                        With CType(ctl, ComboBox)
                            ' Unlike TextBox, ComboBox text is stored untrimmed.
                            If .Text.Length > 0 Then
                                dr(Mid(.Name, 4)) = .Text
                            Else
                                dr(Mid(.Name, 4)) = DBNull.Value
                            End If
                        End With

                    Case "jvDatum"
                        dattmp = CType(ctl, jvDatum)
                        If dattmp.Datum.Format <> DateTimePickerFormat.Custom Then
                            ' Only the date part is stored; any time of day in the picker is
                            ' dropped.
                            dr(Mid(CType(ctl, jvDatum).Name, 4)) = dattmp.Datum.Value.Date
                        Else
                            dr(Mid(CType(ctl, jvDatum).Name, 4)) = DBNull.Value
                        End If
                    Case "jvDatumZeit"
                        dztmp = CType(ctl, jvDatumZeit)
                        ' A blank marker " " has length 1, while a set value carries the longer
                        ' date-and-time pattern, so a length above 2 separates the two.
                        If dztmp.Datum.CustomFormat.Length > 2 Then
                            dr(Mid(dztmp.Name, 4)) = dztmp.Datum.Value
                        Else
                            dr(Mid(dztmp.Name, 4)) = DBNull.Value
                        End If
                    Case Else
                        If TypeOf (ctl) Is System.Windows.Forms.Control Then
                            ct = ctl
                            If ct.Controls.Count > 0 Then
                                BelegeDatenreihe(dr, ct.Controls)
                            End If
                        End If

                End Select
            Next

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try



    End Sub

    ''' <summary>
    ''' Löscht Eingabefelder auf einem Formular
    ''' </summary>
    Public Sub Felderleeren(ByVal controlListe As Control.ControlCollection)
        Dim konTmp As Control
        Dim conttmp1 As Control
        Dim TypName As String

        Try

            ' Resets input controls to empty; a ComboBox named "cmbSort" keeps its text.
            For Each konTmp In controlListe
                TypName = konTmp.GetType.Name

                Select Case TypName
                    Case "ComboBox"
                        If Not String.Equals(CType(konTmp, ComboBox).Name, "cmbSort") Then
                            konTmp.Text = ""
                        End If
                    Case "TextBox"
                        konTmp.Text = ""

                    Case "DateTimePicker"
                        ' The value is reset to today and then hidden with the blank format. A
                        ' picker named "dtp…" is therefore saved as a null value by
                        ' BelegeDatenreihe.
                        CType(konTmp, DateTimePicker).Value = Now.Date
                        CType(konTmp, DateTimePicker).Format = DateTimePickerFormat.Custom
                        CType(konTmp, DateTimePicker).CustomFormat = " "
                    Case "CheckBox"
                        If CType(konTmp, CheckBox).Checked Then
                            CType(konTmp, CheckBox).Checked = False
                        End If

                    ' Any other control, including user controls, is searched recursively, so the
                    ' cases above also clear its child controls.
                    Case Else
                        If TypeOf (konTmp) Is System.Windows.Forms.Control Then
                            conttmp1 = konTmp
                            Felderleeren(conttmp1.Controls)

                        End If

                End Select
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' Gibt in der Form DD.MM.YYYY HH:MM übergebene Datumsstringzurück
    ''' </summary>
    Public Function WandleDatuminStringmitUhr(ByVal dDatum As String) As String

        Try
            ' The input is expected as the date in its first ten characters, then a space and the
            ' time. Strings of ten characters or fewer are returned unchanged.
            WandleDatuminStringmitUhr = dDatum


            If WandleDatuminStringmitUhr.Length > 10 Then
                ' If the hour (characters 12–13) is "00", only the date is kept. Otherwise the
                ' last three characters are dropped, so "…14:30:00" becomes "…14:30". A time of
                ' 00:30 is therefore also cut back to the bare date.
                If String.Equals(WandleDatuminStringmitUhr.Substring(11, 2), "00") Then
                    WandleDatuminStringmitUhr = WandleDatuminStringmitUhr.Substring(0, 10)
                Else
                    WandleDatuminStringmitUhr = WandleDatuminStringmitUhr.Substring(0, WandleDatuminStringmitUhr.Length - 3)
                End If
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
            ' A string of 11 or 12 characters makes Substring throw; the error is reported and an
            ' empty string is returned.
            WandleDatuminStringmitUhr = ""
        End Try

        Return WandleDatuminStringmitUhr

    End Function


    ''' <summary>
    ''' öffnet Links
    ''' </summary>
    Public Sub linkÖffnen(ByVal Link As String)

        ' A user-facing error message is shown when OpenDoc returns False.
        If Not OpenDoc(Link) Then
            MsgBox("Die Internetquelle konnte nicht geöffnet werden!", vbOKOnly Or vbCritical, "Fehler")
        End If

    End Sub

    ''' <summary>
    ''' Überprüfung, ob der Komboboxinhalt mit den angegeben Werten übereinstimmt.
    ''' </summary>
    ''' <param name="ctl">Eingabecombobox</param>
    ''' <param name="Namen">Der Namendes zu prüfenden Eintrages</param>
    Public Sub ComboboxInhaltTesten(ByVal ctl As ComboBox, ByVal Namen As String)
        Dim WetText As String

        Try

            WetText = ctl.Text
            ' Comparing with Nothing also treats an empty string as Nothing, so an empty combo box
            ' passes.
            If WetText <> Nothing Then
                ' When the text is not an item, the user is told and focus returns to the box. The
                ' caller gets no result to act on.
                If Not ctl.Items.Contains(WetText) Then

                    MsgBox("Der Text """ & WetText & """ ist nicht in der Liste der " & Namen & ".", vbOKOnly, "Eintrag nicht in Liste")
                    ctl.Focus()

                End If
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
        End Try


    End Sub

    ''' <summary>
    ''' Überprüfung, ob der Komboboxinhalt mit den angegeben Werten übereinstimmt.
    ''' Gibt false zurück, wenn der Text der richtigen Liste nicht gefunden wurde
    ''' </summary>
    ''' <param name="ctl">Eingabecombobox</param>
    ''' <returns>true wenn der Text auch in den ValueDescriptionPairs vorkommt, sonst false</returns>
    Function ComboboxWerteInhaltTesten(ByVal ctl As ComboBox) As Boolean
        Dim Cmbcontent As String
        Dim vdp As modMain.ValueDescriptionPair
        Dim i As Integer
        Dim found As Boolean

        ' Starts as valid and only becomes False when the text matches no item or when an error
        ' occurs.
        ComboboxWerteInhaltTesten = True

        Try

            Cmbcontent = ctl.Text
            found = False
            If Cmbcontent <> Nothing Then

                For i = 0 To ctl.Items.Count - 1
                    ' Every item must be a ValueDescriptionPair. Any other item type throws, and
                    ' the handler then returns False.
                    vdp = (CType(ctl.Items(i), modMain.ValueDescriptionPair))
                    ' The exact, case-sensitive text must equal one item's Description; the Value
                    ' is not compared.
                    If String.Equals(ctl.Text, vdp.Description) Then
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    ComboboxWerteInhaltTesten = False
                    ' The list name shown to the user comes from ctl.Tag. A missing Tag throws,
                    ' which ends in the handler and returns False.
                    MsgBox("Der Text " & Cmbcontent & " ist nicht in der Liste der " & ctl.Tag.ToString & ".", vbOKOnly, "Falscher FeldInhalt")
                    ctl.Focus()
                End If

            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
            ComboboxWerteInhaltTesten = False
        End Try

    End Function

    ''' <summary>
    ''' Entfernt alle Chr(10) und (13)aus dem String, um das Strg-Enter Problem zu lösen
    ''' </summary>
    ''' <param name="Eingabe">Der zu behandelnde Inhalt</param>
    ''' <returns>Den Eingabeinhalt bereinigt von Chr(10) und (13)</returns>
    ''' <remarks>Kann dann wieder in die Zwischablage übertragen werden.</remarks>
    Function NewLinerausholen(ByVal Eingabe As String) As String

        Dim i As Integer
        NewLinerausholen = ""

        Try

            ' Builds the result one character at a time and leaves out line feeds (10) and
            ' carriage returns (13), so "a" CR LF "b" becomes "ab".
            For i = 0 To Eingabe.Length - 1
                If Not Asc(Eingabe(i)) = 10 And Not Asc(Eingabe(i)) = 13 Then
                    NewLinerausholen = NewLinerausholen & Eingabe(i)
                End If
            Next

        Catch ex As Exception
            ' On error, such as a null input, the partly built result (an empty string in that
            ' case) is returned.
            jvErr(ex, True, "", "", False, "0")
        End Try

    End Function

    ''' <summary>
    ''' Testet, ob der Eingabewert für Monate zulässig ist. Gibt false und eine Meldung zurück, wenn unzulässige Werte eingegeben sind.
    ''' </summary>
    Function MonatsInhalttest(ByVal Eingabe As String, ByRef msgtxt As String) As Boolean
        Dim eingmonat As Integer

        Try

            MonatsInhalttest = True
            ' msgtxt is cleared first, so it only holds text when the function returns False.
            msgtxt = ""
            ' An empty input counts as valid.
            If Eingabe.Length > 0 Then
                ' "abc" fails with the whole-number message. "13" or "-1" fail the range check,
                ' which accepts 0 through 12 inclusive.
                If Not Integer.TryParse(Eingabe, eingmonat) Then
                    msgtxt = "Es sind nur ganze Zahlen größer als 0 als Eingabe möglich."
                    MonatsInhalttest = False
                ElseIf eingmonat < 0 Or eingmonat > 12 Then
                    msgtxt = "Bitte geben Sie einen Wert zwischen 0 und 12 ein."
                    MonatsInhalttest = False
                End If

            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "0")
            MonatsInhalttest = False
        End Try

    End Function

End Module
