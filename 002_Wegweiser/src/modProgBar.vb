' Shows a marquee progress window on the calling thread and keeps it animating until the thread is
' aborted or an error occurs, closing it on exit.
Imports System.Threading
Imports lorreVel

Module modProgBar

    ''' <summary>
    ''' obj1 must be a clsPbText; any other type makes CType throw, which the general handler
    ''' reports.
    ''' </summary>
    Sub progBarAsThread(obj1 As Object)
        Dim sp As frmProgBar = Nothing
        Try

            Dim txt As New clsPbText
            txt.txtFrom = CType(obj1, clsPbText).txtFrom
            txt.txtText = CType(obj1, clsPbText).txtText
            txt.txtTitle = CType(obj1, clsPbText).txtTitle
            txt.txtTo = CType(obj1, clsPbText).txtTo

            sp = New frmProgBar(txt.txtText, txt.txtFrom, txt.txtTo)

            If txt.txtTitle <> "" Then
                sp.Text = txt.txtTitle
            End If

            sp.ProgressBar.Style = ProgressBarStyle.Marquee
            sp.Show()
            sp.BringToFront()
            Dim a As Integer
            For a = 0 To 100
                sp.ProgressBar.Value = a
                sp.Update()
                System.Threading.Thread.Sleep(50)
                If (a Mod 10) = 0 Then
                    My.Application.DoEvents()
                End If
                ' Resetting at 100 keeps the loop running: Next then raises a to 1, so it cycles 1
                ' to 100 until an exception leaves it.
                If a = 100 Then
                    a = 0
                End If
            Next
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort ends the endless loop here; Finally then closes the form again.
            My.Application.DoEvents()
            If sp IsNot Nothing Then sp.Close()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", True, "0")
        Finally
            If sp IsNot Nothing Then sp.Close()
        End Try
    End Sub


End Module
