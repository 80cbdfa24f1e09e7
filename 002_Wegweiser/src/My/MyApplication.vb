' Startup and error handling for the application. Two Startup handlers read command-line arguments
' into globals and stop a second instance, one by counting processes named like the application
' title, the other by a named mutex tied to MyVersion. Unhandled exceptions go to jvErr. Windows
' Forms thread exceptions are shown to the user, who may then close frmMain.
Imports System
Imports System.IO.StringReader
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.ApplicationServices
Imports lorreVel.clsJvErr

Namespace My

    Partial Friend Class MyApplication

        Private mutex As System.Threading.Mutex

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            jvErr(e.Exception, True, "Unhandled Exception", "", False, "0")
        End Sub

        Private Sub Anfang() Handles Me.Startup
            Dim pr() As Process
            Dim p As Process
            Dim n As Integer = 0
            pr = Process.GetProcesses
            For Each p In pr
                ' Every matching process is counted, this one included when its name matches, so n
                ' > 1 means at least two such processes are running.
                If p.ProcessName = My.Application.Info.Title Then n += 1
            Next
            ' The process only kills itself when appProgramVersion is "ole"; otherwise a duplicate
            ' is left to the mutex check.
            If n > 1 And My.Settings.appProgramVersion = "ole" Then
                Call Process.GetCurrentProcess.Kill()
            End If

            Dim i As Integer
            Dim st As String = ""
            If My.Application.CommandLineArgs.Count > 0 Then
                If System.Diagnostics.Debugger.IsAttached() Then
                    For i = 0 To My.Application.CommandLineArgs.Count - 1
                        MsgBox(My.Application.CommandLineArgs.Item(i))
                    Next
                End If
                ' Only the first argument is used; for example an argument "ab" sets gStartup to
                ' "AB".
                st = My.Application.CommandLineArgs.Item(0)
                If st.Length = 2 Then gStartup = st.ToUpper 'bei fehlerhaftem Shortcut hat st einen viel zu langen Wert
            End If

        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup

            If (e.CommandLine.Count > 0) Then
                ' The argument must both end in "wad" and name an existing file before it is
                ' stored.
                If My.Application.CommandLineArgs(0).ToString.EndsWith("wad") AndAlso System.IO.File.Exists(My.Application.CommandLineArgs(0)) Then
                    globStartupWad = My.Application.CommandLineArgs(0)
                End If
            End If

            AddHandler System.Windows.Forms.Application.ThreadException, AddressOf Me.OnThreadException
            mutex = New System.Threading.Mutex(False, "GALDETRO-Wegweiser " & MyVersion)
            ' WaitOne(0) returns at once; False means another process already holds the mutex for
            ' this version, so this instance closes its handle and ends.
            If mutex.WaitOne(0, False) = False Then
                mutex.Close()
                mutex = Nothing
                MessageBox.Show("Der GALDETRO-Wegweiser " & MyVersion & " wird bereits ausgeführt!", "Achtung", MessageBoxButtons.OK)
                End
            End If

        End Sub
        Public Sub OnThreadException(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)

            Dim meldung As String = t.Exception.ToString()
            meldung &= vbCrLf & vbCrLf & "Programm dennoch fortfahren?"
            If MsgBox(meldung, CInt(MsgBoxStyle.OkCancel) + MsgBoxStyle.Critical, "Fehler aufgetreten") = MsgBoxResult.Cancel Then
                Try
                    ' Errors from closing the form are swallowed so this handler does not throw.
                    frmMain.Close()
                Catch
                End Try
            End If
        End Sub
    End Class

End Namespace
