' Shows a DatenbankDaten set in a grid (dgvDaten) and adds search, filter, cancel and
' delete-confirmation behaviour on top of it, as an abstract base for concrete data windows. Most
' state lives in the grid: DBDaten, the BindingSource bds and the visible columns are all read
' through dgvDaten. The constructor therefore assigns DBDaten before a derived window calls
' DatenBinden, which binds the grid and attaches the navigation bar to that same BindingSource.
' Search and filter act on the first visible column unless _SuchSpalte or _FilterSpalte names
' another. Deletion is a two-step exchange: LöschAbfragen raises DatensatzSollGelöschtWerden, and
' a handler may veto it through DatensatzKannGelöschtWerden before the result is returned.
Option Explicit On 
Option Strict On

Imports System.Data.SqlClient
Imports System.Data
Imports System.ComponentModel

Public MustInherit Class Datenfenster
    Inherits ASBasisFenster

#Region "Eigenschaften, Felder"

    Public Event DatenSatzWurdeGewechselt(ByVal DBDaten As DatenbankDaten)
    Public Event DatensatzSollGelöschtWerden(ByVal Datensatz As Object)
    Protected _NeuerDatensatz As Boolean = False
    Protected _EditModus As EditModus
    Protected _DatensatzKannGelöschtWerden As Boolean = True
    ''' <summary>
    ''' Defaults to the Alles permission level until a caller assigns Berechtigung.
    ''' </summary>
    Protected _Berechtigung As Berechtigung = Globales.Berechtigung.Alles
    Protected WithEvents btnBeenden As TsButton
    Protected Friend WithEvents btnSpeichern As TsButton
    Protected WithEvents btnVerwerfen As TsButton
    Protected WithEvents btnLöschen As TsButton
    Protected WithEvents btnBericht As TsButton
    Protected WithEvents btnÜbernehmen As TsButton
    Protected WithEvents btnAbbrechen As TsButton
    Protected WithEvents btnNeu As TsButton
    Protected WithEvents btnDrucken As TsButton
    Protected WithEvents btnFilternStarten As TsButton
    Protected WithEvents btnFilternAbbrechen As TsButton
    ''' <summary>
    ''' Holds the form's AcceptButton while the search or filter box has focus; Suchen_Leave
    ''' restores it from here.
    ''' </summary>
    Private _AlterAcceptButton As TsButton
    Protected _SuchSpalte As String
    Protected _FilterSpalte As String
    Protected _HinweisTextBeimLöschen As String
    ''' <summary>
    ''' These three flags and _ÄnderungenSofortÜbernehmen are switched together by the
    ''' ÄnderungenSofortÜbernehmen property.
    ''' </summary>
    Protected _SofortLöschen As Boolean = False
    Protected _SofortEinfügen As Boolean = False
    Protected _SofortÄndern As Boolean = False
    Protected _ÄnderungenSofortÜbernehmen As Boolean = False
    Protected _DoubleClickÜbernimmtZeile As Boolean = False
    Protected _ÜbernehmenSchließtFenster As Boolean = True
    Protected _ReportName As String
    Protected _InitialWerte As New List(Of DatenbankSpalte)
    ''' <summary>
    ''' Becomes True once LfdNrSpalte is given a non-empty name; the setter never sets it back to
    ''' False.
    ''' </summary>
    Protected _PrimärschlüsselEnthältLfdNrSpalte As Boolean = False
    Protected _LfdNrSpalte As String
    Protected _LfdNrAndreKeys As KeyWerte

    ''' <summary>
    ''' The value is a percentage of the screen's working area, not pixels: 50 on a working area
    ''' 1040 pixels high gives a window height of 520.
    ''' </summary>
    Protected WriteOnly Property FensterHöhe() As Integer
        Set(ByVal value As Integer)
            Me.Height = CInt(My.Computer.Screen.WorkingArea.Height * value / 100)
        End Set
    End Property

    ''' <summary>
    ''' Same percentage rule as FensterHöhe, applied to the working area's width.
    ''' </summary>
    Protected WriteOnly Property FensterBreite() As Integer
        Set(ByVal value As Integer)
            Me.Width = CInt(My.Computer.Screen.WorkingArea.Width * value / 100)
        End Set
    End Property


    Property EditMode() As EditModus
        Get
            Return _EditModus
        End Get
        Set(ByVal Value As EditModus)
            _EditModus = Value
        End Set
    End Property
    ''' <summary>
    ''' Veto flag for deletion. A DatensatzSollGelöschtWerden handler sets it to False to block the
    ''' delete, and LöschAbfragen resets it to True after reading it.
    ''' </summary>
    WriteOnly Property DatensatzKannGelöschtWerden() As Boolean
        Set(ByVal value As Boolean)
            _DatensatzKannGelöschtWerden = value
        End Set
    End Property
    Public Property Berechtigung() As Berechtigung
        Get
            Return _Berechtigung
        End Get
        Set(value As Berechtigung)
            _Berechtigung = value
        End Set
    End Property
    Property HinweisTextBeimLöschen() As String
        Get
            Return _HinweisTextBeimLöschen
        End Get
        Set(ByVal Value As String)
            _HinweisTextBeimLöschen = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this one property turns immediate delete, insert and change handling on or off
    ''' together.
    ''' </summary>
    Property ÄnderungenSofortÜbernehmen() As Boolean
        Get
            Return _ÄnderungenSofortÜbernehmen
        End Get
        Set(ByVal Value As Boolean)
            _ÄnderungenSofortÜbernehmen = Value
            _SofortLöschen = Value
            _SofortEinfügen = Value
            _SofortÄndern = Value
        End Set
    End Property

    Property DoubleClickÜbernimmtZeile() As Boolean
        Get
            Return _DoubleClickÜbernimmtZeile
        End Get
        Set(ByVal Value As Boolean)
            _DoubleClickÜbernimmtZeile = Value
        End Set
    End Property

    WriteOnly Property ÜbernehmenSchließtFenster() As Boolean
        Set(ByVal Value As Boolean)
            _ÜbernehmenSchließtFenster = Value
        End Set
    End Property

    Property ReportName() As String
        Get
            Return _ReportName
        End Get
        Set(ByVal value As String)
            _ReportName = value
        End Set
    End Property

    ''' <summary>
    ''' Delegates to the grid, so the data set is held in dgvDaten. bds and SichtbareSpalten below
    ''' are read from the grid as well.
    ''' </summary>
    Property DBDaten() As DatenbankDaten
        Get
            Return dgvDaten.DBDaten
        End Get
        Set(ByVal Value As DatenbankDaten)
            dgvDaten.DBDaten = Value
        End Set
    End Property

    ReadOnly Property bds() As BindingSource
        Get
            Return dgvDaten.bds
        End Get
    End Property

    ReadOnly Property SichtbareSpalten() As GridSpalten
        Get
            Return dgvDaten.GridSpalten
        End Get
    End Property

    Property InitialWerte() As List(Of DatenbankSpalte)
        Get
            Return _InitialWerte
        End Get
        Set(ByVal value As List(Of DatenbankSpalte))
            _InitialWerte = value
        End Set
    End Property

    Property LfdNrSpalte() As String
        Get
            Return _LfdNrSpalte
        End Get
        Set(ByVal value As String)
            _LfdNrSpalte = value
            ' An empty name leaves _PrimärschlüsselEnthältLfdNrSpalte as it was.
            If _LfdNrSpalte <> "" Then
                _PrimärschlüsselEnthältLfdNrSpalte = True
            End If
        End Set
    End Property

    Property LfdNrAndreKeys() As KeyWerte
        Get
            Return _LfdNrAndreKeys
        End Get
        Set(value As KeyWerte)
            _LfdNrAndreKeys = value
        End Set
    End Property

#End Region

#Region "New, Dispose, Fehlernachricht"

    ''' <summary>
    ''' Daten is passed ByRef but only read. The LookupTable test compares the full runtime type
    ''' name, so only that exact type gets flagged. Errors are reported through Fehlermeldung rather
    ''' than thrown to the caller.
    ''' </summary>
    Public Sub New(ByRef Daten As DatenbankDaten, ByVal FensterHeaderText As String)
        MyBase.New()

        Try
            If Daten.GetType.ToString = "Basisklassen.LookupTable" Then
                Dim tbl As LookupTable = DirectCast(Daten, LookupTable)
                tbl.WirdAnDatenFensterÜbergeben = True
            End If

            Me.InitializeComponent()

            If My.Computer.Name = "WS21" Then
                FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End If

            ' DBDaten is stored on the grid, so this assignment comes after InitializeComponent
            ' has set up the controls.
            Me.DBDaten = Daten

            Me.Text = FensterHeaderText

        Catch ex As Exception
            Fehlermeldung(ex, "Datenfenster", "New")
        End Try
    End Sub

    ''' <summary>
    ''' The grid accepts input only while this window is active. DatenFenster_Activate also handles
    ''' Activated and sets the grid colour.
    ''' </summary>
    Private Sub Fenster_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        dgvDaten.Enabled = True
    End Sub

    Private Sub Fenster_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Try
            dgvDaten.Enabled = False
        Catch ex As Exception
            Fehlermeldung(ex, "DatenFenster", "Fenster_Deactivate")
        End Try
    End Sub

    ''' <summary>
    ''' Ends any pending edit on the current row first. It then discards every uncommitted change in
    ''' the whole Dataset, not only those of the current row, before returning Cancel as the dialog
    ''' result.
    ''' </summary>
    Private Sub btnAbbrechen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbbrechen.Click
        Try
            If IsNothing(bds) Then Return
            bds.CancelEdit()
            If Not IsNothing(DBDaten) Then
                If DBDaten.Dataset.HasChanges Then
                    DBDaten.Dataset.RejectChanges()
                End If
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Fehlermeldung(ex, "DatenFenster", "btnAbbrechen_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Positions bds12 on the first row whose key columns all match, moving the cursor one step per
    ''' loop pass. Values are compared as strings, so Wert must be in ToString form; for example, an
    ''' integer 5 matches "5". With no match, the position stays on the last row and False is
    ''' returned; an empty list or key list also yields False.
    ''' </summary>
    Protected Function GeheZu(ByVal bds12 As BindingSource, ByVal _Keywerte As List(Of DatenbankSpalte)) As Boolean
        Try
            bds12.MoveFirst()
            For Each bRow As DataRowView In bds12.List
                Dim gefunden As Boolean = True
                For Each Schlüsselwert As DatenbankSpalte In _Keywerte
                    If bRow(Schlüsselwert.Name).ToString <> Schlüsselwert.Wert Then
                        gefunden = False
                        Exit For
                    End If
                Next
                If gefunden Then
                    Return True
                End If
                bds12.MoveNext()
            Next
            Return False
        Catch ex As Exception
            Fehlermeldung(ex, "Datenfenster", "GeheZu")
        End Try
    End Function

    Function AktuelleKeywerte() As KeyWerte
        Return dgvDaten.AktuelleKeywerte()
    End Function

    ''' <summary>
    ''' Binds the grid, applies a default sort, then attaches the navigation bar to the same
    ''' BindingSource. Returns True on success; after a reported error it returns the default False.
    ''' </summary>
    Protected Function DatenBinden() As Boolean

        Try
            dgvDaten.DatenBinden()

            '   'Standardsortierung nach zweiter (Job)Spalte:
            If SichtbareSpalten.Count > 0 Then
                ' The later assignment wins: with columns Auswahl, Erfolgreich, Job the first test
                ' sorts by Erfolgreich and the second overrides it with Job. Index errors, when
                ' there are fewer columns, are swallowed so that binding continues.
                Try
                    If SichtbareSpalten(0).DBSpaltenName = "Auswahl" Then
                        bds.Sort = SichtbareSpalten(1).DBSpaltenName
                    End If
                    If SichtbareSpalten(1).DBSpaltenName = "Erfolgreich" Then
                        bds.Sort = SichtbareSpalten(2).DBSpaltenName
                    End If
                Catch ex As Exception
                End Try
            End If

            bnNavigationsleiste.BindingSource = bds
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "Datenfenster", "DatenBinden")
        End Try
	End Function

	''' <summary>
	''' Filter is an expression in the row-filter syntax that Filtern builds, and it is passed to
	''' the grid unchanged, so values must already be escaped as FilterWertMaskieren does.
	''' </summary>
	Public Sub DatenFiltern(ByVal Filter As String)
		Try
			dgvDaten.DatenFiltern(Filter)
		Catch ex As Exception
			Fehlermeldung(ex, ToString, "DatenFiltern")
		End Try
	End Sub

	Private Sub btnVerwerfen_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' A row counts as empty when every non-AutoIncrement column converts to an empty string.
    ''' DBNull does, so a new row holding only an identity value is empty. An error is reported and
    ''' treated as not empty.
    ''' </summary>
    Protected Function IstLeer(ByVal Zeile As DataRow) As Boolean
        Dim Ergebnis As Boolean = False
        Try
            For Each Feld As DataColumn In Zeile.Table.Columns
				If Not Feld.AutoIncrement Then
                    If Zeile(Feld.ColumnName).ToString <> "" Then
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, ToString, "IstLeer")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same test for a row reached through a DataRowView, reading its columns from the view's
    ''' table.
    ''' </summary>
    Protected Function IstLeer(ByVal Zeile As DataRowView) As Boolean
        Dim Ergebnis As Boolean = False
        Try
            For Each Feld As DataColumn In Zeile.DataView.Table.Columns
                If Not Feld.AutoIncrement Then
                    If Zeile(Feld.ColumnName).ToString <> "" Then
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, ToString, "IstLeer")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An ArgumentException from a cell shows its message with a correction hint. Every other
    ''' exception type is suppressed, and the cell change is cancelled without a message.
    ''' </summary>
    Private Sub dgvDaten_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvDaten.DataError
        If TypeOf e.Exception Is ArgumentException Then
            MsgBox(e.Exception.Message & vbNewLine & vbNewLine & "Eingabefehler: Bitte korrigieren Sie ihre Eingabe.", MsgBoxStyle.Critical, "Fehler")
        Else
            e.ThrowException = False
            e.Cancel = True
        End If
    End Sub

    Private Sub Datenfenster_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & vbNewLine & Me.Name & ": Enter Drücken", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Handlers run synchronously inside RaiseEvent, so any handler has had its chance to set the
    ''' veto flag by the time it is read. A veto applies to one call only, because the flag is reset
    ''' before False is returned. Without a current row the event is not raised and False is
    ''' returned.
    ''' </summary>
    Protected Function LöschAbfragen() As Boolean
        Try
            If IsNothing(bds.Current) Then
                Return False
            End If

            RaiseEvent DatensatzSollGelöschtWerden(bds.Current)          'Primär- oder Unterdatenfenster, je nach Datensatz

            If Not _DatensatzKannGelöschtWerden Then
                _DatensatzKannGelöschtWerden = True		'Flag wieder zurücksetzen. 
                Return False
            End If

            Return True

        Catch ex As Exception
            Fehlermeldung(ex, ToString, "LöschAbfragen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The active window's grid shows a LightGray background and an inactive one shows White,
    ''' alongside the enable and disable handlers above.
    ''' </summary>
    Private Sub DatenFenster_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        dgvDaten.BackgroundColor = Color.LightGray
    End Sub

    Private Sub DatenFenster_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        dgvDaten.BackgroundColor = Color.White
    End Sub

    ''' <summary>
    ''' Forwards the grid's row change together with the current DBDaten, so listeners need not
    ''' reach into the grid.
    ''' </summary>
    Private Sub dgv_DatensatzWurdeGewechselt() Handles dgvDaten.DatensatzWurdeGewechselt
        RaiseEvent DatenSatzWurdeGewechselt(DBDaten)
    End Sub

    ''' <summary>
    ''' Clearing AcceptButton while either text box has focus keeps Enter from clicking that button,
    ''' leaving Enter to the KeyDown handler below.
    ''' </summary>
    Private Sub Suchen_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Suchtext.Enter, FilterText.Enter
        _AlterAcceptButton = CType(MyBase.AcceptButton, TsButton)
        MyBase.AcceptButton = Nothing
    End Sub

    Private Sub Suchen_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Suchtext.Leave, FilterText.Leave
        MyBase.AcceptButton = _AlterAcceptButton
    End Sub

    Private Sub btnFiltern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFiltern.Click
        Filtern()
    End Sub

    Private Sub btnSucheStarten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSuchen.Click
        Suchen()
    End Sub

    ''' <summary>
    ''' Enter starts a search or a filter, depending on which of the two boxes has focus, and is
    ''' marked handled.
    ''' </summary>
    Private Sub DatenfensterMitDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Suchtext.Focused Then
                Suchen()
                e.Handled = True
            End If
            If FilterText.Focused Then
                Filtern()
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Jumps to the first grid row whose search-column cell contains the text, ignoring case; for
    ''' example "MEI" matches "Meier". It advances bds one step per grid row, so grid row order and
    ''' bds order must agree. With no match the position ends on the last row, and an empty search
    ''' box does nothing.
    ''' </summary>
    Private Sub Suchen()
        Try
            If Suchtext.Text <> "" Then

                ' Once defaulted, the first visible column stays the search column for later
                ' searches.
                If _SuchSpalte = "" Then _SuchSpalte = SichtbareSpalten(0).DBSpaltenName

                Dim Zelle As String
                Dim Text As String = Suchtext.Text.ToLower

                bds.MoveFirst()
                For Each Reihe As DataGridViewRow In dgvDaten.Rows
                    Zelle = Reihe.Cells(_SuchSpalte).Value.ToString.ToLower
                    If Zelle.Contains(Text) Then
                        Exit For
                    End If
                    bds.MoveNext()
                Next
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenfensterMitDetail", "btnSucheStarten_Click")
        End Try
    End Sub


    ''' <summary>
    ''' The button caption doubles as the toggle state. "filtern" applies a contains-filter and
    ''' sorts by the filtered column; any other caption removes the filter and sorts by the first
    ''' visible column. For example, text Mü on column Name builds Name like '*Mü*'. An empty filter
    ''' box changes nothing. The Finally block restores the wait cursor even on error.
    ''' </summary>
    Protected Sub Filtern()
        Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try
            If btnFiltern.Text = "filtern" Then
                If FilterText.Text <> "" Then
                    If _FilterSpalte = "" Then
                        DatenFiltern(SichtbareSpalten(0).DBSpaltenName & " like '*" & FilterWertMaskieren(FilterText.Text) & "*'")
                        dgvDaten.Sort(dgvDaten.Columns(SichtbareSpalten(0).DBSpaltenName), ListSortDirection.Ascending)
                    Else
                        DatenFiltern(_FilterSpalte & " like '*" & FilterWertMaskieren(FilterText.Text) & "*'")
                        dgvDaten.Sort(dgvDaten.Columns(_FilterSpalte), ListSortDirection.Ascending)               'OK
                    End If
                    bds.MoveFirst()
                    btnFiltern.Text = "Filterung aufheben"
                End If
            Else
                bds.RemoveFilter()
                FilterText.Text = ""
                btnFiltern.Text = "filtern"
                dgvDaten.Sort(dgvDaten.Columns(SichtbareSpalten(0).DBSpaltenName), ListSortDirection.Ascending)
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenfensterMitDetail", "Filtern")
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Wildcards and brackets are wrapped in brackets so they match literally, and a single quote
    ''' is doubled so it cannot end the quoted literal. For example, 50%' becomes 50[%]''.
    ''' </summary>
    Private Function FilterWertMaskieren(ByVal Wert As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each Zeichen As Char In Wert
            Select Case Zeichen
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(Zeichen).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(Zeichen)
            End Select
        Next
        Return sb.ToString
    End Function

    Private Sub btnNächsterDatensatz_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNächsterDatensatz.MouseEnter

    End Sub

    Private Sub btnNächsterDatensatz_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNächsterDatensatz.MouseLeave

    End Sub

#End Region


End Class
