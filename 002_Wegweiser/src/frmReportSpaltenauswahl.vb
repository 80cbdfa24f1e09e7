''' <summary>
''' "Spaltenauswahl für Listenansicht ändern": lists the columns of the calling window's list
''' (its first grid) with a check for the visible ones; OK shows and hides the columns as checked.
''' parentalForm is the key the caller names its list by: its Name, to which frmBedarf adds "_"
''' and its tab section.
''' </summary>
Public Class frmReportSpaltenauswahl

    Public parentalForm As String = ""

    Private _liste As DataGridView

    Private Sub frmReportSpaltenauswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim fenster As Form = Aufrufer()
        If fenster IsNot Nothing Then _liste = ErsteListe(fenster.Controls)
        ColumnList.Items.Clear()
        If _liste Is Nothing Then Exit Sub
        For Each col As DataGridViewColumn In _liste.Columns
            ColumnList.Items.Add(New AppGlobals.ComboItem(col.Name, If(col.HeaderText <> "", col.HeaderText, col.Name)), col.Visible)
        Next
    End Sub

    ''' <summary>The caller: of the open windows whose Name parentalForm gives, the one opened last.</summary>
    Private Function Aufrufer() As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Name <> "" AndAlso
            (parentalForm = f.Name OrElse parentalForm.StartsWith(f.Name & "_")))
    End Function

    Private Shared Function ErsteListe(ByVal controls As Control.ControlCollection) As DataGridView
        For Each c As Control In controls
            If TypeOf c Is DataGridView Then Return CType(c, DataGridView)
            Dim innen As DataGridView = ErsteListe(c.Controls)
            If innen IsNot Nothing Then Return innen
        Next
        Return Nothing
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        If _liste IsNot Nothing Then
            For i As Integer = 0 To ColumnList.Items.Count - 1
                Dim spalte As String = CType(ColumnList.Items(i), AppGlobals.ComboItem).Value.ToString
                _liste.Columns(spalte).Visible = ColumnList.GetItemChecked(i)
            Next
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelDialogButton_Click(sender As Object, e As EventArgs) Handles CancelDialogButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
