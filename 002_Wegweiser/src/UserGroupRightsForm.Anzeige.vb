''' <summary>
''' What UserGroupRightsForm shows of what its callers hand it: the user or group (txtSubject) in
''' the title, the records to step through in the navigation combo, and a read-only window for
''' FormMode 1. Both buttons of the bar close the window.
''' </summary>
Partial Public Class UserGroupRightsForm

    Private Sub UserGroupRightsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _titleLabel.Text = txtSubject
        _navigationCombo.Visible = _navigationCombo.jvCboNavLst.Count > 1
        If _navigationCombo.Visible Then
            _navigationCombo.NavComboBox.SelectedValue = ID
            _navigationCombo.bolInit = True
        End If
        _kindTabs.Enabled = FormMode >= 2
        AddHandler _threeButtons.SchliessenClick, AddressOf Me.Close
        AddHandler _threeButtons.AlteWerteSetzen, AddressOf Me.Close
    End Sub

End Class
