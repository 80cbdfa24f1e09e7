' Shows a DatenbankDaten object's data in a read-only grid with single full-row selection and
' keeps that object's current record in step with the grid. Setting DBDaten runs DatenBinden,
' which creates a new BindingSource on the dataset and rebuilds the primary-key column list.
' DBDaten must therefore be set before Anzeigen, Aktualisieren, DatenFiltern or deletion use bds.
' Each position change copies the current row into DBDaten.AktuellerDatensatz and raises
' DatensatzWurdeGewechselt, and AktuelleKeywerte reads the key values from that row. Errors go to
' Fehlermeldung instead of being thrown, so the Boolean methods return False on failure.
Imports System.ComponentModel
Public Class Datenbox
    Inherits System.Windows.Forms.DataGridView

    Public Event DatensatzWurdeGewechselt()
    Public Event DatenWurdenGeändert(ByVal sender As Object, ByVal e As System.EventArgs)

    'Wegen Übersetzungsproblemen
    'Sorted ist in Basisklasse Windows.Forms.DataGridView als Event definiert
    Public GridSpalten As New GridSpalten(Me)

    ''' <summary>
    ''' WithEvents lets bds_PositionChanged follow whichever BindingSource DatenBinden assigns most
    ''' recently.
    ''' </summary>
    Public WithEvents bds As BindingSource
    Private _KopierVorgang As String = "Ausgangsstellung"
    Private _GewählterKnoten As TreeNode


    Protected _DBDaten As DatenbankDaten
    Public Property DBDaten() As DatenbankDaten
        Get
            Return _DBDaten
        End Get
        Set(ByVal Value As DatenbankDaten)
            _DBDaten = Value
            If Not IsNothing(Value) Then
                DatenBinden()
            End If
        End Set
    End Property
    Public ReadOnly Property AktuellerDatensatz() As DataRowView
        Get
            Return (CType(bds.Current, DataRowView))
        End Get
    End Property

    ''' <summary>
    ''' A single instance reused for the grid's lifetime: DatenBinden refills its key columns and
    ''' AktuelleKeywerte overwrites their values, so callers holding an earlier result see later
    ''' changes.
    ''' </summary>
    Private _KeyWerte As KeyWerte = New KeyWerte()

    Public Function AktuelleKeywerte() As KeyWerte
        Dim d As DatenbankSpalte

        Try
            Dim row As DataRow = bds.Current.row

            If row.RowState = DataRowState.Deleted Then
                FehlermeldungIntern("RowState=Deleted: Der Aktuelle Datensatz wurde gelöscht.", "Datenbankbox", "AktuelleKeywerte")
                Return _KeyWerte
            End If

            ' Values are read from the current row with ToString, so a DBNull key becomes an empty
            ' string. For a deleted row, the values from the previous call are returned unchanged.
            For Each d In _KeyWerte.KeyCollection
                d.Wert = bds.Current(d.Name).ToString
            Next
            Return _KeyWerte
        Catch ex As Exception
            Fehlermeldung(ex, "Datenbox", "AktuelleKeywerte")
            Return _KeyWerte
        End Try
    End Function

    Public Sub New()
        'Allgemeine Vorgaben für alle Datenboxen
        '----------------------------------------

        '**************************************
        'Vorgabewerte für Eigenschaften
        '**************************************
        '-----------------------
        'Format des Grids
        '-----------------------
        Try
            InitializeComponent()

            Me.ReadOnly = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeColumns = True
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

            ColumnHeadersDefaultCellStyle.Font = New Font("Verdana", 9, FontStyle.Bold)
            RowHeadersDefaultCellStyle.Font = New Font("Verdana", 9, FontStyle.Bold)
            ColumnHeadersDefaultCellStyle.ForeColor = Color.DarkBlue
            DefaultCellStyle.Font = New Font("Verdana", 9, FontStyle.Regular)

            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells

        Catch ex As Exception
            Fehlermeldung(ex, "Datenbox", "New")
        End Try
    End Sub


    Protected Sub bds_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bds.PositionChanged
        Try
            ' Position is -1 when the list is empty, for example after a filter that matches no
            ' row, and DBDaten is then left untouched.
            If bds.Position <> -1 Then
                Dim aktdsv As DataRowView = bds.Current
                _DBDaten.AktuellerDatensatz = aktdsv.Row

                'eigentlich müsste anhand der IsNew-Property unterschieden werden, 
                'ob dieser Datensatz erstmalig angezeigt wird oder ob ein bereits vorhandener Datensatz gewechselt wurde. 
                'nur beim Wechsel soll das event gefeuert werden. 
                'Da das aber in Abhängigkeit von der DB-Klasse nicht so einfach zu realisieren ist, 
                'wird stattdessen das Event jedesmal gefeuert, wenn man nicht neu eingefügt hat
                If Not bds.Current.isnew Then RaiseEvent DatensatzWurdeGewechselt()
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Datenfenster", "bds_PositionChanged")
        End Try
    End Sub


    Public Sub DatenBinden()
        Dim kw As String
        Try
            ' With lookup tables the grid binds to the named view, otherwise directly to the table
            ' by its name.
            If _DBDaten.HasLookupTables Then
                bds = New BindingSource(_DBDaten.Dataset, _DBDaten.ViewName)
            Else
                bds = New BindingSource(_DBDaten.Dataset, _DBDaten.DataTable.TableName)
            End If

            bds.RaiseListChangedEvents = True
            DataSource = bds

            _KeyWerte.KeyCollection.Clear()
            For Each kw In _DBDaten.Primärschlüssel
                ' Maps each key column's .NET type to a DbType: Guid to DbType.Guid, String
                ' through the overload without a type, and any other type, for example an Int32
                ' ID, to DbType.VarNumeric. Values start empty until AktuelleKeywerte fills them.
                Select Case _DBDaten.DataTable.Columns.Item(kw).DataType.ToString
                    Case "System.Guid" : _KeyWerte.Add(kw, "", DbType.Guid, _DBDaten.TabellenName)
                    Case "System.String" : _KeyWerte.Add(kw, "", _DBDaten.TabellenName)
                    Case Else : _KeyWerte.Add(kw, "", DbType.VarNumeric, _DBDaten.TabellenName)
                End Select
            Next

        Catch ex As Exception
            Fehlermeldung(ex, "Datenbox", "DatenBinden")
        End Try
    End Sub
    Public Sub Anzeigen()
        Try
            Me.Visible = True
            If Rows.Count > 0 Then
                Rows(0).Selected = True
                bds.MoveFirst()
                ' If the position is already 0, MoveFirst raises no PositionChanged, so the
                ' handler is called directly to push the first row into DBDaten and raise the
                ' event.
                bds_PositionChanged(Nothing, Nothing)
            End If
            GridSpalten.Formatieren()
            Refresh()
        Catch ex As Exception
            Fehlermeldung(ex, "Datenbox", "Anzeigen")
        End Try
    End Sub
    Public Function Aktualisieren() As Boolean
        Try
            ' Re-reads with empty arguments and then rebinds, which replaces bds, so a filter set
            ' through DatenFiltern no longer applies afterwards.
            DBDaten.DatenLesen("", "")
            DatenBinden()
            Me.Refresh()
            Try
                ' Late-bound access to the row fails when there is no current record, and that
                ' case is ignored on purpose.
                DBDaten.AktuellerDatensatz = bds.Current.row
            Catch
                'keine Fehlermeldung, z.B. wenn bds.Current = Nothing
            End Try
            ' Only reached when reading and binding succeed, otherwise the function returns its
            ' default False.
            Aktualisieren = True
        Catch ex As Exception
            Fehlermeldung(ex, "Datenbox", "Aktualisieren")
        End Try
    End Function
    Public Sub DatenFiltern(ByVal Filter As String)
        Try
            bds.Filter = Filter
        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString, "DatenFiltern")
        End Try
    End Sub
    Public Function AktuellenDatensatzLöschen() As Boolean
        Try
            ' With no current row the function returns False without calling DBDaten.
            If IsNothing(bds.Current) Then Exit Function
            DBDaten.DatensatzLöschen(bds.Current)
            AktuellenDatensatzLöschen = True
        Catch ex As Exception
            Fehlermeldung(ex, "Datenbox", "AktuellenDatensatzLöschen")
        End Try
    End Function

    Private Sub Datenbox_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Me.CellValueChanged
        RaiseEvent DatenWurdenGeändert(sender, System.EventArgs.Empty)
    End Sub
    Private Sub dgvdaten_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = MouseButtons.Left Then
            ' Any mouse move with the left button held starts a drag that carries the grid itself
            ' and allows copy or move at the target.
            DoDragDrop(sender, DragDropEffects.Copy Or DragDropEffects.Move)
        End If
    End Sub
    Private Sub Datenbox_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Sorted
        ' The GridSpalten formatting is reapplied after every sort.
        GridSpalten.Formatieren()
    End Sub
End Class
