' Animates a progress window on whichever thread calls these routines. Each routine takes its
' texts as an untyped Object holding a clsPbText and builds a frmProgBar from them. It then steps
' the bar every 100 ms and rewinds it to zero in a fixed cycle. The loop has no exit condition, so
' the window ends only when the thread is aborted or another exception escapes. Both paths report
' through jvErr, and the Finally block closes the form.
Imports lorreVel.clsJvErr

Module ProgressBarWorker
    Public Sub RunProgress(obj As Object)

        Dim jv As frmProgBar = Nothing
        Try
            Dim pbs As New clsPbText
            ' If the argument is not a clsPbText, the cast throws before jv exists, so Finally has
            ' nothing to close.
            pbs.txtFrom = CType(obj, clsPbText).txtFrom
            pbs.txtText = CType(obj, clsPbText).txtText
            pbs.txtTitle = CType(obj, clsPbText).txtTitle
            pbs.txtTo = CType(obj, clsPbText).txtTo
            jv = New frmProgBar(pbs.txtText, pbs.txtFrom, pbs.txtTo)
            If pbs.txtTitle <> "" Then
                jv.Text = pbs.txtTitle
            End If
            jv.Show()
            jv.BringToFront()
            '-----------------------------------------------
            Dim i As Integer = 0
            Do
                jv.ProgressBar.PerformStep()
                ' Update repaints the form at once, because this loop never yields to a message
                ' loop between steps.
                jv.Update()
                System.Threading.Thread.Sleep(100)

                i += 1
                ' i starts at 0 and reaches 110 on the 110th step, so each cycle is 110 steps,
                ' about 11 seconds.
                If i Mod 110 = 0 Then
                    jv.ProgressBar.Value = 0
                    i = 0
                End If
            Loop

        Catch ex2 As System.Threading.ThreadAbortException
            ' For an aborted thread, the runtime rethrows ThreadAbortException after this handler,
            ' but the Finally block still runs and closes the window.
            My.Application.DoEvents()
            jvErr(ex2, True, "", "", True, "Beim Ausführen der Prozedur aufgetreten!")
        Catch ex2 As Exception
            My.Application.DoEvents()
            jvErr(ex2, True, "", "", False, "Beim Ausführen der Prozedur aufgetreten!")
        Finally
            Try
                If jv IsNot Nothing Then jv.Close()
            Catch ex2 As Exception
                jvErr(ex2, True, "", "", True, "Beim Ausführen der Prozedur aufgetreten!")
            End Try
        End Try
    End Sub

    Public Sub RunProgressFromOne(x As Object)
        Dim jv As frmProgBar = Nothing
        Try
            Dim pbs As New clsPbText
            pbs.txtFrom = CType(x, clsPbText).txtFrom
            pbs.txtText = CType(x, clsPbText).txtText
            pbs.txtTitle = CType(x, clsPbText).txtTitle
            pbs.txtTo = CType(x, clsPbText).txtTo
            jv = New frmProgBar(pbs.txtText, pbs.txtFrom, pbs.txtTo)
            If pbs.txtTitle <> "" Then
                jv.Text = pbs.txtTitle
            End If
            jv.Show()
            jv.BringToFront()
            '-----------------------------------------------
            Dim i As Integer = 1
            Do
                jv.ProgressBar.PerformStep()
                jv.Update()
                System.Threading.Thread.Sleep(100) '1000 = 1 Sek.
                i += 1
                ' i starts at 1 here, so the first rewind comes after 109 steps. Once i is reset
                ' to 0, later cycles last 110 steps, as in RunProgress.
                If i Mod 110 = 0 Then
                    jv.ProgressBar.Value = 0
                    i = 0
                End If
            Loop

        Catch ex2 As System.Threading.ThreadAbortException
            My.Application.DoEvents()
            jvErr(ex2, True, "", "", True, "Beim Ausführen der Prozedur aufgetreten!")
        Catch ex2 As Exception
            My.Application.DoEvents()
            jvErr(ex2, True, "", "", False, "Beim Ausführen der Prozedur aufgetreten!")
        Finally
            Try
                If jv IsNot Nothing Then jv.Close()
            Catch ex2 As Exception
                jvErr(ex2, True, "", "", True, "Beim Ausführen der Prozedur aufgetreten!")
            End Try
        End Try
    End Sub

End Module
