''' <summary>
''' The column choice that frmBedarf's button opens acts on frmBedarf's list, even while another
''' window with a list is open above it.
''' </summary>
Public Class frmReportSpaltenauswahlTests
    Inherits GermanStartTests

    ''' <summary>Unticks the second column in the column choice and clicks OK; closes every other modal window.</summary>
    Private NotInheritable Class Spaltenwahl
        Inherits ModalTimer
        Protected Overrides Sub Tick()
            For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToList()
                Dim wahl = TryCast(frm, frmReportSpaltenauswahl)
                If wahl IsNot Nothing AndAlso wahl.ColumnList.Items.Count > 1 Then wahl.ColumnList.SetItemChecked(1, False)
                If wahl IsNot Nothing Then wahl.OkButton.PerformClick() Else frm.Close()
            Next
        End Sub
    End Class

    <Fact>
    Public Sub The_column_choice_shows_and_hides_the_columns_of_the_calling_list()
        Using driver As New Spaltenwahl, bedarf As New frmBedarf, andere As New Form, fremd As New DataGridView
            ShowAndSettle(bedarf)
            ' The list as initList binds it once the data are read.
            Dim liste As New DataTable
            liste.Columns.Add("Name")
            liste.Columns.Add("Datum")
            bedarf.MainGrid.DataSource = liste
            fremd.Columns.Add("Name", "Name")
            fremd.Columns.Add("Datum", "Datum")
            andere.Controls.Add(fremd)
            ShowAndSettle(andere)

            bedarf.ReportConfigButton.PerformClick()
            Assert.True(bedarf.MainGrid.Columns("Name").Visible)
            Assert.False(bedarf.MainGrid.Columns("Datum").Visible)
            Assert.True(fremd.Columns("Datum").Visible)
        End Using
    End Sub

End Class
