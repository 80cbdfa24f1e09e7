' Appends text lines to a daily log file and manages old logs. Ein must run first: it fixes the
' directory and the full paths for today's, yesterday's and the day before's files, and switches
' logging on. ZeileHinzufügen lazily opens a single shared StreamWriter on today's file and keeps
' it open until Aus or AnTorreVoSchicken closes it through Schließen. AlteDateienLöschen and the
' mail routine both rely on the three paths computed by Ein. Errors are handed to Fehlermeldung
' instead of propagating to the caller.
Imports System.IO
Imports combit.ListLabel16

Public Class Protokoll
    Private Shared _Verzeichnis As String
    ''' <summary>
    ''' These paths are computed once in Ein. They do not roll over at midnight unless Ein is called
    ''' again.
    ''' </summary>
    Private Shared _Heute As String
    Private Shared _Gestern As String
    Private Shared _Vorgestern As String
    Private Shared _StromSchreiber As StreamWriter
    ''' <summary>
    ''' Tracks whether _StromSchreiber currently holds an open writer. It lets ZeileHinzufügen reuse
    ''' the writer and Schließen close it only once.
    ''' </summary>
    Private Shared _StromIstGeöffnet As Boolean
    Private Shared _Aktiv As Boolean = False
    Public Shared ReadOnly Property Aktiv() As Boolean
        Get
            Return _Aktiv
        End Get
    End Property
    ''' <summary>
    ''' An explicit directory takes precedence over the defaults. File names are appended to it
    ''' directly, so it must end with a path separator. Otherwise integrAS logs under the database
    ''' path and every other program logs under the current directory, in both cases in a Protokolle
    ''' subfolder.
    ''' </summary>
    Public Shared Sub Ein(Optional ByVal Verzeichnis As String = "")
        Try
            If Verzeichnis <> "" Then
                _Verzeichnis = Verzeichnis
            ElseIf Programm.Name = ProgrammNamen.integrAS Then
                _Verzeichnis = Einstellungen.DatenbankPfad & "\Protokolle\"
            Else
                _Verzeichnis = My.Computer.FileSystem.CurrentDirectory & "\Protokolle\"
            End If
            ' Names use year.month.day order plus ".txt", so the log files sort chronologically by
            ' name.
            _Heute = _Verzeichnis & Format(Today, "yyyy.MM.dd") & ".txt"
            _Gestern = _Verzeichnis & Format(Today.Subtract(New TimeSpan(1, 0, 0, 0)), "yyyy.MM.dd") & ".txt"
            _Vorgestern = _Verzeichnis & Format(Today.Subtract(New TimeSpan(2, 0, 0, 0)), "yyyy.MM.dd") & ".txt"
            _Aktiv = True
        Catch ex As Exception
            Fehlermeldung(ex, "Protokoll", "Ein")
        End Try
    End Sub
    Public Shared Sub Aus()
        ' Deactivating before closing makes any later ZeileHinzufügen return early instead of
        ' reopening the file.
        _Aktiv = False
        Schließen()
    End Sub

    Public Shared Sub ZeileHinzufügen(ByVal Zeile As String)
        Try
            If _Aktiv = False Then Exit Sub
            ' Runs on every call so the directory exists even if it was removed after Ein. It does
            ' not fail when the directory is already there.
            My.Computer.FileSystem.CreateDirectory(_Verzeichnis)
            If Not _StromIstGeöffnet Then
                ' AppendText creates the file if it is missing and otherwise appends to it, so
                ' earlier lines from the same day are kept.
                _StromSchreiber = File.AppendText(_Heute)
                _StromIstGeöffnet = True
            End If
            ' The StreamWriter buffers its output, so lines may not reach the disk until Schließen
            ' closes the writer.
            _StromSchreiber.WriteLine(Zeile)
        Catch ex As Exception
            Fehlermeldung(ex, "Protokollierung", "ZeileHinzufügen")
        End Try
    End Sub
    Private Shared Sub Schließen()
        Try
            If _StromIstGeöffnet Then
                _StromSchreiber.Close()
                _StromIstGeöffnet = False
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Protokollierung", "Schließen")
        End Try
    End Sub

    ''' <summary>
    ''' Compares the full paths returned by GetFiles with the three stored paths, so the directory
    ''' spelling from Ein must match. Every other file in the folder is deleted, not only old logs.
    ''' The user is then told how many files were removed.
    ''' </summary>
    Public Shared Sub AlteDateienLöschen()
        Try
            If Not My.Computer.FileSystem.DirectoryExists(_Verzeichnis) Then Exit Sub
            Dim ZählDateien As Integer = 0
            For Each Datei As String In My.Computer.FileSystem.GetFiles(_Verzeichnis)
                If Datei <> _Heute And Datei <> _Gestern And Datei <> _Vorgestern Then
                    My.Computer.FileSystem.DeleteFile(Datei)
                    ZählDateien += 1
                End If
            Next
            If ZählDateien = 0 Then
                MsgBox("Es gibt keine zu löschenden Protokolldateien.", MsgBoxStyle.Information)
            Else
                MsgBox("Es wurden " & ZählDateien & " Protokolldateien gelöscht.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Protokollierung", "AlteDateienLöschen")
        End Try
    End Sub
    Public Shared Sub AnTorreVoSchicken()
        Try
            ' Nothing is closed or sent unless the user answers Yes.
            If MsgBox("Mit dieser Funktionalität senden Sie die aktuellen Protokolldateien sowie ihre Datenbank per E-Mail an den Herausgeber des Programms." & vbCrLf & _
               "Bitte führen Sie diese Aktion nur in Absprache mit der Hotline des TorreVos durch.", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ' Closing first flushes buffered lines and releases today's file so it can be
                ' attached. Because the open flag is reset, the next ZeileHinzufügen reopens the
                ' file.
                Schließen()
                Dim MailJob As New combit.ListLabel16.MailJob
                MailJob.To = "protokoll@herausgeber.example"
                ' With ShowDialog False the mail is sent without showing a mail dialog.
                MailJob.ShowDialog = False
                MailJob.Subject = Programm.Name & ": Protokoll vom " & Today
                MailJob.Body = "Dies ist eine vom Programm generierte Mail." & vbCrLf & _
                               "Programm-Name   : " & Programm.Name & vbCrLf & _
                               "Programm-Version: " & Programm.Version.Dreistellig & vbCrLf & _
                               "Betriebssystem  : " & My.Computer.Info.OSPlatform & vbCrLf & _
                               "Version  : " & My.Computer.Info.OSVersion & vbCrLf & _
                               "Benutzer : " & My.User.Name
                ' Copies the database file to the same name with "x" appended, overwriting any
                ' earlier copy. The mail attaches this copy rather than the original file.
                My.Computer.FileSystem.CopyFile(Einstellungen.DatenbankPfad & "\" & Einstellungen.DatenbankName(False), Einstellungen.DatenbankPfad & "\" & Einstellungen.DatenbankName(False) & "x", True)
                If My.Computer.FileSystem.FileExists(Einstellungen.DatenbankPfad & "\" & Einstellungen.DatenbankName(False) & "x") Then MailJob.AttachmentList.Add(Einstellungen.DatenbankPfad & "\" & Einstellungen.DatenbankName(False) & "x")
                ' Each log file is attached only if it exists, so days without logging are
                ' skipped.
                If My.Computer.FileSystem.FileExists(_Heute) Then MailJob.AttachmentList.Add(_Heute)
                If My.Computer.FileSystem.FileExists(_Gestern) Then MailJob.AttachmentList.Add(_Gestern)
                If My.Computer.FileSystem.FileExists(_Vorgestern) Then MailJob.AttachmentList.Add(_Vorgestern)
                MailJob.Send()
                MsgBox("Die Mail wurde erfolgreich versendet", MsgBoxStyle.Information)
            End If
        Catch ex As combit.ListLabel16.LL_User_Aborted_Exception
            MsgBox("Der Vorgang wurde abgebrochen, es wurde keine Mail versendet.", MsgBoxStyle.Information)
        Catch ex As Exception
            Fehlermeldung(ex, "Protokoll", "AnTorreVoSchicken")
        End Try
    End Sub
End Class
