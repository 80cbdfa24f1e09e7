' Writes the form's current screen position to the application settings and persists it, skipping
' both steps while _flagSix is True.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Dimensionen"

#End Region

#Region "Form-Methoden"


    Private Sub HandleFirstEvent(ByVal e As Object, ByVal g As System.EventArgs)

    End Sub

    Private Sub HandleSecondEvent(ByVal e As Object, ByVal g As System.EventArgs)

    End Sub


    Private Sub SaveWindowLocation(ByVal e As Object, ByVal g As System.EventArgs)
        ' While _flagSix is True the previously stored location stays unchanged.
        If Not _flagSix Then
            My.Settings.frmMain = Me.Location
            My.Settings.Save()
        End If
    End Sub

#End Region

End Class
