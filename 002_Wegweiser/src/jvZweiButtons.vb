''' <summary>
''' Button bar of the record windows: OK saves and closes (SchliessenClick), Abbrechen drops the
''' changes (AlteWerteSetzen), Schließen closes the window. HasChanged is set by the window when a
''' value was edited; CloseNachricht asks before unsaved changes are dropped.
''' </summary>
Public Class jvZweiButtons

    Private _hasChanged As Boolean = False
    Private _closingByOK As Boolean = False

    ''' <summary>OK was clicked: the window saves when HasChanged and closes.</summary>
    Public Event SchliessenClick()
    ''' <summary>Abbrechen was clicked: the window drops the edited values.</summary>
    Public Event AlteWerteSetzen()

    ''' <summary>True once a value in the window was edited and not yet saved.</summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property HasChanged As Boolean
        Get
            Return _hasChanged
        End Get
        Set(value As Boolean)
            _hasChanged = value
        End Set
    End Property

    ''' <summary>The accept button, for the window's AcceptButton.</summary>
    Public ReadOnly Property AcceptControl As IButtonControl
        Get
            Return btnOK
        End Get
    End Property

    ''' <summary>The cancel button, for the window's CancelButton.</summary>
    Public ReadOnly Property CancelControl As IButtonControl
        Get
            Return btnCancel
        End Get
    End Property

    ''' <summary>
    ''' Called from the window's FormClosing: True lets the window close. With unsaved changes
    ''' (and not closing through OK) the user is asked whether they may be dropped.
    ''' </summary>
    Public Function CloseNachricht() As Boolean
        If _closingByOK OrElse Not _hasChanged Then Return True
        If MsgBox("Die Änderungen wurden nicht gespeichert. Trotzdem schließen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Schließen") = MsgBoxResult.Yes Then
            _hasChanged = False
            Return True
        End If
        Return False
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        _closingByOK = True
        Try
            RaiseEvent SchliessenClick()
        Finally
            _closingByOK = False
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent AlteWerteSetzen()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim frm As Form = Me.FindForm()
        If frm IsNot Nothing Then frm.Close()
    End Sub

End Class
