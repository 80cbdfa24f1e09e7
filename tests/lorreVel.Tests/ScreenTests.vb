Imports lorreVel
Imports System.Reflection

''' <summary>
''' The date field and the choice dialog as the other parts use them. These tests need the X display
''' (xvfb-run).
''' </summary>
Public Class ScreenTests

    Private Shared Sub Taste(d As DateTimePicker, e As EventArgs, methode As String)
        GetType(Control).GetMethod(methode, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(d, {e})
    End Sub

    <Fact>
    Public Sub DeleteEmptiesTheDateAndADigitStartsOne()
        Using f As New jvDatum With {.jvFormat = "dd.MM.yyyy"}
            ' Callers store DBNull while the picker shows the Custom placeholder, else Value.Date.
            f.Datum.Format = DateTimePickerFormat.Short
            f.Datum.CustomFormat = "dd.MM.yyyy"
            Taste(f.Datum, New KeyEventArgs(Keys.Delete), "OnKeyDown")
            Assert.Equal(DateTimePickerFormat.Custom, f.Datum.Format)
            Assert.Equal("  .  .    ", f.Datum.CustomFormat)

            Taste(f.Datum, New KeyPressEventArgs("5"c), "OnKeyPress")
            Assert.Equal(DateTimePickerFormat.Short, f.Datum.Format)
            Assert.Equal("dd.MM.yyyy", f.Datum.CustomFormat)
            Assert.Equal(New Date(Now.Year, Now.Month, 5), f.Datum.Value.Date)
        End Using
    End Sub

    <Fact>
    Public Sub LockedKeysLeaveTheDateAlone()
        Using f As New jvDatum With {.jvFormat = "dd.MM.yyyy", .Tastensperren = True}
            Dim e As New KeyPressEventArgs("5"c)
            Taste(f.Datum, e, "OnKeyPress")
            Assert.True(e.Handled)
            Assert.Equal("  .  .    ", f.Datum.CustomFormat)
        End Using
    End Sub

    ''' <summary>
    ''' The buttons answer 0, 1 and 2; with "do not show again" ticked the third button answers 0.
    ''' </summary>
    <Theory>
    <InlineData(1, False, 0)>
    <InlineData(2, False, 1)>
    <InlineData(3, False, 2)>
    <InlineData(3, True, 0)>
    Public Sub ChoiceDialogAnswersWithTheButton(knopf As Integer, ankreuzen As Boolean, erwartet As Integer)
        Using frm As New frmAuswahl With {.showChk = True}
            frm.Show()
            Application.DoEvents()
            If ankreuzen Then frm.chkHinweisAus.Checked = True
            Select Case knopf
                Case 1 : frm.btn1.PerformClick()
                Case 2 : frm.btn2.PerformClick()
                Case Else : frm.btn3.PerformClick()
            End Select
            Assert.Equal(CByte(erwartet), frm.iAuswahl)
        End Using
    End Sub

End Class
