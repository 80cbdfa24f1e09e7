Imports Wegweiser

''' <summary>
''' Issue 19's windows that open from other windows: each is made the way its caller makes it. No
''' company database is here, so loading ends at that host; every modal window that comes up is closed.
''' </summary>
Public Class Issue19WindowsTests

    ''' <summary>Closes each modal window (message boxes, dialogs) while a test runs.</summary>
    Private NotInheritable Class ModalCloser
        Implements IDisposable
        Private WithEvents _timer As New Timer With {.Interval = 30}
        Public Sub New()
            _timer.Start()
        End Sub
        Private Sub Tick(sender As Object, e As EventArgs) Handles _timer.Tick
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If frm.Modal Then frm.Close()
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Dispose()
        End Sub
    End Class

    Private Shared Function Shown(Of T As Form)(frm As T) As T
        frm.ShowInTaskbar = False
        frm.StartPosition = FormStartPosition.Manual
        frm.Location = Cursor.Position + New Size(5, 5)
        frm.Show()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
        Return frm
    End Function

    ''' <summary>
    ''' frmAMS's document button makes the window; opening it builds the steps' items. Here the hidden texts'
    ''' stand-in gives every item code the same empty key, so building ends after step 1's items (README).
    ''' </summary>
    <Fact>
    Public Sub AmsConstruction_builds_its_step_groups_when_opened()
        Using closer As New ModalCloser, frm = Shown(New AmsConstructionForm)
            Assert.NotEmpty(frm.AmsControls)
        End Using
    End Sub

End Class
