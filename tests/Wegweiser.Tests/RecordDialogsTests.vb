Imports Wegweiser

''' <summary>
''' The small dialogs of the records (documents, users, appointments, printing, mail), opened the way
''' their callers open them (modal ones with ShowDialog, the others with Show), and the rules they
''' rest on. A timer drives each modal window: it notes the window, runs the test's step on it and
''' closes what is left (message boxes included).
''' </summary>
Public Class RecordDialogsTests

    ''' <summary>Runs a step on the first modal window that comes up, then closes every modal window.</summary>
    Private NotInheritable Class ModalDriver16
        Inherits ModalTimer
        Private ReadOnly _step As Action(Of Form)
        Private _done As Boolean
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(Optional stepOnFirst As Action(Of Form) = Nothing)
            _step = stepOnFirst
        End Sub
        Protected Overrides Sub Tick()
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not frm.Modal Then Continue For
                Seen.Add(frm.GetType().Name & ": " & frm.Text)
                If Not _done AndAlso _step IsNot Nothing Then
                    _done = True
                    _step(frm)
                End If
                ' Closed after the tick, so a window that asks something while closing is closed by
                ' the next one.
                If Not frm.IsDisposed AndAlso frm.Visible Then frm.BeginInvoke(New MethodInvoker(AddressOf frm.Close))
            Next
        End Sub
    End Class

    ' --- windows -------------------------------------------------------------------------------

    <Fact>
    Public Sub TMQ_opens_as_the_accident_statistics_does_and_works_out_the_quote()
        Dim result As String = Nothing
        Using driver As New ModalDriver16(Sub(f)
                                              Dim tmq = DirectCast(f, frmTMQ)
                                              tmq.AccidentsInput.Value = 3
                                              tmq.WorkersInput.Value = 250
                                              result = tmq.ResultLabel.Text
                                              tmq.CloseButton.PerformClick()
                                          End Sub)
            Using frm As New frmTMQ
                frm.ShowDialog()
            End Using
            Assert.Contains(driver.Seen, Function(s) s.StartsWith("frmTMQ"))
        End Using
        Assert.Equal(12D.ToString("0.00"), result)
    End Sub

    <Theory>
    <InlineData(True, 3)>
    <InlineData(False, 1)>
    Public Sub MultiselectAbfrage_answers_for_the_choice_made(nurEiner As Boolean, expected As Integer)
        Using driver As New ModalDriver16(Sub(f)
                                              Dim dlg = DirectCast(f, frmMultiselectAbfrage)
                                              dlg.RadioButton1.Checked = Not nurEiner
                                              dlg.RadioButton4.Checked = nurEiner
                                              dlg.btnAdd.PerformClick()
                                          End Sub)
            Using dlg As New frmMultiselectAbfrage
                Assert.Equal(DialogResult.OK, dlg.ShowDialog())
                Assert.Equal(expected, dlg.intErg)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MultiselectAbfrage_cancel_does_nothing()
        Using driver As New ModalDriver16(Sub(f) DirectCast(f, frmMultiselectAbfrage).btnCancel.PerformClick())
            Using dlg As New frmMultiselectAbfrage
                Assert.Equal(DialogResult.Cancel, dlg.ShowDialog())
                Assert.Equal(2, dlg.intErg)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DruckAuswahl_returns_OK_with_a_folder_that_exists()
        Dim folder As String = IO.Path.GetTempPath()
        Using driver As New ModalDriver16(Sub(f)
                                              Dim dlg = DirectCast(f, frmDruckAuswahl)
                                              dlg.txtVerz.Text = folder
                                              dlg.OkButton.PerformClick()
                                          End Sub)
            Using f As New frmDruckAuswahl
                Assert.Equal(DialogResult.OK, f.ShowDialog())
                Assert.Equal(folder, f.txtVerz.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Druckende_shows_with_its_stop_button_as_the_print_queue_does()
        Dim stopped As Boolean
        Using progress As New frmDruckende
            AddHandler progress.StopButton.Click, Sub() stopped = True
            progress.StartPosition = FormStartPosition.CenterScreen
            progress.Show()
            Settle()
            Assert.True(progress.Visible)
            Assert.True(progress.StatusLabel.Visible)
            progress.StopButton.PerformClick()
            Assert.True(stopped)
        End Using
    End Sub

    <Fact>
    Public Sub MailDatei_saves_the_note_into_its_file()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "Mail_" & Guid.NewGuid().ToString("N"), "Mail_Versand.txt")
        Try
            Using driver As New ModalDriver16()
                Dim frm As New frmMailDatei
                frm.Text = "Mail abgeschickt ..."
                frm.Dateipfad = path
                frm.lblErgebnis.Text = "Ihre Mail an uns wurde abgeschickt."
                ShowAndSettle(frm)
                Assert.True(frm.Visible)
                frm.SaveButton.PerformClick()
                Settle()
                Assert.True(frm.IsDisposed OrElse Not frm.Visible)
            End Using
            Dim text As String = IO.File.ReadAllText(path)
            Assert.Contains("Mail abgeschickt ...: Ihre Mail an uns wurde abgeschickt.", text)
        Finally
            If IO.Directory.Exists(IO.Path.GetDirectoryName(path)) Then IO.Directory.Delete(IO.Path.GetDirectoryName(path), True)
        End Try
    End Sub

    <Fact>
    Public Sub UserInfo_shows_the_theme_the_main_window_passes()
        Using frm As New frmUserInfo
            frm.infoTheme = "Organisation"
            ShowAndSettle(frm)
            Assert.True(frm.Visible)
            Assert.Equal("Organisation", frm.ThemeLabel.Text)
            Assert.False(frm.DontShowCheck.Checked)
            frm.CloseButton.PerformClick()
        End Using
    End Sub

    ' --- rules ---------------------------------------------------------------------------------

    <Theory>
    <InlineData(3, 250, "12")>
    <InlineData(1, 3, "333.33")>
    <InlineData(0, 100, "0")>
    Public Sub TMQ_quote_is_accidents_per_1000_workers(unfaelle As Integer, arbeiter As Integer, expected As String)
        Assert.Equal(Decimal.Parse(expected, Globalization.CultureInfo.InvariantCulture), frmTMQ.Quote(unfaelle, arbeiter).Value)
    End Sub

    <Theory>
    <InlineData(3, 0)>
    <InlineData(-1, 100)>
    Public Sub TMQ_has_no_quote_without_workers_or_with_negative_numbers(unfaelle As Integer, arbeiter As Integer)
        Assert.False(frmTMQ.Quote(unfaelle, arbeiter).HasValue)
    End Sub

    <Fact>
    Public Sub DruckAuswahl_names_what_keeps_a_folder_from_being_used()
        Assert.Equal("", frmDruckAuswahl.VerzeichnisPruefen(IO.Path.GetTempPath()))
        Assert.Contains("angeben", frmDruckAuswahl.VerzeichnisPruefen("  "))
        Assert.Contains("gibt es nicht", frmDruckAuswahl.VerzeichnisPruefen("/no/such/folder"))
    End Sub

    <Fact>
    Public Sub MailDatei_note_has_date_window_and_message()
        Assert.Equal("05.03.2024 14:07  Meldung senden: gespeichert",
                     frmMailDatei.Vermerk(New Date(2024, 3, 5, 14, 7, 0), "Meldung senden", "gespeichert"))
    End Sub

    ''' <summary>The mobile customer's transfer goes ahead (OK) only through "Verbinden"; "Abbrechen" cancels it.</summary>
    <Theory>
    <InlineData("DismissButton", DialogResult.OK)>
    <InlineData("ConfirmButton", DialogResult.Cancel)>
    Public Sub MblQrCode_answers_the_button_the_user_clicks(button As String, expected As DialogResult)
        Using driver As New ModalDriver16(Sub(f) CType(FindControl(f, button), Button).PerformClick()),
              frm As New frmMblQrCode
            Assert.Equal(expected, frm.ShowDialog())
        End Using
    End Sub

End Class
