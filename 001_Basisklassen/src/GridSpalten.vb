' Keeps an ordered list of column descriptions for a DataGridView and applies them to the grid.
' Add and AddCombobox append entries, but only once the display object's DBDaten has been loaded.
' Skalieren hides every grid column, then shows, orders, sizes and labels the listed ones in list
' order, creating one image column and one combobox column on demand. Formatieren then colours
' cells by each entry's Format. Formatieren works on _dgvdaten, which only Skalieren assigns, so
' Skalieren has to run first.
Imports System.Windows.Forms
Imports System.Drawing

Public Class GridSpalten
    'Speichert alle im Übersichts-DataGridView sichtbaren Spalten
    Private _SichtbareSpalten As New List(Of SichtbareGridSpalte)
    ''' <summary>
    ''' Lookup by position in the list; an index outside 0 to Count-1 throws from the List.
    ''' </summary>
    Default Public Property SichtbareSpalten(ByVal i As Integer) As SichtbareGridSpalte
        Get
            Return _SichtbareSpalten(i)
        End Get
        Set(ByVal value As SichtbareGridSpalte)

        End Set
    End Property

    ''' <summary>
    ''' Linear search by DBSpaltenName in which the first match wins, so with duplicate names the
    ''' earlier entry is returned. If nothing matches, the error is reported and Nothing is
    ''' returned.
    ''' </summary>
    Default Public Property SichtbareSpalten(ByVal DBSpaltenName As String) As SichtbareGridSpalte
        Get
            For Each Gs As SichtbareGridSpalte In _SichtbareSpalten
                If Gs.DBSpaltenName = DBSpaltenName Then
                    Return Gs
                End If
            Next
            Fehlermeldung("Spalte " + DBSpaltenName + " ist kein Element dieser Gridspalten-Liste.", "GridSpalten", "SichtbareSpalten")
            Return Nothing
        End Get
        Set(ByVal value As SichtbareGridSpalte)
        End Set
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _SichtbareSpalten.Count
        End Get
    End Property

    ''' <summary>
    ''' Used late-bound: Add and AddCombobox read DBDaten from it, and Skalieren casts it to
    ''' DataGridView.
    ''' </summary>
    Private _DatenAnzeige As Object

    Protected WithEvents _dgvdaten As DataGridView
    Private _DbDaten As DatenbankDaten

    ''' <summary>
    ''' Guards creation of the single ImageBezug column. Every Image entry in the list configures
    ''' that same column, so the last one's index, width and header stay.
    ''' </summary>
    Private _ErsterAufruf As Boolean = True
    ''' <summary>
    ''' Same pattern as _ErsterAufruf for the single ComboboXX column, which keeps the binding
    ''' settings of the first Combobox entry it was created for.
    ''' </summary>
    Private _ErsterAufrufCombobox As Boolean = True
    Private _DBSpaltenNamen As List(Of String)

    ''' <summary>
    ''' Only stores the reference; nothing is read from it until Add, AddCombobox or Skalieren.
    ''' </summary>
    Public Sub New(ByRef DatenAnzeige As Object)
        _DatenAnzeige = DatenAnzeige
    End Sub

    ''' <summary>
    ''' Example: grid columns A, B and C with entries [C, A] end with C at index 0, A at index 1 and
    ''' B hidden.
    ''' </summary>
    Public Sub Skalieren()
        _dgvdaten = DirectCast(_DatenAnzeige, DataGridView)
        ' Suspends layout while many column properties change; ResumeLayout below runs after both
        ' Catch blocks.
        _dgvdaten.SuspendLayout()
        Try
            Dim Spalte As DataGridViewColumn
            Dim i As Integer = 0
            ' Kept in its own Try so that a failure while resetting still lets the listed columns
            ' be placed.
            Try
                For Each Spalte In _dgvdaten.Columns
                    Spalte.Visible = False
                    ' Moving each column to the last slot clears the previous ordering, so the
                    ' indexes 0, 1, ... assigned below produce list order.
                    Spalte.DisplayIndex = _dgvdaten.Columns.Count - 1
                Next
            Catch Exc As Exception
                Fehlermeldung(Exc, "GridSpalten", "Skalieren", "DisplayIndex", "Zurücksetzen")
            End Try

            ' i grows only after an entry is fully applied, so an entry that throws leaves its
            ' index to the next one. Example: if entry 2 of 3 fails, entry 3 gets index 1.
            For Each Gs As SichtbareGridSpalte In _SichtbareSpalten

                Try
                    If Gs.SpaltenTyp = "Image" Then

                        ' Each extra column has its own flag and is created once, on the first
                        ' call. Later calls find it by name.
                        If _ErsterAufruf = True Then
                            ' add image column.
                            Dim imageColumn As New DataGridViewImageColumn
                            imageColumn.Name = "ImageBezug"
                            imageColumn.ImageLayout = DataGridViewImageCellLayout.Normal
                            ' Cell values are drawn as icons rather than bitmaps.
                            imageColumn.ValuesAreIcons = True
                            _dgvdaten.Columns.Add(imageColumn)
                            _ErsterAufruf = False
                        End If

                        _dgvdaten.Columns("ImageBezug").Visible = True
                        _dgvdaten.Columns("ImageBezug").DisplayIndex = i
                        ' FillWeight only weighs widths when columns auto-size in Fill mode; a
                        ' Breite of 0 or less throws here and lands in the per-entry Catch.
                        _dgvdaten.Columns("ImageBezug").FillWeight = Gs.Breite

                        _dgvdaten.Columns("ImageBezug").HeaderText = Gs.SpaltenNameAnzeige
                        i += 1
                    ElseIf Gs.SpaltenTyp = "Combobox" Then

                        If _ErsterAufrufCombobox = True Then
                            Dim Combobox As New DataGridViewComboBoxColumn
                            Combobox.Name = "ComboboXX"
                            ' The combobox takes its choices from the entry's source, shows
                            ' DisplayMember and stores ValueMember into the grid's
                            ' DataPropertyName column.
                            Combobox.DataSource = Gs.DataSource

                            Combobox.DisplayMember = Gs.DisplayMember
                            Combobox.ValueMember = Gs.ValueMember
                            Combobox.DataPropertyName = Gs.DataPropertyName
                            _dgvdaten.Columns.Add(Combobox)
                            _ErsterAufrufCombobox = False
                        End If

                        _dgvdaten.Columns("ComboboXX").Visible = True
                        _dgvdaten.Columns("ComboboXX").DisplayIndex = i
                        _dgvdaten.Columns("ComboboXX").FillWeight = Gs.Breite

                        _dgvdaten.Columns("ComboboXX").HeaderText = Gs.SpaltenNameAnzeige
                        i += 1

                    Else
                        ' Plain entries need a grid column already named DBSpaltenName, normally
                        ' from data binding; an unknown name throws here and is handled per entry.
                        _dgvdaten.Columns(Gs.DBSpaltenName).Visible = True
                        _dgvdaten.Columns(Gs.DBSpaltenName).DisplayIndex = i
                        _dgvdaten.Columns(Gs.DBSpaltenName).FillWeight = Gs.Breite

                        _dgvdaten.Columns(Gs.DBSpaltenName).HeaderText = Gs.SpaltenNameAnzeige
                        i += 1
                    End If
                Catch ex As Exception
                    ' Errors for an entry named "Erfolgreich" are dropped without a message.
                    If Gs.DBSpaltenName <> "Erfolgreich" Then
                        Fehlermeldung(ex, "GridSpalten", "Skalieren", "Spalte", Gs.DBSpaltenName)
                    End If

                End Try
            Next
        Catch Exc As Exception
            Fehlermeldung(Exc, "GridSpalten", "Skalieren")
        End Try
        _dgvdaten.ResumeLayout()


    End Sub

    ''' <summary>
    ''' Colours are only ever set, never reset, so a cell that was coloured once keeps that colour
    ''' in later calls until the grid recreates its rows.
    ''' </summary>
    Public Sub Formatieren()
        Try
            For Each Sp As SichtbareGridSpalte In _SichtbareSpalten
                If Sp.Format = GridSpaltenFormat.RotWennÜberschritten Then
                    For Each dgvrow As DataGridViewRow In _dgvdaten.Rows
                        ' Empty, DBNull and Nothing cells are skipped.
                        If Convert.ToString(dgvrow.Cells(Sp.DBSpaltenName).Value) <> "" Then
                            ' CompareTo is positive only when the cell date is before today, so a
                            ' date two days ago turns red while today's date stays as it is. Text
                            ' that CDate cannot convert throws and ends the whole method.
                            If Today.CompareTo(CDate(dgvrow.Cells(Sp.DBSpaltenName).Value)) > 0 Then
                                dgvrow.Cells(Sp.DBSpaltenName).Style.ForeColor = Color.Red
                            End If
                        End If
                    Next
                ElseIf Sp.Format = GridSpaltenFormat.BetriebsanweisungsStatus Then
                    For Each dgvrow As DataGridViewRow In _dgvdaten.Rows
                        ' The text is converted to a number for each Case, so "3" matches Case 3.
                        ' An empty cell is left as it is; other text that is not a number throws
                        ' and ends formatting.
                        Select Case Convert.ToString(dgvrow.Cells(Sp.DBSpaltenName).Value)
                            Case ""
                            Case 0
                                dgvrow.Cells(Sp.DBSpaltenName).Style.ForeColor = Color.Lavender
                            Case 1
                                dgvrow.Cells(Sp.DBSpaltenName).Style.ForeColor = Color.DarkOrange
                            Case 2
                                dgvrow.Cells(Sp.DBSpaltenName).Style.ForeColor = Color.DarkGoldenrod
                            Case 3
                                dgvrow.Cells(Sp.DBSpaltenName).Style.ForeColor = Color.Blue
                            Case 4
                                dgvrow.Cells(Sp.DBSpaltenName).Style.ForeColor = Color.Green
                            ' Values outside 0 to 4, such as 5 or -1, are shown in black.
                            Case Else
                                dgvrow.Cells(Sp.DBSpaltenName).Style.ForeColor = Color.Black
                        End Select

                    Next
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "GridSpalten", "Formatieren")
        End Try
    End Sub

    ''' <summary>
    ''' Same precondition as Add, but without a column-name check; the entry carries the lookup
    ''' table and value column, and its type "Combobox" sends it down the combobox branch of
    ''' Skalieren.
    ''' </summary>
    Public Sub AddCombobox(ByVal IdSpaltenName As String, ByVal SpaltenNameAnzeige As String, ByRef LookupTabelle As LookupTable, ByVal WerteSpalte As String, Optional ByVal Breite As Integer = 100)
        Try
            _DbDaten = _DatenAnzeige.DBDaten
            If IsNothing(_DbDaten) Then
                FehlermeldungIntern("Die zugehörigen DB-Daten müssen zuvor gelesen werden", "GridSpalten", "Add")
                Exit Sub
            End If
            _SichtbareSpalten.Add(New SichtbareGridSpalte(IdSpaltenName, SpaltenNameAnzeige, Breite, LookupTabelle, WerteSpalte, "Combobox"))


        Catch Exc As Exception
            Fehlermeldung(Exc, "GridSpalten", "AddCombobox")
        End Try
    End Sub

    ''' <summary>
    ''' The entry is appended before the name is checked, so a wrong name stays in the list and the
    ''' message box only warns. Pass CheckSpaltenName = False for columns that are not in the table.
    ''' The default type "TextBox" takes the plain-column branch of Skalieren.
    ''' </summary>
    Public Sub Add(ByVal DBSpaltenName As String, ByVal SpaltenNameAnzeige As String, Optional ByVal Breite As Integer = 100, Optional ByVal CheckSpaltenName As Boolean = True, Optional ByVal SpaltenTyp As String = "TextBox")
        Try
            _DbDaten = _DatenAnzeige.DBDaten 'Übergebenes Object cbDaten auf DBDaten-Type ändern
            If IsNothing(_DbDaten) Then
                FehlermeldungIntern("Die zugehörigen DB-Daten müssen zuvor gelesen werden", "GridSpalten", "Add")
                Exit Sub
            End If
            _SichtbareSpalten.Add(New SichtbareGridSpalte(DBSpaltenName, SpaltenNameAnzeige, Breite, SpaltenTyp))

            If CheckSpaltenName = False Then Exit Sub
            Dim DBDaten As String = ""

            ' With lookup tables, names are checked against the table named ViewName, otherwise
            ' against the DataTable's own table.
            If _DbDaten.HasLookupTables Then

                For Each TabelleDaten As DataColumn In _DbDaten.Dataset.Tables(_DbDaten.ViewName).Columns
                    ' A match ends the method at once, so the list of valid names is only complete
                    ' when the message box is shown; each name is followed by ", ".
                    DBDaten &= TabelleDaten.ColumnName + ", "
                    If TabelleDaten.ColumnName = DBSpaltenName Then Exit Sub
                Next
                MsgBox("Falscher DB-SpaltenName '" + DBSpaltenName + "'!!!" + vbCrLf + "Gültige SpaltenNamen sind:" + vbCrLf + DBDaten, MsgBoxStyle.Critical, Nothing)
            Else
                For Each TabelleDaten As DataColumn In _DbDaten.Dataset.Tables(_DbDaten.DataTable.TableName).Columns
                    DBDaten &= TabelleDaten.ColumnName + ", "
                    If TabelleDaten.ColumnName = DBSpaltenName Then Exit Sub
                Next
                MsgBox("Falscher DB-SpaltenName '" + DBSpaltenName + "'!!!" + vbCrLf + "Gültige SpaltenNamen sind:" + vbCrLf + DBDaten, MsgBoxStyle.Critical, Nothing)
            End If

        Catch Exc As Exception
            Fehlermeldung(Exc, "GridSpalten", "Add")
        End Try
    End Sub

End Class
