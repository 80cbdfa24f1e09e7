' Lets the user choose a long or short report layout and up to two sort columns for a list report,
' and passes both choices to the inherited _Bericht. DatenFestlegen must run first. It stores both
' report file names and the data, sets up the controls and fills the two sort combo boxes from the
' labelled fields of a Detailbereich. After that, the radio button and combo box handlers rewrite
' _Bericht.ReportName and _Bericht.Sortierung whenever the selection changes. Each method reports
' exceptions through Globales.Fehlermeldung instead of passing them on.
Option Explicit On

Public Class DruckenListe
    Inherits Drucken
    ''' <summary>
    ''' Report file name that rb_CheckedChanged assigns when rbAusführlich is checked.
    ''' </summary>
    Protected _ReportNameAusführlicheListe As String
    ''' <summary>
    ''' Short-form report file name, used whenever rbAusführlich is not checked; it stays an empty
    ''' string if DatenFestlegen was called without it.
    ''' </summary>
    Protected _ReportNameKurform As String

    ''' <summary>
    ''' Sets only the caption of the short-form radio button; it does not change which report is
    ''' chosen.
    ''' </summary>
    Public WriteOnly Property KurformText() As String
        Set(ByVal value As String)
            rbKurzform.Text = value
        End Set
    End Property

    Public WriteOnly Property LangformText() As String
        Set(ByVal value As String)
            rbAusführlich.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Ordnet dem Bericht seine Daten zu
    ''' </summary>
    ''' <param name="Detailbereich">Detailbereich eines Formulars</param>
    ''' <param name="ReportDaten">Daten die bei der Berichtserstellung an den Bericht zu übergeben sind</param>
    '''   <param name="ReportNameAusführlicheListe"> name der Report input Datei (app.path = replace(...\bin\, spaltenName, reportname)</param>
    '''   <param name="ReportNameKurform"> name der Report input-Kurzform (app.path = replace(...\bin\, spaltenName, reportname)</param> 
    '''  <remarks> Die Spaltennamen der Datentabelle müssen exakt so lauten wie die Feld bzw. Tabellennamen in der Datenquelle(n)  </remarks> 
    Public Sub DatenFestlegen(ByVal Detailbereich As Detailbereich, ByVal ReportDaten As DatenbankDaten, ByVal ReportNameAusführlicheListe As String, Optional ByVal ReportNameKurform As String = "")
        Try
            _ReportNameAusführlicheListe = ReportNameAusführlicheListe
            _ReportNameKurform = ReportNameKurform

            ' The data is assigned before InitializeComponent runs, and the sort lists are built
            ' only after it, because SortierFelderBestimmen fills cbSortierung1 and cbSortierung2.
            _Bericht.Daten = ReportDaten
            InitializeComponent()

            SortierFelderBestimmen(Detailbereich)
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DruckenListe", "DatenFestlegen")
        End Try
    End Sub

#Region " Steuerelement Ereignisse"
    ''' <summary>
    ''' Bestimmt mögliche Sortierkriterien
    ''' </summary>
    ''' <param name="Detailbereich"></param>
    ''' <remarks></remarks>
    Private Sub SortierFelderBestimmen(ByVal Detailbereich As Detailbereich)
        Try
            Dim SortierungsCollection As New DataTable
            SortierungsCollection.Columns.Add("Anzeige")
            SortierungsCollection.Columns.Add("DBSpaltenName")

            For Each S As DBSteuerelement In Detailbereich.DBSteuerelemente
                'Kein Collection Eintrag bei nur anzeigenden Feldern => dort kann nicht sortiert werden
                If S.Label <> "" Then
                    Dim Zeile As DataRow = SortierungsCollection.NewRow
                    Zeile.Item("Anzeige") = S.Label
                    If S.GetType.ToString = "Basisklassen.DBCombobox" Or S.GetType.ToString = "Basisklassen.DBComboboxLookup" Then
                        Dim Combobox As DBCombobox = CType(S, DBCombobox)
                        ' Lookup columns are addressed by their join alias, for example
                        ' TabellennameInJoins "Kunde" and DBSpaltenName "Ort" give "Kunde_Ort".
                        Zeile.Item("DBSpaltenName") = Combobox.LookupTabelle.TabellennameInJoins & "_" & Combobox.DBSpaltenName
                    Else
                        Zeile.Item("DBSpaltenName") = S.DBSpaltenName
                    End If
                    SortierungsCollection.Rows.Add(Zeile)
                End If
            Next

            'zwei Views erstellen, damit die Sortierung unabhängig doppelt vorgenommen werden kann
            Dim v1 As New DataView(SortierungsCollection)
            ' With one shared view, both combo boxes would use the same binding position, so
            ' choosing an entry in one would also move the other.
            Dim v2 As New DataView(SortierungsCollection)

            'Sortieren und Zuweisung abschliessen
            v1.Sort = "Anzeige ASC"
            v2.Sort = "Anzeige ASC"
            cbSortierung1.DataSource = v1
            cbSortierung1.DisplayMember = "Anzeige"
            cbSortierung2.DataSource = v2
            cbSortierung2.DisplayMember = "Anzeige"

            ' Starting with no selection means no sort order is set until the user picks one.
            cbSortierung1.SelectedIndex = -1
            cbSortierung2.SelectedIndex = -1
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DruckenListe", "SortierFelderBestimmen")
        End Try
    End Sub
    ''' <summary>
    ''' Handles the events of both radio buttons, so it runs for the button being cleared as well as
    ''' for the one being checked; the final state decides the report.
    ''' </summary>
    Private Sub rb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbAusführlich.CheckedChanged, rbKurzform.CheckedChanged
        Try
            If rbAusführlich.Checked Then
                _Bericht.ReportName = _ReportNameAusführlicheListe
            Else
                _Bericht.ReportName = _ReportNameKurform
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DruckenListe", "rb_CheckedChanged")
        End Try
    End Sub
    Private Sub cbSortierung_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSortierung1.SelectedIndexChanged, cbSortierung2.SelectedIndexChanged
        Try
            ' SelectedItem is a DataRowView, so indexing it by "DBSpaltenName" returns the hidden
            ' column value rather than the displayed label.
            If cbSortierung1.SelectedIndex <> -1 Or cbSortierung2.SelectedIndex <> -1 Then
                If cbSortierung1.SelectedIndex <> -1 And cbSortierung2.SelectedIndex <> -1 Then
                    ' The first box gives the primary key, for example "Name" and "Kunde_Ort" give
                    ' the sort string "Name, Kunde_Ort".
                    _Bericht.Sortierung = cbSortierung1.SelectedItem("DBSpaltenName") & ", " & cbSortierung2.SelectedItem("DBSpaltenName")
                ElseIf cbSortierung1.SelectedIndex <> -1 And cbSortierung2.SelectedIndex = -1 Then
                    _Bericht.Sortierung = cbSortierung1.SelectedItem("DBSpaltenName")
                ElseIf cbSortierung1.SelectedIndex = -1 And cbSortierung2.SelectedIndex <> -1 Then
                    _Bericht.Sortierung = cbSortierung2.SelectedItem("DBSpaltenName")
                Else
                    _Bericht.Sortierung = ""
                End If
            Else
                ' When neither box has a selection, any earlier sort order is cleared.
                _Bericht.Sortierung = ""
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DruckenListe", "cbSortierung_SelectedIndexChanged")
        End Try
    End Sub
#End Region

End Class
