''' <summary>
''' Fenster zum Ankreuzen einer oder mehrere Zeilen
''' </summary>
Public Class DatenfensterZumAnkreuzen
    Inherits DatenFensterNurTabelle

    ''' <summary>
    ''' Table holding the values that are already assigned. ReferenzFestlegen looks up each of its
    ''' ReferenzSpalte values among the displayed rows and ticks the matching row in advance.
    ''' </summary>
    Private _ReferenzTabelle As DatenbankDaten
    Private _ReferenzSpalte As String
    Private _EingefügteWerte As List(Of DatenbankSpalte)
    ''' <summary>
    ''' When False, the Load handler makes rows that were ticked from the start read-only, so that
    ''' tick cannot be removed.
    ''' </summary>
    Private _DeselektierenErlaubt As Boolean
    ''' <summary>
    ''' Tabelle mit den anzukreuzenden Daten
    ''' </summary>
    Property ReferenzTabelle() As DatenbankDaten
        Get
            Return _ReferenzTabelle
        End Get
        Set(ByVal value As DatenbankDaten)
            _ReferenzTabelle = value
        End Set
    End Property
    ''' <summary>
    ''' Schlüsselspalte der Tabelle mit den anzukreuzenden Daten
    ''' </summary>
    Property ReferenzSpalte() As String
        Get
            Return _ReferenzSpalte
        End Get
        Set(ByVal value As String)
            _ReferenzSpalte = value
        End Set
    End Property
    ''' <summary>
    ''' Eingefügte Werte egal ob bereits in der Tabelle vorhanden oder nicht
    ''' </summary>
    Property EingefügteWerte() As List(Of DatenbankSpalte)
        Get
            Return _EingefügteWerte
        End Get
        Set(ByVal value As List(Of DatenbankSpalte))
            _EingefügteWerte = value
        End Set
    End Property
    ''' <summary>
    ''' The base class gets the data, header and edit mode before InitializeComponent runs. A
    ''' failure in InitializeComponent is reported through Fehlermeldung and is not raised, so the
    ''' caller still gets an instance.
    ''' </summary>
    Public Sub New(ByVal Daten As DatenbankDaten, ByVal FensterHeaderText As String, ByVal EditMode As Globales.EditModus, Optional ByVal DeselektierenErlaubt As Boolean = False)
        MyBase.New(Daten, FensterHeaderText, EditMode)
        _DeselektierenErlaubt = DeselektierenErlaubt
        Try
            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

        Catch ex As Exception
            Fehlermeldung(ex, "DatenfensterZumAnkreuzen", "New")
        End Try
    End Sub
    ''' <summary>
    ''' Legt die Tabelle und die Referenzspalte, auf deren Werte sich das Ankreuzen beziehen soll, fest
    ''' </summary>
    Public Sub ReferenzFestlegen(ByVal ReferenzTabelle As DatenbankDaten, ByVal ReferenzSpalte As String)
        ' Adds two Boolean columns to the displayed data. BereitsAusgewählt keeps the state at the
        ' start and Auswahl keeps the current tick. Every row starts with both False. Then each
        ' row whose key equals a non-empty ReferenzSpalte value of the reference table gets both
        ' set to True. NeuAngekreuzt later compares the two columns. Call this once, before the
        ' window loads. A second call adds columns whose names already exist, which
        ' DataColumnCollection.Add rejects, and that error goes to Fehlermeldung.
        Dim dcAuswahl, dcBereitsAusgewählt As DataColumn
        Try
            _ReferenzTabelle = ReferenzTabelle
            _ReferenzSpalte = ReferenzSpalte
            dcBereitsAusgewählt = New DataColumn("BereitsAusgewählt", Type.GetType("System.Boolean"))
            dcAuswahl = New DataColumn("Auswahl", Type.GetType("System.Boolean"))
            ' With lookup tables the rows are read from DataTableView, otherwise from DataTable
            ' itself. NurAnkreuzSpaltenErgänzen and NeuAngekreuzt make the same choice, so the
            ' columns and the rows read later come from the same source.
            If MyBase.DBDaten.HasLookupTables Then
                MyBase.DBDaten.DataTableView.Columns.Add(dcBereitsAusgewählt)
                MyBase.DBDaten.DataTableView.Columns.Add(dcAuswahl)
                ' Each row is set explicitly so that the later ToString comparisons with "True"
                ' see False instead of an unset value.
                For Each zeile As DataRow In MyBase.DBDaten.DatenViewZeilen
                    zeile.Item("Auswahl") = False
                    zeile.Item("BereitsAusgewählt") = False
                Next
                ' Each reference value is used as the key for DatenViewZeile to find the displayed
                ' row to pre-tick. Empty values are skipped.
                For Each origzeile As DataRow In _ReferenzTabelle.DataTable.Rows
                    If Not origzeile.Item(ReferenzSpalte).ToString = "" Then
                        ' Each assignment has its own empty Catch. An exception from the lookup or
                        ' the assignment is therefore swallowed, and the loop goes on with the
                        ' next reference row.
                        Try
                            MyBase.DBDaten.DatenViewZeile(origzeile.Item(ReferenzSpalte).ToString).Item("BereitsAusgewählt") = True
                        Catch
                        End Try
                        Try
                            MyBase.DBDaten.DatenViewZeile(origzeile.Item(ReferenzSpalte).ToString).Item("Auswahl") = True
                        Catch
                        End Try
                    End If
                Next
            Else
                MyBase.DBDaten.DataTable.Columns.Add(dcBereitsAusgewählt)
                MyBase.DBDaten.DataTable.Columns.Add(dcAuswahl)
                For Each zeile As DataRow In MyBase.DBDaten.DatenZeilen
                    zeile.Item("Auswahl") = False
                    zeile.Item("BereitsAusgewählt") = False
                Next
                ' No inner Try in this branch. The first exception ends the whole loop and goes to
                ' Fehlermeldung, and the remaining reference rows stay unticked.
                For Each origzeile As DataRow In _ReferenzTabelle.DataTable.Rows
                    If Not origzeile.Item(ReferenzSpalte).ToString = "" Then
                        MyBase.DBDaten.DatenZeile(origzeile.Item(ReferenzSpalte).ToString).Item("BereitsAusgewählt") = True
                        MyBase.DBDaten.DatenZeile(origzeile.Item(ReferenzSpalte).ToString).Item("Auswahl") = True
                    End If
                Next
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenfensterZumAnkreuzen", "ReferenzFestlegen")
        End Try
    End Sub
    ''' <summary>
    ''' Fügt nur die Auswahlspalten hinzu.
    ''' </summary>
    Public Sub NurAnkreuzSpaltenErgänzen()
        Dim dcAuswahl, dcBereitsAusgewählt As DataColumn
        Try
            dcBereitsAusgewählt = New DataColumn("BereitsAusgewählt", Type.GetType("System.Boolean"))
            dcAuswahl = New DataColumn("Auswahl", Type.GetType("System.Boolean"))
            If MyBase.DBDaten.HasLookupTables Then
                MyBase.DBDaten.DataTableView.Columns.Add(dcBereitsAusgewählt)
                MyBase.DBDaten.DataTableView.Columns.Add(dcAuswahl)
                For Each zeile As DataRow In MyBase.DBDaten.DatenViewZeilen
                    zeile.Item("Auswahl") = False
                    zeile.Item("BereitsAusgewählt") = False
                Next
            Else
                MyBase.DBDaten.DataTable.Columns.Add(dcBereitsAusgewählt)
                MyBase.DBDaten.DataTable.Columns.Add(dcAuswahl)
                For Each zeile As DataRow In MyBase.DBDaten.DatenZeilen
                    zeile.Item("Auswahl") = False
                    zeile.Item("BereitsAusgewählt") = False
                Next
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenfensterZumAnkreuzen", "NurAnkreuzSpaltenErgänzen")
        End Try
    End Sub
    Private Sub dgvDaten_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvDaten.MouseClick

    End Sub
    Private Sub dgvDaten_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDaten.RowEnter
        Try
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Umschalten der CheckBox-Werte bei Auswahl mit Kreuz
    ''' </summary>
    Private Sub dgvDaten_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDaten.CellClick
        Dim ct As DataGridViewCheckBoxCell
        Try
            If e.RowIndex = -1 Or e.ColumnIndex = -1 Then Exit Sub
            If Me.dgvDaten.CurrentCell.GetType.ToString = "System.Windows.Forms.DataGridViewCheckBoxCell" AndAlso Not Me.dgvDaten.CurrentCell.ReadOnly Then
                ct = CType(Me.dgvDaten.CurrentCell, DataGridViewCheckBoxCell)
                If ct.Value.ToString = "True" Then
                    ct.Value = False
                Else
                    ct.Value = True
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenfensterZumAnkreuzen", "dgvDaten_CellClick")
        End Try
    End Sub
    ''' <summary>
    ''' Setzt das Ende der Bearbeitung, damit alle Daten in der Tabelle enthalten sind.
    ''' </summary>
    Public Overrides Function Speichern() As Boolean
        ' Commits the pending edit first in the grid and then in the binding source. A tick still
        ' being edited then reaches the DataRow before NeuAngekreuzt reads it. Returns True
        ' without writing anything to the database.
        MyBase.dgvDaten.EndEdit()
        MyBase.bds.EndEdit()
        Return True
    End Function
    ''' <summary>
    ''' Liefert bei "Auswahl anreuzen" alle neu angekreuzten Elemente als List(Of DatenbankSpalte) zurück
    ''' </summary>
    ''' <returns>Liste der neu angekreuzten Felder</returns>
    Public Function NeuAngekreuzt(ByVal IdType As DbType) As List(Of DatenbankSpalte)
        Dim listeNeuAngekreuzt As New List(Of DatenbankSpalte)
        Dim ok As Boolean = True
        Dim dvZeilen As DataRowCollection
        Dim sListeFehlerfrei As List(Of String)
        Dim spNeuAngekreuzt As DatenbankSpalte
        Dim spInitWert As DatenbankSpalte
        Dim bIstLeer As Boolean
        Dim dsAuszuschliessen As List(Of DatenbankSpalte)
        Try
            sListeFehlerfrei = New List(Of String)
            ' The first entry is the column whose index equals the number of primary key columns.
            ' For example, with one key column it is the column at index 1. The initial-value
            ' columns and the running-number column follow. The list goes to DatensatzEinfügen,
            ' and its first entry also supplies the value in the <dummy> case.
            sListeFehlerfrei.Add(MyBase.DBDaten.DataTable.Columns(MyBase.DBDaten.Primärschlüssel.Count).ColumnName)
            For Each spInitWert In MyBase._InitialWerte
                sListeFehlerfrei.Add(spInitWert.Name)
            Next
            If Not MyBase._LfdNrSpalte = "" Then
                sListeFehlerfrei.Add(MyBase._LfdNrSpalte)
            End If
            If MyBase.DBDaten.HasLookupTables Then
                dvZeilen = MyBase.DBDaten.DatenViewZeilen
            Else
                dvZeilen = MyBase.DBDaten.DatenZeilen
            End If
            For Each dataZeile As DataRow In dvZeilen
                ' A new object is created for each row so every list entry is separate. Its name
                ' is _ReferenzSpalte unless the <dummy> case renames it.
                spNeuAngekreuzt = New DatenbankSpalte(_ReferenzSpalte, "", IdType, "")
                Select Case dataZeile.RowState
                    Case DataRowState.Deleted
                    Case DataRowState.Detached
                    Case DataRowState.Modified
                        ' Example: BereitsAusgewählt False and Auswahl ticked, so the row is
                        ' reported. A row with both True is not reported, even when another of its
                        ' fields makes it Modified.
                        If dataZeile.Item("Auswahl").ToString = "True" And Not dataZeile.Item("BereitsAusgewählt").ToString = "True" Then
                            If IsNothing(_ReferenzSpalte) Then
                                spNeuAngekreuzt.Name = "<dummy>"
                                spNeuAngekreuzt.Wert = CType(dataZeile.Item(sListeFehlerfrei(0)), String)
                                listeNeuAngekreuzt.Add(spNeuAngekreuzt)
                            Else
                                ' The row is reported only if its reference value is not
                                ' empty.
                                bIstLeer = Not dataZeile.Item(_ReferenzSpalte).ToString = ""
                                If bIstLeer Then
                                    spNeuAngekreuzt.Wert = CType(dataZeile.Item(_ReferenzSpalte), String)
                                    listeNeuAngekreuzt.Add(spNeuAngekreuzt)
                                End If
                            End If
                        End If
                    ' Initial values are written into the row before the insert so they are stored
                    ' with the new record.
                    Case DataRowState.Added
                        For Each spInitwert In MyBase._InitialWerte
                            dataZeile.Item(spInitwert.Name) = spInitwert.Wert
                        Next
                        ' ok is set again for each row, so a failed insert skips only the report
                        ' for that row.
                        ok = MyBase.DBDaten.DatensatzEinfügen(dataZeile, sListeFehlerfrei, False)
                        If ok Then
                            ' No BereitsAusgewählt check here, because ReferenzFestlegen only
                            ' pre-ticks rows that exist when it runs.
                            If dataZeile.Item("Auswahl").ToString = "True" Then
                                If IsNothing(_ReferenzSpalte) Then
                                    spNeuAngekreuzt.Name = "<dummy>"
                                    spNeuAngekreuzt.Wert = CType(dataZeile.Item(sListeFehlerfrei(0)), String)
                                    listeNeuAngekreuzt.Add(spNeuAngekreuzt)
                                Else
                                    bIstLeer = Not dataZeile.Item(_ReferenzSpalte).ToString = ""
                                    If bIstLeer Then
                                        spNeuAngekreuzt.Wert = CType(dataZeile.Item(_ReferenzSpalte), String)
                                        listeNeuAngekreuzt.Add(spNeuAngekreuzt)
                                    End If
                                End If
                            End If
                        End If
                    Case DataRowState.Unchanged
                End Select
            Next
            ' The keys collected in GelöschteKeys are deleted only after all inserts are done.
            For Each dsAuszuschliessen In MyBase.GelöschteKeys
                MyBase.DBDaten.DatensatzLöschen(dsAuszuschliessen)
            Next
        Catch ex As Exception
            Globales.Fehlermeldung(ex, ToString, "NeuAngekreuzt")
        End Try
        Return listeNeuAngekreuzt
    End Function
    ''' <summary>
    ''' Unless deselecting is allowed, rows that were ticked at the start become read-only. Then
    ''' every column except Auswahl is made read-only. This needs the BereitsAusgewählt column from
    ''' ReferenzFestlegen or NurAnkreuzSpaltenErgänzen. Without it the lookup throws and the error
    ''' goes to Fehlermeldung.
    ''' </summary>
    Private Sub DatenfensterZumAnkreuzen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sToolTip As String
        Dim bVisible As Boolean
        Try
            If Not _DeselektierenErlaubt Then
                For Each row As DataGridViewRow In Me.dgvDaten.Rows
                    bVisible = row.Visible
                    sToolTip = bVisible.ToString
                    ' The empty new row is skipped because it holds no tick value.
                    If Not row.IsNewRow AndAlso row.Cells("BereitsAusgewählt").Value.ToString = "True" Then
                        row.ReadOnly = True
                    End If
                Next
            End If
            For Each col As DataGridViewColumn In Me.dgvDaten.Columns
                If col.Name = "Auswahl" Then
                    col.ReadOnly = False
                Else
                    col.ReadOnly = True
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, ToString, "DatenfensterZumAnkreuzen_Load")
        End Try
    End Sub


End Class
