' The tests show forms and share the controls' static fonts, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The shared controls as the windows use them: the button bar jvZweiButtons on a window that
''' wires it like the record windows do, the record navigator jvCboNavII over a list the test
''' gives, and the date entry jvDatumZeit.
''' </summary>
Public Class ControlTests

    ''' <summary>A record window as the program's windows wire the bar: OK saves and closes,
    ''' Abbrechen closes, FormClosing asks the bar.</summary>
    Private Class RecordForm
        Inherits Form
        Public WithEvents Bar As New Wegweiser.jvZweiButtons
        Public Saved As Integer
        Public Reset As Integer
        Public Sub New()
            Controls.Add(Bar)
            AcceptButton = Bar.AcceptControl
            CancelButton = Bar.CancelControl
            ShowInTaskbar = False
        End Sub
        Private Sub Schliessen() Handles Bar.SchliessenClick
            If Bar.HasChanged Then Saved += 1
            Close()
        End Sub
        Private Sub AlteWerte() Handles Bar.AlteWerteSetzen
            Reset += 1
            Bar.HasChanged = False
            Close()
        End Sub
        Private Sub Closing_(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            If Not Bar.CloseNachricht() Then e.Cancel = True
        End Sub
    End Class

    <Fact>
    Public Sub ZweiButtons_OK_saves_changes_and_closes_without_asking()
        Using frm As New RecordForm
            frm.Show()
            frm.Bar.HasChanged = True
            frm.Bar.btnOK.PerformClick()
            Assert.Equal(1, frm.Saved)
            Assert.False(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ZweiButtons_Abbrechen_resets_and_Schliessen_closes_unchanged_window()
        Using frm As New RecordForm
            frm.Show()
            frm.Bar.HasChanged = True
            frm.Bar.btnCancel.PerformClick()
            Assert.Equal(1, frm.Reset)
            Assert.Equal(0, frm.Saved)
            Assert.False(frm.Visible)
        End Using
        Using frm As New RecordForm
            frm.Show()
            Assert.False(frm.Bar.HasChanged)
            Assert.True(frm.Bar.CloseNachricht())
            frm.Bar.btnClose.PerformClick()
            Assert.False(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub CboNavII_steps_through_the_list_and_stops_at_both_ends()
        Using frm As New Form With {.ShowInTaskbar = False}
            Dim nav As New Wegweiser.jvCboNavII
            For i As Integer = 1 To 3
                nav.jvCboNavLst.Add(New Wegweiser.clsJvGlobe.clsDtNavLst(10 * i, "Satz " & i))
            Next
            frm.Controls.Add(nav)
            frm.Show()
            nav.bolInit = True
            Dim changes As Integer = 0
            AddHandler nav.indexChanged, Sub() changes += 1

            nav.PreviousButton.PerformClick()
            Assert.Equal(0, nav.NavComboBox.SelectedIndex)
            Assert.Equal(0, changes)

            nav.NextButton.PerformClick()
            nav.NextButton.PerformClick()
            Assert.Equal(2, nav.NavComboBox.SelectedIndex)
            Assert.Equal(30, CInt(nav.NavComboBox.SelectedValue))
            Assert.Equal(2, changes)

            nav.NextButton.PerformClick()
            Assert.Equal(2, nav.NavComboBox.SelectedIndex)
            Assert.Equal(2, changes)

            Assert.True(nav.UpdateItem(30, "Geändert"))
            Assert.Equal("Geändert", nav.NavComboBox.Text)
            Assert.Equal(2, nav.NavComboBox.SelectedIndex)
            ' Renaming the shown record does not make the window load a record again.
            Assert.Equal(2, changes)
        End Using
    End Sub

    <Fact>
    Public Sub DatumZeit_Delete_clears_and_a_digit_gives_that_day_of_this_month()
        Using frm As New Form With {.ShowInTaskbar = False}
            Dim dz As New Wegweiser.jvDatumZeit
            dz.jvFormat = "dd.MM.yyyy"
            frm.Controls.Add(dz)
            frm.Show()
            Dim neu As Integer = 0
            AddHandler dz.Wertneu, Sub() neu += 1

            Raise(dz.Datum, "OnKeyDown", New KeyEventArgs(Keys.Delete))
            Assert.Equal("MMMM YYYY", dz.Datum.CustomFormat)

            Raise(dz.Datum, "OnKeyPress", New KeyPressEventArgs("7"c))
            Assert.Equal("dd.MM.yyyy", dz.Datum.CustomFormat)
            Assert.Equal(New Date(Now.Year, Now.Month, 7), dz.Datum.Value.Date)
            Assert.True(neu > 0)
        End Using
    End Sub

    ''' <summary>Lets the picker raise a key event as if the user had typed.</summary>
    Private Shared Sub Raise(ctl As Control, onMethod As String, e As EventArgs)
        Dim m = GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        m.Invoke(ctl, New Object() {e})
    End Sub

End Class
