''' <summary>
''' Wraps one database table in an in-memory DataTable held in a DataSet. A constructor stores the
''' connection, table name and optional lookup tables and then reads the data through DatenLesen.
''' DatenLesen runs a SELECT on the table and, when lookup tables exist, a second joined SELECT
''' whose result is stored as a separate view table under ViewName. The primary key found in the
''' loaded table fills Primärschlüssel and the per-instance _KeyWerte. WhereKlausel, SetKlausel,
''' ValuesListe and the Spaltenwert helpers use that key to turn rows or key lists into SQL text for
''' the DELETE, UPDATE and INSERT statements sent through ExecuteStatement. Two condition strings,
''' one for the table and one for the view, are set by SetWhereBedingung and SetWhereBedingungView
''' before a reload, and the search methods (DatenZeile, DatenZeileSuchen, WerteListe, Maximum) work
''' only on rows already loaded.
''' </summary>
Public Class DatenbankDaten

#Region " Properties, Variabeln und Konstruktor "

    ''' <summary>
    ''' Shared by every instance of the class; DatenLesen reads it only to decide whether to show a
    ''' message when the loaded table has no primary key.
    ''' </summary>
    Public Shared DebugModus As Boolean = False
    ''' <summary>
    ''' DataSet that holds the table under its own name and, with lookup tables, the joined result
    ''' under ViewName. Several constructors take a caller's DataSet here, so other code holding the
    ''' same DataSet sees the tables read by this object.
    ''' </summary>
    Protected _dsDaten As DataSet
    ''' <summary>
    ''' _dtDaten is the table as read; _dtDatenView is assigned only when lookup tables are present
    ''' and holds the joined result, so code that reads it depends on HasLookupTables being True.
    ''' </summary>
    Protected _dtDaten, _dtDatenView As DataTable
    Protected _DB As DBVerbindung
    Private _LookupTabellen As List(Of LookupTable)
    ''' <summary>
    ''' When True, DatenLesen reports an empty result through FehlermeldungVoreinstellungen, but the
    ''' read itself still continues and can still succeed.
    ''' </summary>
    Private _DarfNichtLeerSein As Boolean
    ''' <summary>
    ''' Filled by DatenLesen from the loaded table: the primary key column names in key order, and
    ''' every remaining column name. Later code relies on that order, e.g. Primärschlüssel(0) is
    ''' taken as the auto-increment column after an insert.
    ''' </summary>
    Public Primärschlüssel, NichtSchlüsselAttribute As New List(Of String)
    ''' <summary>
    ''' Time of the last read or update made through this object;
    ''' DatensatzWurdeVonAnderemBenutzerAktualisiert compares it with the Geändert value stored in
    ''' the database.
    ''' </summary>
    Private _DatenStand As Date
    Public ONoderWHERE As String = " ON "
    ''' <summary>
    ''' Row chosen by the caller; the parameterless AktuelleKeywerte reads the key values from it.
    ''' </summary>
    Private _AktuellerDatensatz As DataRow
    ''' <summary>
    ''' One KeyWerte object per instance, rebuilt by DatenLesen with one entry per primary key
    ''' column and empty values. Both AktuelleKeywerte methods overwrite its values and return this
    ''' same object, so a result kept from an earlier call changes with the next call.
    ''' </summary>
    Private _KeyWerte As New KeyWerte
    ''' <summary>
    ''' Row count of the table, or of the view when lookup tables were read. Both DatenZeileSuchen
    ''' overloads return without scanning when it is 0.
    ''' </summary>
    Private _AnzahlDatensätze As Integer = 0
    ''' <summary>
    ''' Set to True by DatenLesen when a key column is auto-increment and never set back to False by
    ''' later reads. It decides whether an insert fetches the new id.
    ''' </summary>
    Private _HasAutoInkrement As Boolean = False
    ''' <summary>
    ''' Reset to False at the start of each DatenLesen call (after the BulkCopy check) and set to
    ''' True only when the table and, if present, the view were both read.
    ''' </summary>
    Private _DatenSindGeladen As Boolean = False
    ''' <summary>
    ''' _WhereBedingung filters the table query, and also the view query while _WhereBedingungView
    ''' is empty. Both are SQL condition text without the WHERE keyword. An unset (Nothing) string
    ''' compares equal to "" in VB, so it counts as empty.
    ''' </summary>
    Private _TabellenName, _WhereBedingung, _WhereBedingungView As String
    ''' <summary>
    ''' Column list for the table SELECT. Any value other than "*" makes DatenLesen skip primary-key
    ''' detection, and it is refused together with lookup tables.
    ''' </summary>
    Private _SpaltenAngabe As String = "*"
    ''' <summary>
    ''' Column list for the view SELECT. "*" means the table's columns plus the aliased lookup
    ''' columns that SelectStatementErweitern builds.
    ''' </summary>
    Private _SpaltenAngabeView As String = "*"
    ''' <summary>
    ''' Id of the last auto-increment insert, taken from the connection or, as a fallback, from the
    ''' largest value in the first key column.
    ''' </summary>
    Private _EingefügteId As Integer
    ''' <summary>
    ''' When True, DatenLesen returns True at once without querying, so the reloads that follow
    ''' writes leave the in-memory tables as they are.
    ''' </summary>
    Private _BulkCopy As Boolean

    Public Property BulkCopy() As Boolean
        Get
            Return _BulkCopy
        End Get
        Set(ByVal value As Boolean)
            _BulkCopy = value
        End Set
    End Property

    ''' <summary>
    ''' Gives derived and same-assembly code access to the loaded table; SelectStatementErweitern
    ''' reads a lookup table's key columns through it.
    ''' </summary>
    Protected Friend ReadOnly Property dtdaten() As DataTable
        Get
            Return _dtDaten
        End Get
    End Property

    ''' <summary>
    ''' Gives SelectStatementErweitern access to a lookup table's connection, so it can compare that
    ''' database name with this object's.
    ''' </summary>
    Protected Friend ReadOnly Property DB() As DBVerbindung
        Get
            Return _DB
        End Get
    End Property

    Public ReadOnly Property LookupTabellen() As List(Of LookupTable)
        Get
            Return _LookupTabellen
        End Get
    End Property

    Public Property AktuellerDatensatz() As DataRow
        Get
            Return _AktuellerDatensatz
        End Get
        Set(ByVal value As DataRow)
            _AktuellerDatensatz = value
        End Set
    End Property

    Public ReadOnly Property Dataset() As DataSet
        Get
            Return _dsDaten
        End Get
    End Property

    Public ReadOnly Property DataTable() As DataTable
        Get
            Return _dtDaten
        End Get
    End Property

    Public ReadOnly Property DataTableView() As DataTable
        Get
            Return _dtDatenView
        End Get
    End Property

    ''' <summary>
    ''' Counts view rows instead of table rows when lookup tables were read, so it can differ from
    ''' DataTable.Rows.Count.
    ''' </summary>
    Public ReadOnly Property AnzahlDatensätze() As Integer
        Get
            Return _AnzahlDatensätze
        End Get
    End Property

    ''' <summary>
    ''' Nothing and an empty list both count as having no lookup tables. DatenLesen,
    ''' DatenViewZeilen, DatenZeileSuchen and WerteListe branch on this value.
    ''' </summary>
    Public ReadOnly Property HasLookupTables() As Boolean
        Get
            If IsNothing(Me.LookupTabellen) Then
                Return False
            End If
            If Me.LookupTabellen.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property HasAutoInkrement() As Boolean
        Get
            Return _HasAutoInkrement
        End Get
    End Property

    Public ReadOnly Property DatenSindGeladen() As Boolean
        Get
            Return _DatenSindGeladen
        End Get
    End Property

    Public ReadOnly Property TabellenName() As String
        Get
            Return _TabellenName
        End Get
    End Property

    ''' <summary>
    ''' DatenLesen stores the joined result in the DataSet under this name and removes it by this
    ''' name before a reload, so the two uses must stay equal.
    ''' </summary>
    Public ReadOnly Property ViewName() As String
        Get
            Return _TabellenName & "_View"
        End Get
    End Property

    ''' <summary>
    ''' Setting the property does not reload; the condition takes effect on the next DatenLesen
    ''' call, whereas SetWhereBedingung reloads at once.
    ''' </summary>
    Public Property WhereBedingung() As String
        Get
            Return _WhereBedingung
        End Get
        Set(ByVal value As String)
            _WhereBedingung = value
        End Set
    End Property

    Public Property WhereBedingungView() As String
        Get
            Return _WhereBedingungView
        End Get
        Set(ByVal value As String)
            _WhereBedingungView = value
        End Set
    End Property

    Public Property SpaltenAngabe() As String
        Get
            Return _SpaltenAngabe
        End Get
        Set(ByVal value As String)
            _SpaltenAngabe = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike SpaltenAngabe, setting this property reads the data again right away, with no sort
    ''' order.
    ''' </summary>
    Public Property SpaltenAngabeView() As String
        Get
            Return _SpaltenAngabeView
        End Get
        Set(ByVal value As String)
            _SpaltenAngabeView = value
            DatenLesen()
        End Set
    End Property

    Public ReadOnly Property LetzteEingefügteId() As Integer
        Get
            Return _EingefügteId
        End Get
    End Property

    '-----------------------------------------------------------------------------
    '          Konstruktoren für eine Tabelle mit und ohne LookupTabellen
    '-----------------------------------------------------------------------------
    Public Sub New(ByVal Tabelle As String, _
                   ByVal Datenbank As DBVerbindung, _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        ' Explicit connection, no lookup tables. _DB, _TabellenName and _dsDaten must be assigned
        ' before DatenLesen runs, because the read uses all three.
        MyBase.New()
        Try
            _DB = Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            DatenLesen()
        Catch ex As Exception
            ' The exception is reported and swallowed, so the object is still created; callers can
            ' check DatenSindGeladen to see whether data arrived.
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal LookupTabellenListe As List(Of LookupTable), _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        ' Keeps the caller's list object rather than a copy, so lookup tables the caller adds to
        ' it later also affect the next read. There is no Try block here, so an exception thrown
        ' before DatenLesen reaches the caller.
        MyBase.New()
        _DB = Datenbank
        _TabellenName = Tabelle
        _DarfNichtLeerSein = DarfNichtLeerSein
        _dsDaten = New DataSet
        _LookupTabellen = LookupTabellenListe
        DatenLesen()
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal LookupTabelle As LookupTable, _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        ' The single lookup table is placed in a new list before reading, so HasLookupTables is
        ' True and DatenLesen also builds the joined view.
        MyBase.New()
        _DB = Datenbank
        _TabellenName = Tabelle
        _DarfNichtLeerSein = DarfNichtLeerSein
        _dsDaten = New DataSet
        _LookupTabellen = New List(Of LookupTable)
        LookupTabellen.Add(LookupTabelle)
        DatenLesen()
    End Sub

    '-----------------------------------------------------------------------------
    '         Konstruktoren für eine Tabelle mit und ohne LookupTabellen
    '             bei Eingabe eines Where Arguments
    '-----------------------------------------------------------------------------
    ''' <summary>
    ''' Ohne Eingabe der Datenbankverbindung. Es wird Globales.Datenbank benutzt.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String)
        ' Uses the shared connection Globales.Datenbank instead of a passed one;
        ' _DarfNichtLeerSein keeps its default, False.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    ''' <summary>
    ''' Ohne Eingabe der Datenbankverbindung. Es wird Globales.Datenbank benutzt.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="DarfNichtLeerSein"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                   ByVal DarfNichtLeerSein As Boolean)
        ' Same as the one-argument form, with the empty-table check added.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal KeyWerteWhereBedingung As KeyWerte, _
                   Optional ByVal OrderBy As String = "")
        ' The KeyWerte overloads do not call DatenLesen directly. They build the WHERE condition
        ' through SetWhereBedingung, which then reads with OrderBy. If the KeyWerte argument is
        ' Nothing, SetWhereBedingung returns early and nothing is loaded.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            SetWhereBedingung(KeyWerteWhereBedingung, OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal KeyWerteWhereBedingung As KeyWerte, _
                   Optional ByVal OrderBy As String = "")
        ' Same as the overload above, but with an explicit connection.
        MyBase.New()
        Try
            _DB = Datenbank
            _TabellenName = Tabelle
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            SetWhereBedingung(KeyWerteWhereBedingung, OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal LookupTabelle As String, _
                   ByVal WhereBedingungTabelle As KeyWerte, _
                   Optional ByVal OrderBy As String = "")
        ' The lookup table is created from its name alone, through the single-argument LookupTable
        ' constructor, before the filtered read.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            _LookupTabellen.Add(New LookupTable(LookupTabelle))
            SetWhereBedingung(WhereBedingungTabelle, OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal LookupTabelle As LookupTable, _
                   ByVal WhereBedingungTabelle As KeyWerte, _
                   Optional ByVal OrderBy As String = "")
        ' The lookup must be in the list before SetWhereBedingung, because the read it triggers
        ' checks HasLookupTables to decide whether to build the view.
        MyBase.New()
        Try
            _DB = Datenbank
            _TabellenName = Tabelle
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            _LookupTabellen.Add(LookupTabelle)
            SetWhereBedingung(WhereBedingungTabelle, OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal LookupTabellenListe As List(Of String), _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        ' Creates one LookupTable per name on Globales.Datenbank. Each one exists before this
        ' table is read, because the joined view is built from their key and column lists.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _LookupTabellen = New List(Of LookupTable)
            For Each LK As String In LookupTabellenListe
                _LookupTabellen.Add(New LookupTable(Globales.Datenbank, LK))
            Next
            _dsDaten = New DataSet
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal LookupTabelle As LookupTable, _
                   ByVal KeyWerte As KeyWerte)
        ' No OrderBy parameter: the filter is set and the data read through SetWhereBedingung with
        ' an empty sort order.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            _LookupTabellen.Add(LookupTabelle)
            SetWhereBedingung(KeyWerte)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal LookupTabellenListe As List(Of LookupTable), _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        ' Keeps the caller's list object rather than copying it.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = New DataSet
            _LookupTabellen = LookupTabellenListe
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal Tabelle As String, _
                   ByVal LookupTabelle As LookupTable, _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        ' One lookup object on the shared connection, read without a filter.
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = New DataSet
            _LookupTabellen = New List(Of LookupTable)
            _LookupTabellen.Add(LookupTabelle)
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    '         Konstruktoren für eine Tabelle mit und ohne LookupTabellen
    '             bei gleichzeitiger Übernahme eines vorhanden DataSets
    '-----------------------------------------------------------------------------
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal Datenbank As DBVerbindung, _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        ' The DataSet overloads store the caller's DataSet, so the table and view read here are
        ' added to that DataSet.
        MyBase.New()
        Try
            _DB = Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = BestehendesDataset
            _LookupTabellen = New List(Of LookupTable)
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = BestehendesDataset
            _LookupTabellen = New List(Of LookupTable)
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal KeyWerteWhereBedingung As KeyWerte, _
                   Optional ByVal OrderBy As String = "")
        MyBase.New()
        Try
            ' Existing DataSet plus a key filter; as in the other KeyWerte overloads, the read
            ' happens inside SetWhereBedingung.
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _dsDaten = BestehendesDataset
            _LookupTabellen = New List(Of LookupTable)
            SetWhereBedingung(KeyWerteWhereBedingung, OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal LookupTabellenListe As List(Of String), _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _LookupTabellen = New List(Of LookupTable)
            For Each LK As String In LookupTabellenListe
                _LookupTabellen.Add(New LookupTable(Globales.Datenbank, LK))
            Next
            _dsDaten = BestehendesDataset
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal LookupTabelleName As String, _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        MyBase.New()
        Try
            ' The lookup name is resolved against Globales.Datenbank, the same connection used for
            ' the main table.
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = BestehendesDataset
            _LookupTabellen = New List(Of LookupTable)
            _LookupTabellen.Add(New LookupTable(Globales.Datenbank, LookupTabelleName))
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal LookupTabellenListe As List(Of LookupTable), _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = BestehendesDataset
            _LookupTabellen = LookupTabellenListe
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal LookupTabelle As LookupTable, _
                   Optional ByVal DarfNichtLeerSein As Boolean = False)
        MyBase.New()
        Try
            _DB = Globales.Datenbank
            _TabellenName = Tabelle
            _DarfNichtLeerSein = DarfNichtLeerSein
            _dsDaten = BestehendesDataset
            _LookupTabellen = New List(Of LookupTable)
            _LookupTabellen.Add(LookupTabelle)
            DatenLesen()
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "New")
        End Try
    End Sub

#End Region

#Region " DatenLesen "

    ''' <summary>
    ''' Liest die Daten nach der vorher bestimmten WhereBedingung
    ''' </summary>
    ''' <param name="OrderBy"></param>
    ''' <param name="OrderByFürView"></param>
    ''' <returns>True-Daten sind gelesen
    ''' False-Fehler beim Datenlesen.</returns>
    ''' <remarks></remarks>
    Public Function DatenLesen(Optional ByVal OrderBy As String = "", _
                               Optional ByVal OrderByFürView As String = "") _
                               As Boolean
        ' BulkCopy short-circuit: nothing is read and DatenSindGeladen keeps its previous value,
        ' yet True is returned.
        If _BulkCopy Then Return True
        ' An empty view order falls back to the table order, e.g. DatenLesen("Name") sorts both
        ' queries by Name.
        If OrderByFürView = "" Then OrderByFürView = OrderBy
        Dim SQL, SpaltenListe, TabellenListe As String
        TabellenListe = ""
        SpaltenListe = _TabellenName & ".*"
        Dim Tabellen As String = _TabellenName
        Dim blnDatenlesen, blnErfolgreichDatenGelesen As Boolean
        ' Cleared before any check, so each early exit below leaves the object marked as not
        ' loaded; the return value also stays False on those exits.
        _DatenSindGeladen = False
        Try
            If IsNothing(_DB) Then
                MsgBox("Es besteht keine gültige Verbindung zur Datenbank!" & vbNewLine & _
                       "Tabelle " & _TabellenName & ": Daten lesen.", _
                       MsgBoxStyle.Exclamation)
                Exit Function
            End If
            If Not _DB.IstVerbunden Then
                Globales.Fehlermeldung("Es besteht keine gültige Verbindung zur " & _
                                       "Datenbank.", "DatenbankDaten", "Daten lesen (Tabelle " & _TabellenName & ")")
                Exit Function
            End If
            ' A column list other than "*" together with lookup tables is refused before any query
            ' runs; the primary-key detection below also runs only for "*".
            If Not (_SpaltenAngabe = "*") And HasLookupTables Then
                Globales.Fehlermeldung("Die Kombination von SpaltenAngaben und " & _
                                       "Verwendung von LookupTabellen ist nicht möglich.", "DatenbankDaten", "DatenLesen")
                Exit Function
            End If

            SQL = SelectStatementTabelleErstellen(OrderBy)
            ' The old table and view are removed from the DataSet before refilling, so the fill
            ' creates fresh tables. DataTableCollection.Remove throws ArgumentException when the
            ' name is not present, and that case is ignored.
            If Not IsNothing(_dtDaten) Then
                Try
                    _dsDaten.Tables.Remove(_dtDaten.TableName)
                Catch ex As ArgumentException
                End Try
            End If

            If Not IsNothing(_dtDatenView) Then
                Try
                    _dsDaten.Tables.Remove(Me.ViewName)
                Catch ex As ArgumentException
                End Try
            End If

            ' Daten aus der Tabelle lesen
            blnDatenlesen = _DB.DatenLesen(SQL, _dsDaten, _TabellenName)

            ' The connection stores the result under _TabellenName, which is why the table is then
            ' fetched from the DataSet by that name.
            If blnDatenlesen Then
                _dtDaten = _dsDaten.Tables(_TabellenName)
                _AnzahlDatensätze = _dtDaten.Rows.Count
                ' Stamped with the read time. The concurrency check treats any Geändert value at
                ' or after this time as a change by someone else.
                _DatenStand = Now
                ' The empty-table message does not stop the read; processing continues and
                ' DatenSindGeladen can still become True.
                If _DarfNichtLeerSein And _AnzahlDatensätze = 0 Then
                    Globales.FehlermeldungVoreinstellungen((Me.ToString), _
                        "Datenlesen", _
                        _TabellenName, _
                        "Die Tabelle darf nicht leer sein.")
                End If
                ' Key detection runs only for full-column reads. With a column list,
                ' Primärschlüssel and _KeyWerte keep whatever an earlier read left in them.
                If _SpaltenAngabe = "*" Then
                    StringWertAnpassungen(_dtDaten)
                    If _dtDaten.PrimaryKey.Length < 1 Then
                        If DebugModus Then
                            MsgBox("Für die Die Datenbank-Tabelle " & _TabellenName & _
                                   " konnte kein Primärschlüssel ermittelt werden. Dies wird" & _
                                   " bei der weiteren Bearbeitung zu Fehlern führen.", _
                                   MsgBoxStyle.Critical)
                        End If
                    Else
                        ' Both key lists are cleared and refilled in primary-key order, so
                        ' Primärschlüssel(i) and _KeyWerte entry i name the same column.
                        Primärschlüssel.Clear()
                        _KeyWerte.KeyCollection.Clear()
                        For Each Spalte As DataColumn In _dtDaten.PrimaryKey
                            Primärschlüssel.Add(Spalte.ColumnName)
                            _KeyWerte.Add(Spalte.ColumnName, "")
                            ' Key types map to a DbType. String and Guid keep their own type, so
                            ' Spaltenwert quotes them. Every other key type becomes VarNumeric,
                            ' which Spaltenwert writes unquoted, or as NULL when empty.
                            If Spalte.DataType.FullName = "System.String" Then
                                _KeyWerte(Spalte.ColumnName).DatenTyp = DbType.String
                            ElseIf Spalte.DataType.FullName = "System.Guid" Then
                                _KeyWerte(Spalte.ColumnName).DatenTyp = DbType.Guid
                            Else
                                _KeyWerte(Spalte.ColumnName).DatenTyp = DbType.VarNumeric
                            End If
                            If Spalte.AutoIncrement Then _HasAutoInkrement = True
                        Next
                    End If
                End If
                ' Spalten, die nicht Bestandteil des Primärschlüssels sind bestimmen 
                NichtSchlüsselAttribute.Clear()
                ' Rebuilt on each successful table read, column lists included.
                ' SelectStatementErweitern takes a lookup table's NichtSchlüsselAttribute to
                ' choose the columns it selects from that lookup.
                For Each Spalte As DataColumn In _dtDaten.Columns
                    If Primärschlüssel.IndexOf(Spalte.ColumnName) = -1 Then
                        NichtSchlüsselAttribute.Add(Spalte.ColumnName)
                    End If
                Next
                ' The view is read only after the table read succeeded, and DatenSindGeladen
                ' becomes True only if the view read also succeeds.
                If Me.HasLookupTables Then
                    SQL = SelectStatementViewErstellen(OrderByFürView)
                    blnDatenlesen = _DB.DatenLesen(SQL, _dsDaten, _TabellenName & "_View")
                    If blnDatenlesen Then
                        ' The view is picked by position, as the last table of the DataSet, and
                        ' not by ViewName.
                        _dtDatenView = _dsDaten.Tables(_dsDaten.Tables.Count - 1)
                        StringWertAnpassungen(_dtDatenView)
                        ' From here on, AnzahlDatensätze counts view rows; a join that leaves out
                        ' table rows gives a smaller number than the table holds.
                        _AnzahlDatensätze = _dtDatenView.Rows.Count
                        blnErfolgreichDatenGelesen = True
                    End If
                Else
                    blnErfolgreichDatenGelesen = True
                End If
                If blnErfolgreichDatenGelesen Then
                    Me._DatenSindGeladen = True
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenLesen")
        End Try
        ' Returns the combined success flag; errors reported in the Catch also give False.
        Return blnErfolgreichDatenGelesen
    End Function

    Private Function SelectStatementTabelleErstellen( _
                             ByVal OrderBy As String) As String
        ' Example: table "Meine Daten" with condition Id > 3, order Name and no view condition
        ' gives SELECT * FROM [Meine Daten] WHERE Id > 3 ORDER BY Name. A name without a space is
        ' written without brackets.
        Dim SQL As String
        Try
            ' Spaltenangabe und FROM
            If _TabellenName.Contains(" ") Then
                SQL = "SELECT " & _SpaltenAngabe & " FROM [" & _TabellenName & "] "
            Else
                SQL = "SELECT " & _SpaltenAngabe & " FROM " & _TabellenName
            End If

            ' WhereBedingung angeben (wenn gewünscht)
            If Not (_WhereBedingung = "") Then
                SQL &= " WHERE " & _WhereBedingung
            End If

            ' OrderBy Bedingung angeben (wenn gewünscht)
            If (_WhereBedingungView = "") AndAlso (OrderBy <> "") Then
                SQL = SQL & " ORDER BY " & OrderBy
            End If

            Return SQL
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SelectStatementTabelleErstellen")
            Return ""
        End Try
    End Function

    Private Function SelectStatementViewErstellen( _
                             ByVal OrderBy As String) As String
        ' Starts from the table's own columns and name. SelectStatementErweitern then extends both
        ' strings once per lookup table, depth-first through nested lookups.
        Dim SQL As String
        Dim SpaltenListe As String = _TabellenName & ".*"
        Dim TabellenListe As String = _TabellenName
        Try
            'rekursives Vorgehen
            ' Spaltenangabe und FROM
            For Each LK As LookupTable In Me.LookupTabellen
                Me.SelectStatementErweitern(LK, SpaltenListe, TabellenListe, _TabellenName)
            Next

            ' With "*", the accumulated list is used, e.g. Person.*, Ort.Name AS Ort_Name.
            ' Otherwise the caller's SpaltenAngabeView replaces it, while the FROM part keeps all
            ' the joins.
            If _SpaltenAngabeView = "*" Then
                SQL = "SELECT " & SpaltenListe & " FROM " & TabellenListe
            Else
                SQL = "SELECT " & _SpaltenAngabeView & " FROM " & TabellenListe
            End If

            ' WhereBedingung angeben (wenn gewünscht)
            If Not (_WhereBedingung = "") And (_WhereBedingungView = "") Then
                SQL &= " WHERE " & _WhereBedingung
                ' OrderBy Bedingung angeben (wenn Gewünscht)
                If OrderBy <> "" Then
                    SQL = SQL & " ORDER BY " & OrderBy
                End If
            End If

            ' WhereBedingung angeben (wenn gewünscht)
            If Not (_WhereBedingungView = "") Then
                SQL &= " WHERE " & _WhereBedingungView
                ' OrderBy Bedingung angeben (wenn Gewünscht)
                If OrderBy <> "" Then
                    SQL = SQL & " ORDER BY " & OrderBy
                End If
            End If
            ' OrderBy Bedingung angeben (wenn gewünscht)
            If (_WhereBedingung = "") And (_WhereBedingungView = "") And _
              (OrderBy <> "") Then
                SQL = SQL & " ORDER BY " & OrderBy
            End If

            Return SQL
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SelectStatementViewErstellen")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Erweitert die Sql-Abfrage rekursiv um die Lookuptabellen
    ''' </summary>
    ''' <param name="LookUpTabelle"></param>
    ''' <param name="SelectSpalten"></param>
    ''' <param name="Tabellen"></param>
    ''' <param name="RefTabellenName"></param>
    ''' <remarks></remarks>
    Private Sub SelectStatementErweitern( _
                                         ByVal LookUpTabelle As LookupTable, _
                                         ByRef SelectSpalten As String, _
                                         ByRef Tabellen As String, _
                                         ByVal RefTabellenName As String)
        ' Example: a lookup Ort (same name in joins) with non-key columns Name and PLZ, key OrtId,
        ' and a join type other than " LEFT JOIN ". SelectSpalten gains ", Ort.Name AS Ort_Name,
        ' Ort.PLZ AS Ort_PLZ, Ort.OrtId AS Ort_OrtId". Tabellen "Person" becomes "(Person" &
        ' JoinTyp & "Ort ON (Ort.OrtId = Person.X))", where X is the name the lookup's indexer
        ' returns for position 0.
        Try
            ' SpaltenTeil erstellen
            Dim JoinBedingungen As String = ""
            Dim ExternerDatenbankZugriff As String = ""
            ' Aliases are prefixed with the join name and an underscore, so a lookup's Name
            ' appears as Ort_Name next to the table's own Name. Names containing spaces are
            ' bracketed and lose their spaces in the alias, e.g. [Post Leitzahl] AS
            ' Ort_PostLeitzahl. Dots in plain names become underscores in the alias.
            If LookUpTabelle.SpaltenAngabe = "*" Then
                For Each LSp As String In LookUpTabelle.NichtSchlüsselAttribute
                    If LSp.Contains(" ") Then
                        SelectSpalten &= ", " & LookUpTabelle.TabellennameInJoins & ".[" & LSp & "] " & _
                                     "AS " & LookUpTabelle.TabellennameInJoins & "_" & LSp.Replace(" ", "")
                    Else
                        SelectSpalten &= ", " & LookUpTabelle.TabellennameInJoins & "." & LSp & " " & _
                                         "AS " & LookUpTabelle.TabellennameInJoins & "_" & LSp.Replace(".", "_")
                    End If
                Next
            Else
                SelectSpalten &= ", " & LookUpTabelle.SpaltenAngabe
            End If
            ' The lookup's key columns are added to the select list only when JoinTyp differs from
            ' " LEFT JOIN ", compared with exactly that spacing.
            If LookUpTabelle.JoinTyp <> " LEFT JOIN " Then
                For Each Spalte As String In LookUpTabelle.Primärschlüssel
                    SelectSpalten &= ", " & LookUpTabelle.TabellennameInJoins & "." & Spalte & " " & _
                                     "AS " & LookUpTabelle.TabellennameInJoins & "_" & Spalte
                Next
            End If

            ' Joinbedingungen erstellen
            If LookUpTabelle.ForeignKeySpaltenAnzahl > 0 Then
                ' Each join column of the lookup is paired with the column that LookUpTabelle(ix)
                ' names on the referencing table, and the pairs are joined with AND. ix advances
                ' together with the lookup's column list, so the two orders must correspond. A
                ' query-based lookup takes its column names from ForeignKeys; any other lookup
                ' takes them from its primary key.
                Dim ix As Integer = 0
                If LookUpTabelle.IstAbfrage Then
                    For Each Spalte As String In LookUpTabelle.ForeignKeys
                        If JoinBedingungen <> "" Then
                            JoinBedingungen &= " AND ("
                        Else
                            JoinBedingungen &= "("
                        End If
                        JoinBedingungen &= LookUpTabelle.TabellennameInJoins & "." & Spalte & " = " & RefTabellenName & "." & _
                                          LookUpTabelle(ix)
                        JoinBedingungen &= ")"
                        ix += 1
                    Next
                Else
                    For Each Spalte As DataColumn In LookUpTabelle.dtdaten.PrimaryKey
                        If JoinBedingungen <> "" Then
                            JoinBedingungen &= " AND ("
                        Else
                            JoinBedingungen &= "("
                        End If
                        JoinBedingungen &= LookUpTabelle.TabellennameInJoins & "." & Spalte.ColumnName & " = " & RefTabellenName & "." & _
                                          LookUpTabelle(ix)
                        JoinBedingungen &= ")"
                        ix += 1
                    Next
                End If
            End If

            ' Datenbankangaben erstellen
            If LookUpTabelle.DB.DBNameOhnePassword <> _DB.DBNameOhnePassword Then
                If LookUpTabelle.DB.DBName = LookUpTabelle.DB.DBNameOhnePassword Then
                    ExternerDatenbankZugriff = "[;database=" & LookUpTabelle.DB.DBName & "]."
                Else
                    ExternerDatenbankZugriff = "[;database=" & LookUpTabelle.DB.DBNameOhnePassword & ";PWD=PASSWORT_PLATZHALTER]."
                End If
            End If

            ' Tabellen erstellen
            If LookUpTabelle.TabellenName = LookUpTabelle.TabellennameInJoins Then
                Tabellen = "(" & Tabellen & LookUpTabelle.JoinTyp & ExternerDatenbankZugriff & LookUpTabelle.TabellenName & _
                           " ON " & JoinBedingungen & ")"
            Else
                Tabellen = "(" & Tabellen & LookUpTabelle.JoinTyp & ExternerDatenbankZugriff & LookUpTabelle.TabellenName & _
                           " AS " & LookUpTabelle.TabellennameInJoins & _
                           " ON " & JoinBedingungen & ")"
            End If

            ' Rekursiv über alle Lookuptabellen
            For Each LK As LookupTable In LookUpTabelle.LookupTabellen
                ' Nested lookups join against this lookup's real table name, not its alias, and
                ' their text is wrapped around everything built so far.
                Me.SelectStatementErweitern(LK, SelectSpalten, Tabellen, LookUpTabelle.TabellenName)
            Next
        Catch ex As Exception
            ' On error, the partly built strings stay as they are and the caller continues with
            ' the next lookup.
            Fehlermeldung(ex, "DatenbankDaten", "SelectStatementErweitern")
        End Try

    End Sub
#End Region
    
#Region " Datensätze löschen "
    ''' <summary>
    ''' Raised after each successful delete through the DatensatzLöschen and DatensätzeLöschen
    ''' methods, also in transaction-oriented processing, where no reload happens. Leeren does not
    ''' raise it.
    ''' </summary>
    Public Event DatenSatzWurdeGelöscht()
    ''' <summary>
    ''' Set by DatensätzeLöschen(String) and, outside transaction-oriented processing, by the
    ''' private key-based overload. DatensatzLöschen(Object) leaves it unchanged.
    ''' </summary>
    Private _AnzahlGelöschterDatensätze As Integer
    ''' <summary>
    ''' Anzahl der gelöschten Datensätze bei der letzten DatensatzLöschen-Aktion.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AnzahlGelöschterDatensätze() As Integer
        Get
            Return _AnzahlGelöschterDatensätze
        End Get
    End Property

    ''' <summary>
    ''' Deletes the row identified by the primary key values that WhereKlausel reads from Datensatz,
    ''' e.g. DELETE FROM Person WHERE Id = 7, using the DeleteEinzeldatensatz statement type. In
    ''' transaction-oriented processing the reload is skipped, so the in-memory table still shows
    ''' the row.
    ''' </summary>
    Public Function DatensatzLöschen(ByVal Datensatz As Object) As Boolean
        Try
            Dim DeleteStatement As String
            Dim BlnErfolgreich As Boolean = False
            DeleteStatement = "DELETE FROM " & _TabellenName & _
                              " WHERE " & WhereKlausel(Datensatz)
            BlnErfolgreich = _DB.ExecuteStatement(DeleteStatement, SQLStatementTyp.DeleteEinzeldatensatz, True, False)
            If BlnErfolgreich Then
                If Not _DB.TransaktionsOrientierteVerarbeitung Then DatenLesen()
                RaiseEvent DatenSatzWurdeGelöscht()
            End If
            Return BlnErfolgreich
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzLöschen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' These single-row overloads go through the private DatensätzeLöschen with GenauEinDatenSatz
    ''' set to True. When an exception is reported here, they return False, the function's default
    ''' value.
    ''' </summary>
    Public Function DatensatzLöschen(ByVal KeyWerte As List(Of DatenbankSpalte)) As Boolean
        Try
            Return DatensätzeLöschen(KeyWerte, True)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzLöschen")
        End Try
    End Function

    ''' <summary>
    ''' The single DatenbankSpalte is wrapped in a KeyWerte so that its KeyCollection can feed the
    ''' list branch of WhereKlausel.
    ''' </summary>
    Public Function DatensatzLöschen(ByVal KeyWert As DatenbankSpalte) As Boolean
        Try
            Dim KeyWerte As New KeyWerte(KeyWert)
            Return DatensätzeLöschen(KeyWerte.KeyCollection, True)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzLöschen")
        End Try
    End Function

    Public Function DatensatzLöschen(ByVal KeyWerte As KeyWerte) As Boolean
        Try
            Return DatensätzeLöschen(KeyWerte.KeyCollection, True)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzLöschen")
        End Try
    End Function

    ''' <summary>
    ''' The caller's condition is placed after WHERE exactly as given. AnzahlGelöschterDatensätze is
    ''' taken from the connection even when the statement failed.
    ''' </summary>
    Public Function DatensätzeLöschen(ByVal WhereKlausel As String) As Boolean
        Try
            Dim DeleteStatement As String
            Dim BlnErfolgreich As Boolean = False
            DeleteStatement = "DELETE FROM " & _TabellenName & _
                              " WHERE " & WhereKlausel
            BlnErfolgreich = _DB.ExecuteStatement(DeleteStatement, SQLStatementTyp.Delete, True, False)
            _AnzahlGelöschterDatensätze = CInt(_DB.AnzahlDatensätze)
            If BlnErfolgreich Then
                If Not _DB.TransaktionsOrientierteVerarbeitung Then DatenLesen()
                RaiseEvent DatenSatzWurdeGelöscht()
            End If
            Return BlnErfolgreich
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensätzeLöschen")
        End Try
    End Function

    ''' <summary>
    ''' Löscht einen oder mehrere Datensätze aufgrund der übergebenen KeyWerte.
    ''' </summary>
    ''' <param name="KeyWerte">KeyWerte aufgrund denen einen oder mehre Datensätze
    ''' gelöscht werden.</param>
    ''' <param name="GenauEinDatenSatz">Wenn True, wird das Statement als Löschen
    ''' eines Einzeldatensatzes ausgeführt.</param>
    ''' <returns>True bei erfolgreichen Löschvorgang, sonst ungleich True.</returns>
    ''' <remarks></remarks>
    Private Function DatensätzeLöschen(
                              ByVal KeyWerte As List(Of DatenbankSpalte), _
                              ByVal GenauEinDatenSatz As Boolean) As Boolean
        ' WhereKlausel receives a List(Of DatenbankSpalte), so it builds Name = value pairs from
        ' the list itself, joined with AND, e.g. Id = 7 AND Nr = 2.
        Try
            Dim DeleteStatement As String
            Dim BlnErfolgreich As Boolean = False
            DeleteStatement = "DELETE FROM " & _TabellenName & _
                              " WHERE " & WhereKlausel(KeyWerte)
            ' GenauEinDatenSatz only selects the statement type passed to ExecuteStatement
            ' (DeleteEinzeldatensatz or Delete); the SQL text is the same either way.
            If GenauEinDatenSatz Then
                BlnErfolgreich = _DB.ExecuteStatement(DeleteStatement, SQLStatementTyp.DeleteEinzeldatensatz, True, False)
            Else
                BlnErfolgreich = _DB.ExecuteStatement(DeleteStatement, SQLStatementTyp.Delete, True, False)
            End If
            If BlnErfolgreich Then
                If Not _DB.TransaktionsOrientierteVerarbeitung Then
                    _AnzahlGelöschterDatensätze = CInt(_DB.AnzahlDatensätze)
                    DatenLesen()
                End If
                RaiseEvent DatenSatzWurdeGelöscht()
            End If
            Return BlnErfolgreich
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensätzeLöschen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Löscht einen oder mehrere Datensätze aufgrund der übergebenen KeyWerte.
    ''' </summary>
    ''' <param name="KeyWert">KeyWert aufgrund denen einen oder mehre Datensätze
    ''' gelöscht werden.</param>
    ''' <returns>True bei erfolgreichen Löschvorgang, sonst ungleich True.</returns>
    ''' <remarks></remarks>
    Public Function DatensätzeLöschen(ByVal KeyWert As DatenbankSpalte) As Boolean
        ' Multi-row variant: the same key-based WHERE text, sent with the Delete statement type,
        ' so more than one row may match.
        Try
            Dim KeyWerte As New KeyWerte(KeyWert)
            Return DatensätzeLöschen(KeyWerte.KeyCollection, False)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensätzeLöschen")
        End Try
    End Function

    Public Function DatensätzeLöschen(ByVal KeyWerte As KeyWerte) As Boolean
        Try
            Return DatensätzeLöschen(KeyWerte.KeyCollection, False)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensätzeLöschen")
        End Try
    End Function
#End Region

#Region " Datensätze aktualisieren "
    ''' <summary>
    ''' Raised by AktualisierenAusführen and by the DatensätzeAktualisieren methods after a
    ''' successful update.
    ''' </summary>
    Public Event DatenSatzWurdeAktualisiert()
    ''' <summary>
    ''' Stored as text because it is assigned directly from the connection's AnzahlDatensätze; the
    ''' property converts it with CInt.
    ''' </summary>
    Private _AnzahlAktualiserterDatensätze As String
    Public ReadOnly Property AnzahlAktualiserterDatensätze() As Integer
        Get
            Return CInt(_AnzahlAktualiserterDatensätze)
        End Get
    End Property
    ''' <summary>
    ''' Anderung einer Datensatzzeile, angegeben über TabellenZeile (Klasse TabellenZeile).
    ''' </summary>
    ''' <param name="Datensatz">Enthält die Werte des zu ändernden
    ''' Datensatzes.
    ''' </param> 
    ''' <param name="GültigeSpalten">Liste mit den Namen der Tabellenspalten, 
    ''' die von der Aktualisierung betroffen sein sollen. Wenn Nothing, dann
    ''' werden alle Spalten (bis auf Primärschlüsselspalten, Erstellt-Spalte usw.) aktualisiert.
    ''' </param>
    ''' <returns>Boolean; True, wenn Datensatz
    ''' erfolgreich aktualisiert.</returns>
    ''' <remarks></remarks>
    Public Function DatensatzAktualisieren(ByRef Datensatz As Object, Optional ByVal GültigeSpalten As List(Of String) = Nothing) _
    As Boolean
        ' Reset before the statement is built, so a failed or refused update reports 0 rows.
        _AnzahlAktualiserterDatensätze = CStr(0)
        Try
            Dim BlnErfolgreich As Boolean = False
            Dim UpdateStatement As String
            ' SetKlausel leaves out key columns and Erstellt and sets Geändert to the current
            ' time; WhereKlausel fixes the row by its primary key. Example: UPDATE Person SET Name
            ' = 'Ann', Geändert = '<now>' WHERE Id = 7.
            UpdateStatement = "UPDATE " & _TabellenName & "   SET " & SetKlausel(Datensatz, GültigeSpalten) & _
                              " WHERE " & WhereKlausel(Datensatz)
            ' In the network version, the Geändert check runs first and blocks the update when
            ' someone else saved the row after this object's last read. After success, the
            ' in-memory row's Geändert is set to Now. A failed update returns False through Exit
            ' Function.
            If _DB.IstNetwerkVersion Then
                If DatensatzWurdeVonAnderemBenutzerAktualisiert(WhereKlausel(Datensatz)) Then
                    Return False
                End If
                If Not AktualisierenAusführen(UpdateStatement) Then Exit Function
                Datensatz("Geändert") = Now()
                Return True
            Else
                BlnErfolgreich = AktualisierenAusführen(UpdateStatement)
                Return BlnErfolgreich
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzAktualisieren")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Aktualisiert einen Datensatz in einer Tabelle über eine TabellenZeile
    ''' (Klasse TabellenZeile) aber erlaubt es, den Datensatz mit anderen
    ''' Werten zu aktualisieren, als sie in Datensatz enthalten sind.
    ''' </summary>
    ''' <param name="Datensatz">Enthält die Keywerte des zu ändernden DatenSatzes, sowie die zu
    ''' aktualisierenden Werte. Kann als TabellenZeile (Klasse TabellenZeile), als
    ''' Datarow oder als Datagridview übergeben werden.</param>
    ''' <param name="NeueKeyWerte">Die Variable NeueKeyWerte, die mit den Werten gefüllt sein
    ''' muß, mit denen die Datensatzzeile aktualisert werden soll. Falls ein 
    ''' Feldname von Datensatz ebenfalls als Name in NeuKeyWerte angegeben ist, wird der
    ''' Spaltenwert in der Datenbank mit den Wert von NeuKeyWerte aktualisiert, nicht mit
    ''' dem Wert, der in Datensatz übergeben wird.</param>
    ''' <returns>True
    ''' bei erfolgreicher Aktualisierung, sonst ungleich True.</returns>
    ''' <remarks></remarks>
    Public Function DatensatzAktualisieren( _
                      ByRef Datensatz As Object, _
                      ByVal NeueKeyWerte As KeyWerte) As Boolean
        ' In this overload, SetKlausel writes every column except Erstellt, key columns included,
        ' and takes the value from NeueKeyWerte wherever it names the column. So NeueKeyWerte Id =
        ' 8 on a row with Id 7 gives SET Id = 8 ... WHERE Id = 7, because WHERE still reads the
        ' old key from Datensatz.
        _AnzahlAktualiserterDatensätze = CStr(0)
        Try
            Dim BlnErfolgreich As Boolean
            Dim UpdateStatement As String
            UpdateStatement = "UPDATE " & _TabellenName & "   SET " & SetKlausel(Datensatz, NeueKeyWerte) & _
                             " WHERE " & WhereKlausel(Datensatz)
            If _DB.IstNetwerkVersion Then
                If DatensatzWurdeVonAnderemBenutzerAktualisiert(WhereKlausel(Datensatz)) Then
                    Return False
                End If
                If Not AktualisierenAusführen(UpdateStatement) Then Exit Function
                Datensatz("Geändert") = Now()
                Return True
            Else
                BlnErfolgreich = AktualisierenAusführen(UpdateStatement)
                Return BlnErfolgreich
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzAktualisieren")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Aktualisiert eine Zell einer Datensatzzeile gemäß der angegebenen 
    ''' Whereklausel und mit dem angebenen Wert.
    ''' </summary>
    ''' <param name="Spalte">Zu aktualisierende Spalte.</param>
    ''' <param name="Whereklausel">String mit der SQl-Bedingung, nach dem
    ''' in der angegebenen Spalte der angegebene Spaltenwert aktualisiert werden soll.</param>
    ''' <returns>True bei erfolgreiche Aktualisierung, ungleich True, sonst.</returns>
    ''' <remarks></remarks>
    Public Function DatensatzAktualisieren(ByVal Spalte As DatenbankSpalte, _
                                           ByVal Whereklausel As String) As Boolean
        Try
            ' Builds a one-column update, e.g. UPDATE Person SET Aktiv = 1 WHERE Ort = 'X', using
            ' the caller's condition as given.
            _AnzahlAktualiserterDatensätze = CStr(0)
            Dim BlnErfolgreich As Boolean = False
            Dim UpdateStatement As String
            UpdateStatement = "UPDATE " & _TabellenName & "   SET " & _
                              Spalte.Name & " = " & Spaltenwert(Spalte) & _
                              " WHERE " & Whereklausel
            ' Only the network path reads the table again after the update; the local path leaves
            ' the in-memory rows as they were.
            If _DB.IstNetwerkVersion Then
                If DatensatzWurdeVonAnderemBenutzerAktualisiert(Whereklausel) Then
                    Return False
                End If
                If Not AktualisierenAusführen(UpdateStatement) Then Exit Function
                DatenLesen()
                Return True
            Else
                BlnErfolgreich = AktualisierenAusführen(UpdateStatement)
                Return BlnErfolgreich
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzAktualisieren")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Aktualisiert eine oder mehrere Datensätze aufgrund der übergebenen KeyWerte.
    ''' </summary>
    ''' <param name="NichtSchlüsselspalte">Tabellenspalte mit neuem Spaltenwert
    ''' mit der/die Datensatzzeilen aktualisiert werden.</param>
    ''' <param name="KeyWert">KeyWert aufgrund denen einen oder mehre Datensätze
    ''' aktualisiert werden.</param>
    ''' <returns>True bei erfolgreichen Aktualisierungsvorgang, sonst False.</returns>
    ''' <remarks></remarks>
    Public Function DatensatzAktualisieren(ByVal NichtSchlüsselspalte As DatenbankSpalte, _
                                           ByVal KeyWert As DatenbankSpalte) As Boolean
        ' Wraps the single column in a KeyWerte and hands it to the KeyWerte overload below.
        Return DatensatzAktualisieren(New KeyWerte(NichtSchlüsselspalte), KeyWert)
    End Function

    ''' <summary>
    ''' Aktualisiert einen oder mehrere Datensätze aufgrund der übergebenen KeyWerte.
    ''' </summary>
    ''' <param name="NichtSchlüsselspalten">Liste mit Tabellenspalten und neuen Spaltenwerten
    ''' mit der/die Datensatzzeilen aktualisiert werden.</param>
    ''' <param name="KeyWert">KeyWert mit dem ein oder mehre Datensätze
    ''' aktualisiert werden.</param>
    ''' <returns>True bei erfolgreichen Aktualisierungsvorgang, sonst False.</returns>
    ''' <remarks></remarks>
    Public Function DatensatzAktualisieren(ByVal NichtSchlüsselspalten As KeyWerte, _
                                           ByVal KeyWert As DatenbankSpalte) As Boolean
        Try
            Dim BlnErfolgreich As Boolean = False
            Dim UpdateStatement As String
            ' The WHERE part always compares the single key column with "=", e.g. Id = 7, whatever
            ' VergleichsOperator KeyWert carries. SetKlausel(KeyWerte) writes each given column as
            ' Name=value. This overload does not reset the update count, so a failure leaves the
            ' previous count in place.
            Dim WhereKlausel As String = KeyWert.Name & " = " & Spaltenwert(KeyWert)
            UpdateStatement = "UPDATE " & _TabellenName & "   SET " & SetKlausel(NichtSchlüsselspalten) & _
                              " WHERE " & WhereKlausel
            If _DB.IstNetwerkVersion Then
                If DatensatzWurdeVonAnderemBenutzerAktualisiert(WhereKlausel) Then
                    Return False
                End If
                If Not AktualisierenAusführen(UpdateStatement) Then Exit Function
                DatenLesen()
                Return True
            Else
                BlnErfolgreich = AktualisierenAusführen(UpdateStatement)
                Return BlnErfolgreich
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzAktualisieren")
            Return False
        End Try
    End Function

    Private Function AktualisierenAusführen(ByVal UpdateStatement As String) As Boolean
        ' Common execution step for single-row updates. It runs the statement as
        ' UpdateEinzeldatensatz and shows a message on failure. On success it records the affected
        ' count, stamps _DatenStand and raises DatenSatzWurdeAktualisiert. Stamping after the
        ' statement makes _DatenStand later than the Geändert value SetKlausel just wrote, so this
        ' object's next update is not seen as someone else's change.
        Dim BlnErfolgreich As Boolean = False
        Try
            BlnErfolgreich = _DB.ExecuteStatement(UpdateStatement, SQLStatementTyp.UpdateEinzeldatensatz, True, False)
            If Not BlnErfolgreich Then
                MsgBox("Fehler beim Aktualisieren eines Einzeldatensatzes.", MsgBoxStyle.Exclamation, "Hinweis")
                Return False
            End If
            _AnzahlAktualiserterDatensätze = _DB.AnzahlDatensätze
            _DatenStand = Now
            RaiseEvent DatenSatzWurdeAktualisiert()
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "AktualisierenAusführen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Aktualisiert eine oder mehrere Datensätze aufgrund der übergebenen
    ''' Whereklausel.
    ''' </summary>
    ''' <param name="Spalte">Spalte die Aktualisiert werden soll, angeben als DatenbankSpalte.</param>
    ''' <param name="Whereklausel">Whereklausel wie sie in einem SQL-Statement vorkommt, ohne
    ''' das Where-Schlüsselwort.</param>
    ''' <returns>True bei erfolgreichen Aktualisierungsvorgang, sonst False.</returns>
    ''' <remarks></remarks>
    Public Function DatensätzeAktualisieren(ByVal Spalte As DatenbankSpalte, _
                                ByVal Whereklausel As String) _
                                As Boolean
        Try
            ' Multi-row update with the Update statement type; unlike the single-row methods, it
            ' has no concurrency check and no reload.
            Dim BlnErfolgreich As Boolean = False
            Dim UpdateStatement As String
            UpdateStatement = "UPDATE " & _TabellenName & "   SET " & _
                              Spalte.Name & " = " & Spaltenwert(Spalte) & _
                              " WHERE " & Whereklausel
            BlnErfolgreich = _DB.ExecuteStatement(UpdateStatement, SQLStatementTyp.Update, True, False)
            If Not BlnErfolgreich Then
                MsgBox("Die Datensätze wurde nicht aktualisiert.", MsgBoxStyle.Exclamation, "Hinweis")
                Return False
            End If
            _AnzahlAktualiserterDatensätze = _DB.AnzahlDatensätze
            _DatenStand = Now
            RaiseEvent DatenSatzWurdeAktualisiert()
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzAktualisieren")
            Return False
        End Try
    End Function

    Public Function DatensätzeAktualisieren(ByVal Spalten As KeyWerte, _
                                ByVal Whereklausel As String) _
                                As Boolean
        Try
            Dim BlnErfolgreich As Boolean = False
            Dim UpdateStatement As String
            ' Trenner starts empty and becomes ", " after the first column, so two columns give
            ' SET A = 1, B = 'x'.
            Dim Trenner As String = ""
            UpdateStatement = "UPDATE " & _TabellenName & "   SET "
            For Each SP As DatenbankSpalte In Spalten.KeyCollection
                UpdateStatement &= Trenner & SP.Name & " = " & Spaltenwert(SP)
                Trenner = ", "
            Next
            UpdateStatement &= " WHERE " & Whereklausel
            BlnErfolgreich = _DB.ExecuteStatement(UpdateStatement, SQLStatementTyp.Update, True, False)
            If Not BlnErfolgreich Then
                MsgBox("Die Datensätze wurde nicht aktualisiert.", MsgBoxStyle.Exclamation, "Hinweis")
                Return False
            End If
            _AnzahlAktualiserterDatensätze = _DB.AnzahlDatensätze
            _DatenStand = Now
            RaiseEvent DatenSatzWurdeAktualisiert()
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzAktualisieren")
            Return False
        End Try
    End Function

    Public Function DatensätzeAktualisieren(ByVal Spalten As KeyWerte, _
                                            ByVal WhereKlausl As KeyWerte) _
                                            As Boolean
        Try
            Dim BlnErfolgreich As Boolean = False
            Dim UpdateStatement As String
            UpdateStatement = "UPDATE " & _TabellenName & "   SET "
            ' ix only records whether the first column has been written, so it stops at 1. The
            ' WHERE part comes from the list branch of WhereKlausel.
            Dim ix As Int16 = 0
            For Each SP As DatenbankSpalte In Spalten.KeyCollection
                If ix > 0 Then
                    UpdateStatement &= ", " & SP.Name & " = " & Spaltenwert(SP)
                Else
                    UpdateStatement &= SP.Name & " = " & Spaltenwert(SP)
                    ix += 1
                End If
            Next
            UpdateStatement &= " WHERE " & WhereKlausel(WhereKlausl.KeyCollection)
            BlnErfolgreich = _DB.ExecuteStatement(UpdateStatement, SQLStatementTyp.Update, True, False)
            If Not BlnErfolgreich Then
                MsgBox("Die Datensätze wurde nicht aktualisiert.", MsgBoxStyle.Exclamation, "Hinweis")
                Return False
            End If
            _AnzahlAktualiserterDatensätze = _DB.AnzahlDatensätze
            _DatenStand = Now
            RaiseEvent DatenSatzWurdeAktualisiert()
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzAktualisieren")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stellt fest, ob ein Datensatz in Tabelle _Tabellenname geändert wurde
    ''' von einem anderen Benutzer. Es wird der Wert des Features "Geändert" in 
    ''' der aktuellen Tabelle und in der Tabelle auf der Datenbank verglichen.
    ''' </summary>
    ''' <param name="WhereKlausel">String mit der SQl-Bedingung, nach dem
    ''' in der angegebenen Spalte der angegebene Spaltenwert aktualisiert werden soll.</param>
    ''' <returns>True, wenn der Datensatz in der Zwischenzeit von einem anderen Benutzer
    ''' bearbeitet wurde. False-Sonst.</returns>
    ''' <remarks></remarks>
    Private Function DatensatzWurdeVonAnderemBenutzerAktualisiert(ByVal WhereKlausel As String) As Boolean
        ' Five tables named through AsTabelle skip the check and are reported as unchanged.
        Select Case _TabellenName
            Case AsTabelle.GefährdungsbeurteilungsFaktoren, _
                 AsTabelle.GefährdungsBeurteilung, _
                 AsTabelle.Gefährdung, _
                 AsTabelle.Maßnahme, _
                 AsTabelle.Wirksamkeit
                Return False
        End Select

        Try
            ' aktDatum starts as the default Date. If reading Geändert throws, it keeps that
            ' value, and the comparison with Nothing (the default Date) below then returns False.
            Dim aktDatum As DateTime = New Date
            Dim sql As String = "SELECT Geändert FROM " & _TabellenName & " WHERE " & WhereKlausel
            Try
                aktDatum = _DB.DatensatzAktualität(sql)
            Catch ex As Exception
                FehlermeldungIntern("Die Spalte Geändert fehlt.", "DatenbankDaten", _
                                    "DatensatzWurdeVonAnderemBenutzerAktualisiert - Tabelle:" & _TabellenName)
            End Try
            If aktDatum = Nothing Then Return False
            ' Example: data read at 10:00 and Geändert stored as 10:05 gives _DatenStand.Ticks the
            ' smaller value, so the save is refused; Geändert at 09:55 lets it go ahead. Equal
            ' ticks also count as a change by someone else.
            If _DatenStand.Ticks > aktDatum.Ticks Then
                Return False
            Else
                Fehlermeldung("Der Datensatz kann nicht gespeichert werden, da er in der Zwischenzeit von einem anderen Benutzer geändert " & _
                              "wurde.", MsgBoxStyle.Exclamation)
                Return True
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzWurdeVonAnderemBenutzerAktualisiert")
            Return False
        End Try

    End Function
#End Region

#Region " Datensatz einfügen "
    ''' <summary>
    ''' Raised after a successful insert by either DatensatzEinfügen overload, also in
    ''' transaction-oriented processing.
    ''' </summary>
    Public Event DatenSatzWurdeEingefügt()
    Private _AnzahlEingefügterDatensätze As Integer
    ''' <summary>
    ''' Anzahl eingefügter Datensätze in der letzen Einfügeoperation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AnzahlEigefügterDatensätze() As Integer
        Get
            Return _AnzahlEingefügterDatensätze
        End Get
    End Property

    ''' <summary>
    ''' Fügt einen neuen Datensatz in die Tabelle ein.
    ''' </summary>
    ''' <param name="Datensatz">Datenzeile der Tabelle die den einzufügenden 
    ''' Datensatz enthält (kann eine Tabellenzeile, eine Datagridview-Zeile,
    ''' eine Datarow oder eine Datarowview sein).</param>
    ''' <param name="GültigeSpalten">Liste mit Spaltennamen in der Daten zeilen
    ''' die Datensatzzeile eingefügt werden sollen. Fehlt diese Angabe, so
    ''' werden die Daten aller Spalten übernommen.</param>
    ''' <param name="MitAutoInkrementSpalten">Wenn True, werden auch
    ''' AutoIncrement-Spalten berücksichtigt.</param>
    ''' <returns>True wenn Datensatzzeile eingefügt wurde,
    ''' False bei einem Fehler beim Eifügen des Datensatzes.</returns>
    ''' <remarks>Wird RaiseEvent DatensatzWurdeEingefügt ausgeführt.</remarks>
    Public Function DatensatzEinfügen(ByRef Datensatz As Object, _
                                      Optional ByVal GültigeSpalten As List(Of String) = Nothing, _
                                      Optional ByVal MitAutoInkrementSpalten As Boolean = False) _
                                      As Boolean

        ' The INSERT column list is built here and the matching value list in ValuesListe. Both
        ' apply the same selection rules in the same order, and that is what keeps each value
        ' under its column.
        Dim BlnErfolgreich As Boolean = False
        _AnzahlEingefügterDatensätze = 0
        Try
            Dim InsertStatement As String
            Dim SpaltenOhnePrimärschlüssel As Aufzählung
            SpaltenOhnePrimärschlüssel = New Aufzählung(", ")
            ' With GültigeSpalten, Erstellt, Geändert and BenutzerName are appended when the table
            ' has them and the caller did not list them. Erstellt and Geändert are tested
            ' case-insensitively as substrings, so a listed column such as ErstelltVon also
            ' suppresses Erstellt; BenutzerName is tested case-sensitively.
            If Not IsNothing(GültigeSpalten) Then
                For Each Spalte As String In GültigeSpalten
                    SpaltenOhnePrimärschlüssel.Hinzufügen(Spalte)
                Next
                If _dtDaten.Columns.Contains("Erstellt") And _
                                            (Not SpaltenOhnePrimärschlüssel.Wert.ToLower.Contains("erstellt")) Then
                    SpaltenOhnePrimärschlüssel.Hinzufügen("Erstellt")
                End If
                If _dtDaten.Columns.Contains("Geändert") And _
                                            (Not SpaltenOhnePrimärschlüssel.Wert.ToLower.Contains("geändert")) Then
                    SpaltenOhnePrimärschlüssel.Hinzufügen("Geändert")
                End If
                If _dtDaten.Columns.Contains("BenutzerName") And _
                                           (Not SpaltenOhnePrimärschlüssel.Wert.Contains("BenutzerName")) Then
                    SpaltenOhnePrimärschlüssel.Hinzufügen("BenutzerName")
                End If
            Else
                ' Without GültigeSpalten, every column is listed except Geändert and, unless
                ' MitAutoInkrementSpalten is True, auto-increment columns. ValuesListe then
                ' supplies Now for Erstellt and the UserName environment variable for
                ' BenutzerName.
                For Each Spalte As DataColumn In _dtDaten.Columns
                    If ((MitAutoInkrementSpalten) Or (Not Spalte.AutoIncrement)) _
                        And (Spalte.ColumnName <> "Geändert") Then
                        Try
                            SpaltenOhnePrimärschlüssel.Hinzufügen(Spalte.ColumnName)
                        Catch
                            ' Spalte erwartet keine Werte, wird bei Insert nicht berücksichtigt
                        End Try
                    End If
                Next
            End If
            ' Example: Person(Id auto-increment, Name, Erstellt) without GültigeSpalten on SQL
            ' Server gives INSERT INTO Person (Name, Erstellt) VALUES ('Ann', '<now>').
            InsertStatement = "INSERT INTO " & _TabellenName & _
                              " (" & SpaltenOhnePrimärschlüssel.Wert & ")   VALUES " & _
                              ValuesListe(Datensatz, GültigeSpalten, MitAutoInkrementSpalten)
            BlnErfolgreich = _DB.ExecuteStatement(InsertStatement, SQLStatementTyp.InsertEinzeldatensatz, True, MitAutoInkrementSpalten)
            If BlnErfolgreich Then
                _AnzahlEingefügterDatensätze = CInt(_DB.AnzahlDatensätze)
                ' In transaction-oriented processing, no id is fetched and no reload happens, so
                ' LetzteEingefügteId and the key in Datensatz are not updated.
                If Not _DB.TransaktionsOrientierteVerarbeitung Then
                    ' The new id comes from the connection and is written into the first key
                    ' column of Datensatz (passed ByRef, late bound). If that throws, the id is
                    ' set to 0 so the fallback below runs.
                    If HasAutoInkrement Then
                        Try
                            _EingefügteId = CInt(_DB.ZuletztEingefügteId)
                            Datensatz(Primärschlüssel(0)) = _EingefügteId
                        Catch ex As Exception
                            _EingefügteId = 0
                        End Try
                    End If
                    DatenLesen()
                    ' Fallback after the reload: the largest value in the first key column of the
                    ' freshly read rows is taken as the new id, e.g. rows 1, 2 and 5 give 5.
                    If (_EingefügteId = 0) And HasAutoInkrement Then
                        Try
                            _EingefügteId = CInt(Maximum(Primärschlüssel(0)))
                            Datensatz(Primärschlüssel(0)) = _EingefügteId
                        Catch

                        End Try
                    End If
                End If
                BlnErfolgreich = True
                RaiseEvent DatenSatzWurdeEingefügt()
            End If
            Return BlnErfolgreich
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzEinfügen")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fügt einen neuen Datensatz in die Tabelle ein.
    ''' </summary>
    ''' <param name="Datensatz">Als TabellenZeile übergebene Datensatzzeile,
    ''' die Objekte vom Typ Datenbankspalte enthält.</param>
    ''' <returns>True wenn Datensatzzeile eingefügt wurde,
    ''' False bei einem Fehler beim Eifügen des Datensatzes.</returns>
    ''' <remarks>Wird RaiseEvent DatensatzWurdeEingefügt ausgeführt.</remarks>
    Public Function DatensatzEinfügen(ByRef Datensatz As TabellenZeile) As Boolean

        ' TabellenZeile variant: column names and values come from its KeyCollection in the same
        ' loop order, plus Erstellt with Now when the table has that column. It reloads even in
        ' transaction-oriented processing and does not write the id back into Datensatz.
        Dim BlnErfolgreich As Boolean = False
        _AnzahlEingefügterDatensätze = 0
        Try
            Dim InsertStatement As String
            Dim SpaltenOhnePrimärschlüssel, SpaltenWerte As Aufzählung
            Dim SK, SW As DatenbankSpalte
            SpaltenOhnePrimärschlüssel = New Aufzählung(", ")
            SpaltenWerte = New Aufzählung(", ")
            For Each SK In Datensatz.KeyCollection
                SpaltenOhnePrimärschlüssel.Hinzufügen(SK.Name)
            Next

            For Each SW In Datensatz.KeyCollection
                SpaltenWerte.Hinzufügen(Spaltenwert(SW))
            Next
            If _dtDaten.Columns.Contains("Erstellt") Then
                SpaltenOhnePrimärschlüssel.Hinzufügen("Erstellt")
                ' Erstellt is written as the text of the current time in single quotes, whatever
                ' the database type.
                SpaltenWerte.Hinzufügen("'" & Now & "'")
            End If
            InsertStatement = "INSERT INTO " & _TabellenName & "(" & SpaltenOhnePrimärschlüssel.Wert & ")   " & _
                              "VALUES (" & SpaltenWerte.Wert & ")"
            BlnErfolgreich = _DB.ExecuteStatement(InsertStatement, SQLStatementTyp.InsertEinzeldatensatz, True, False)
            If BlnErfolgreich Then
                BlnErfolgreich = True
                _AnzahlEingefügterDatensätze = CInt(_DB.AnzahlDatensätze)
                If Me.HasAutoInkrement Then
                    Try
                        _EingefügteId = CInt(_DB.ZuletztEingefügteId)
                    Catch ex As Exception
                    End Try
                End If
                DatenLesen()
                RaiseEvent DatenSatzWurdeEingefügt()
            End If
            Return BlnErfolgreich
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatensatzEinfügen")
            Return False
        End Try
    End Function

#End Region

#Region " Whereklausel "
    ''' <summary>
    ''' Builds the key condition, joined with AND. A List(Of DatenbankSpalte) is recognised by its
    ''' exact runtime type name and supplies its own names, with values passed through
    ''' DbAnpassungen. Any other object is read along the table's primary key through Spaltenwert,
    ''' e.g. a DataRow with key (Id, Nr) = (7, 2) gives Id = 7 AND Nr = 2.
    ''' </summary>
    Public Function WhereKlausel(ByVal Datensatz As Object) As String
        Try
            Dim KeyWerte As String = ""
            Select Case Datensatz.GetType.ToString
                Case "System.Collections.Generic.List`1[Basisklassen.DatenbankSpalte]"
                    For Each Spalte As DatenbankSpalte In Datensatz
                        If KeyWerte <> "" Then KeyWerte &= " AND "
                        KeyWerte &= Spalte.Name & " = " & DbAnpassungen(Spalte.Wert)
                    Next
                Case Else
                    For Each Spalte As DataColumn In _dtDaten.PrimaryKey
                        If KeyWerte <> "" Then KeyWerte &= " AND "
                        KeyWerte &= Spalte.ColumnName & " = "
                        KeyWerte &= Spaltenwert(Datensatz, Spalte)
                    Next
            End Select
            Return KeyWerte
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "WhereKlausel")
            Return ""
        End Try
    End Function
#End Region

#Region " SetKlausel "
    ''' <summary>
    ''' Erstellt den Set-Teil einer Update-Abfrage.
    ''' </summary>
    ''' <param name="Datensatz"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetKlausel(ByVal Datensatz As KeyWerte) As String
        ' Writes Name=value, without spaces around =, for each entry in KeyCollection order, e.g.
        ' Aktiv=1, Ort='X' on SQL Server.
        Try
            Dim ListeSpaltenMitWerten As Aufzählung
            ListeSpaltenMitWerten = New Aufzählung(", ")
            For Each Spalte As DatenbankSpalte In Datensatz.KeyCollection
                ListeSpaltenMitWerten.Hinzufügen(Spalte.Name & "=" & Spaltenwert(Spalte))
            Next
            Return ListeSpaltenMitWerten.Wert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SetKlausel")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Erstellt den Set-Teil einer Update-Abfrage.
    ''' </summary>
    ''' <param name="Datensatz">Datenzeile mit den Werten, die aktualisiert werden sollen.
    ''' Es sind alle Spalten bis auf Erstellt berücksichtigt.
    ''' Kann als TabellenZeile (Klasse TabellenZeile), als DataRow oder als Datagridview-Zeile (DatagridViewRow) übergeben werden.</param>
    ''' <param name="NeueKeyWerte">Werte nach denen aktualisert werden soll.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetKlausel(ByVal Datensatz As Object, ByVal NeueKeyWerte As KeyWerte) As String
        ' Unlike the GültigeSpalten overload, key columns are included here. Only Erstellt is
        ' skipped, and Geändert is set to the current time even when NeueKeyWerte names it,
        ' because that test comes first.
        Try
            Dim ListeSpaltenMitWerten As String = ""
            For Each Spalte As DataColumn In _dtDaten.Columns
                If Not Spalte.ColumnName = "Erstellt" Then ' Erstellt wird nicht berücksichtigt
                    If ListeSpaltenMitWerten <> "" Then ListeSpaltenMitWerten &= ", "
                    ListeSpaltenMitWerten &= Spalte.ColumnName & " = "
                    If Spalte.ColumnName = "Geändert" Then
                        ListeSpaltenMitWerten &= "'" & Now & "'"
                    ElseIf NeueKeyWerte.Enthält(Spalte.ColumnName) Then
                        ListeSpaltenMitWerten &= Spaltenwert(NeueKeyWerte(Spalte.ColumnName))
                    Else
                        ListeSpaltenMitWerten &= Spaltenwert(Datensatz, Spalte)
                    End If
                End If
            Next
            Return ListeSpaltenMitWerten
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SetKlausel")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the SET part from a row for the update overload that takes GültigeSpalten, reading
    ''' each value through Spaltenwert.
    ''' </summary>
    Private Function SetKlausel( _
                     ByVal Datensatz As Object, _
                     Optional ByVal GültigeSpalten As List(Of String) = Nothing) As String
        Try
            Dim ListeSpaltenMitWerten As String = ""
            For Each Spalte As DataColumn In _dtDaten.Columns
                ' AuffammelErlaubt decides whether a column goes into SET. With a list, it ends
                ' True only when a name matches exactly. An empty list leaves it True, so all
                ' non-key columns are written. Geändert bypasses the list filter.
                Dim AuffammelErlaubt As Boolean = True
                Try
                    If Not IsNothing(GültigeSpalten) Then
                        If Spalte.ColumnName <> "Geändert" Then
                            For Each SP As String In GültigeSpalten
                                AuffammelErlaubt = False
                                If SP = Spalte.ColumnName Then
                                    AuffammelErlaubt = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception

                End Try
                ' Key columns and Erstellt are left out in every case, so an update through this
                ' overload cannot change the row's key.
                If Not (Primärschlüssel.IndexOf(Spalte.ColumnName) <> -1 Or _
                       Spalte.ColumnName = "Erstellt") And AuffammelErlaubt _
                       Then
                    If ListeSpaltenMitWerten <> "" Then ListeSpaltenMitWerten &= ", "
                    ListeSpaltenMitWerten &= Spalte.ColumnName & " = "
                    If Spalte.ColumnName = "Geändert" Then
                        ListeSpaltenMitWerten &= "'" & Now & "'"
                    Else
                        ListeSpaltenMitWerten &= Spaltenwert(Datensatz, Spalte)
                    End If
                End If
            Next
            Return ListeSpaltenMitWerten
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SetKlausel")
            Return ""
        End Try
    End Function
#End Region

#Region " ValuesListe "

    Private Function ValuesListe(ByVal Datensatz As Object, _
                                Optional ByVal GültigeSpalten As List(Of String) = Nothing, _
                                Optional ByVal MitAutoInkrementSpalten As Boolean = False) As String

        Try
            ' Values are added in the same order in which DatensatzEinfügen lists the columns: the
            ' caller's columns first, then Erstellt, Geändert and BenutzerName. Reordering either
            ' side would shift values into the wrong columns.
            Dim ListeValueWerte As Aufzählung
            Dim StrSpaltenName As String
            ListeValueWerte = New Aufzählung(", ")
            If Not IsNothing(GültigeSpalten) Then
                For Each StrSpaltenName In GültigeSpalten
                    ' Each listed column is looked up in the loaded table, whose type decides how
                    ' the value is formatted.
                    ListeValueWerte.Hinzufügen(Spaltenwert(Datensatz, _dtDaten.Columns(StrSpaltenName)))
                Next
                ' The same test as the column list in DatensatzEinfügen, on the joined column names.
                Dim GültigeSpaltenListe As String = String.Join(", ", GültigeSpalten.ToArray())
                If _dtDaten.Columns.Contains("Erstellt") And _
                                            (Not GültigeSpaltenListe.ToLower.Contains("erstellt")) Then
                    ListeValueWerte.Hinzufügen("'" & Now & "'")
                End If
                If _dtDaten.Columns.Contains("Geändert") And _
                                             (Not GültigeSpaltenListe.ToLower.Contains("geändert")) Then

                    ListeValueWerte.Hinzufügen("'" & Now & "'")
                End If
                If _dtDaten.Columns.Contains("BenutzerName") And _
                                           (Not GültigeSpaltenListe.Contains("BenutzerName")) Then
                    ' BenutzerName is filled from the UserName environment variable of the running
                    ' process, in single quotes.
                    ListeValueWerte.Hinzufügen("'" & My.Application.GetEnvironmentVariable("UserName") & "'")
                End If
            Else
                ' Same filter as the column loop in DatensatzEinfügen. Erstellt gets Now here,
                ' whatever the row holds.
                For Each Spalte As DataColumn In _dtDaten.Columns
                    If ((MitAutoInkrementSpalten) Or (Not Spalte.AutoIncrement)) _
                        And (Spalte.ColumnName <> "Geändert") Then
                        If Spalte.ColumnName = "Erstellt" Then
                            ListeValueWerte.Hinzufügen("'" & Now & "'")
                        ElseIf Spalte.ColumnName = "BenutzerName" Then
                            ListeValueWerte.Hinzufügen("'" & My.Application.GetEnvironmentVariable("UserName") & "'")
                        Else
                            ListeValueWerte.Hinzufügen(Spaltenwert(Datensatz, Spalte))
                        End If
                    End If
                Next
            End If
            ' Example: the values 'Ann' and 3 produce ('Ann', 3).
            Return "(" & ListeValueWerte.Wert & ")"
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "WhereKlausel")
            Return ""
        End Try
    End Function

#End Region

#Region " SpaltenWert "
    ''' <summary>
    ''' Variant of Spaltenwert(DatenbankSpalte) that takes the type from the loaded columns instead
    ''' of Spalte.DatenTyp: first from DataTable by name, then from DataTableView under
    ''' TabellenName_Name, the alias form SelectStatementErweitern creates. It needs loaded data,
    ''' which is why the SetWhereBedingung methods call it only while DatenSindGeladen is True.
    ''' </summary>
    Private Function SpaltenWert2(ByVal Spalte As DatenbankSpalte) As String
        Try
            Dim SpaltenTyp As String = ""
            Dim Wert As String = ""
            Try
                SpaltenTyp = DataTable.Columns(Spalte.Name).DataType.Name
            Catch ex As Exception
                SpaltenTyp = DataTableView.Columns(Spalte.TabellenName & "_" & Spalte.Name).DataType.Name
            End Try
            ' These are .NET type names, so an Int32 column falls into Case Else and is written as
            ' given, or as NULL when empty.
            Select Case SpaltenTyp
                Case "Guid"
                    If _DB.DBTyp = DatenbankTyp.OleDb Then
                        Wert = "{" & Spalte.Wert & "}"
                    Else
                        Wert = "'" & Spalte.Wert & "'"
                    End If
                ' Example of the text path: He said "hi" becomes He said 'hi' in DbAnpassungen.
                ' The SQL Server path then turns ' into " and wraps the result, giving 'He said
                ' "hi"'; other databases get "He said 'hi'".
                Case "String"
                    Wert = DbAnpassungen(Spalte.Wert)
                    If IsNothing(Wert) Then
                        If _DB.DBTyp = DatenbankTyp.SQLServer Then
                            Wert = "''"
                        Else
                            Wert = """"""
                        End If
                    Else
                        If _DB.DBTyp = DatenbankTyp.SQLServer Then
                            Wert = "'" & Wert.Replace("'", """") & "'"
                        Else
                            Wert = """" & Wert & """"
                        End If
                    End If
                ' Dots in the text become hyphens before quoting; empty text becomes NULL.
                Case "DateTime"
                    If Spalte.Wert <> "" Then
                        Wert = Replace(Spalte.Wert, ".", "-")
                        Wert = "'" & Wert & "'"
                    Else
                        Wert = "NULL"
                    End If
                ' Boolean values are written back into Spalte.Wert, so afterwards the caller's
                ' DatenbankSpalte holds 1 or 0 on SQL Server, or False for an empty value on other
                ' databases.
                Case "Boolean"
                    If _DB.DBTyp = DatenbankTyp.SQLServer Then
                        If Spalte.Wert.ToLower = "true" Then
                            Spalte.Wert = CStr(1)
                        Else
                            Spalte.Wert = CStr(0)
                        End If
                        Wert = Spalte.Wert
                    Else
                        If Spalte.Wert = "" Then Spalte.Wert = CStr(False)
                        Wert = Spalte.Wert
                    End If
                Case Else
                    If Spalte.Wert <> "" Then
                        Wert = Spalte.Wert
                    Else
                        Wert = "NULL"
                    End If
            End Select
            Return Wert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "Spaltenwert2")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The type comes from Spalte.DatenTyp as a DbType name. Guid, String, DateTime and Boolean
    ''' have their own formatting; VarNumeric and every other DbType name fall into Case Else and
    ''' are written as given, or as NULL when empty.
    ''' </summary>
    Protected Function Spaltenwert(ByVal Spalte As DatenbankSpalte) As String
        Try
            Dim SpaltenTyp As String = ""
            Dim Wert As String = ""
            SpaltenTyp = Spalte.DatenTyp.ToString
            Select Case SpaltenTyp
                Case "Guid"
                    ' OleDb connections get the Guid in braces; other database types get it in
                    ' single quotes.
                    If _DB.DBTyp = DatenbankTyp.OleDb Then
                        Wert = "{" & Spalte.Wert & "}"
                    Else
                        Wert = "'" & Spalte.Wert & "'"
                    End If
                Case "String"
                    Wert = DbAnpassungen(Spalte.Wert)
                    ' A Nothing result from DbAnpassungen becomes the database's empty-string
                    ' literal: two single quotes on SQL Server, two double quotes otherwise.
                    If IsNothing(Wert) Then
                        If _DB.DBTyp = DatenbankTyp.SQLServer Then
                            Wert = "''"
                        Else
                            Wert = """"""
                        End If
                    Else
                        If _DB.DBTyp = DatenbankTyp.SQLServer Then
                            Wert = "'" & Wert.Replace("'", """") & "'"
                        Else
                            Wert = """" & Wert & """"
                        End If
                    End If
                Case "DateTime"
                    If Spalte.Wert <> "" Then
                        Wert = Replace(Spalte.Wert, ".", "-")
                        Wert = "'" & Wert & "'"
                    Else
                        Wert = "NULL"
                    End If
                Case "Boolean"
                    If _DB.DBTyp = DatenbankTyp.SQLServer Then
                        If Spalte.Wert.ToLower = "true" Then
                            Spalte.Wert = CStr(1)
                        Else
                            Spalte.Wert = CStr(0)
                        End If
                        Wert = Spalte.Wert
                    Else
                        If Spalte.Wert = "" Then Spalte.Wert = CStr(False)
                        Wert = Spalte.Wert
                    End If
                Case Else
                    If Spalte.Wert <> "" Then
                        Wert = Spalte.Wert
                    Else
                        Wert = "NULL"
                    End If
            End Select
            Return Wert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "Spaltenwert")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the raw value according to the runtime type of Datensatz. DataRowView and DataRow are
    ''' read by column name, DataGridViewRow through the cell of that name, and TabellenZeile
    ''' through its Wert. A DataRow holding DBNull, or a grid cell holding DBNull or Nothing,
    ''' returns NULL at once, before any type formatting.
    ''' </summary>
    Private Function Spaltenwert(ByVal Datensatz As Object, _
                                 ByVal Spalte As DataColumn) As String
        Try
            Dim SpaltenTyp As String = ""
            Dim Wert As String = ""
            Dim Datenreihe As DataRow = Nothing
            Select Case Datensatz.GetType.ToString
                ' A DataRowView has no DBNull check. DBNull turns into empty text, which later
                ' becomes NULL for dates and numbers and an empty-string literal for text.
                Case "System.Data.DataRowView"
                    Dim DvRow As DataRowView = CType(Datensatz, DataRowView)
                    Datenreihe = DvRow.Row
                    Wert = Datenreihe(Spalte.ColumnName).ToString
                Case "System.Data.DataRow"
                    Datenreihe = CType(Datensatz, DataRow)
                    Try
                        If IsDBNull(Datenreihe(Spalte.ColumnName)) Then Return "NULL"
                    Catch
                    End Try
                    Wert = Datenreihe(Spalte.ColumnName).ToString
                Case "System.Windows.Forms.DataGridViewRow"
                    Dim dgvr As Windows.Forms.DataGridViewRow = CType(Datensatz, Windows.Forms.DataGridViewRow)
                    Try
                        If IsDBNull(dgvr.Cells(Spalte.ColumnName).Value) OrElse IsNothing(dgvr.Cells(Spalte.ColumnName).Value) Then Return "NULL"
                    Catch
                    End Try
                    Wert = dgvr.Cells(Spalte.ColumnName).Value.ToString
                Case "Basisklassen.TabellenZeile"
                    Dim Tz As TabellenZeile = CType(Datensatz, TabellenZeile)
                    Wert = Tz(Spalte.ColumnName).Wert
                Case Else
                    MsgBox("Datenbankdaten/SpaltenWert - Interner Fehler: Unerwarteter Datensatz-Typ", _
                           MsgBoxStyle.Critical)
                    Return ""
            End Select
            ' Formatting uses the column's .NET type name. Double, Decimal and Single get a
            ' decimal point, so "3,5" becomes 3.5. Boolean text "True" in any case becomes 1 on
            ' SQL Server; anything else becomes 0.
            SpaltenTyp = Spalte.DataType.Name
            Select Case SpaltenTyp
                Case "Guid"
                    If _DB.DBTyp = DatenbankTyp.OleDb Then
                        Wert = "{" & Wert & "}"
                    Else
                        Wert = "'" & Wert & "'"
                    End If
                Case "String"
                    Wert = DbAnpassungen(Wert)
                    If IsNothing(Wert) Then
                        If _DB.DBTyp = DatenbankTyp.SQLServer Then
                            Wert = "''"
                        Else
                            Wert = """"""
                        End If
                    Else
                        If _DB.DBTyp = DatenbankTyp.SQLServer Then
                            Wert = "'" & Wert.Replace("'", """") & "'"
                        Else
                            Wert = """" & Wert & """"
                        End If
                    End If
                Case "DateTime"
                    If Wert <> "" Then
                        Wert = Replace(Wert, ".", "-")
                        Wert = "'" & Wert & "'"
                    Else
                        Wert = "NULL"
                    End If
                Case "Boolean"
                    If _DB.DBTyp = DatenbankTyp.SQLServer Then
                        If Wert.ToLower = "true" Then
                            Wert = CStr(1)
                        Else
                            Wert = CStr(0)
                        End If
                        Return Wert
                    Else
                        If Wert = "" Then Wert = CStr(False)
                        Return Wert
                    End If
                Case "Double", "Decimal", "Single"
                    If Wert <> "" Then
                        Return Wert.Replace(",", ".")
                    Else
                        Return "NULL"
                    End If
                Case Else
                    If Wert <> "" Then
                        Return Wert
                    Else
                        Return "NULL"
                    End If
            End Select
            Return Wert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "Spaltenwert")
            Return ""
        End Try
    End Function

#End Region

#Region " StringWertAnpassungen "
    ''' <summary>
    ''' Rewrites text cells in place, replacing the literal sequences ' + char(13) + char(10) + '
    ''' and the three similar ones with the matching line-break characters. Deleted rows are skipped
    ''' because reading their values throws; DBNull and empty cells are left alone.
    ''' </summary>
    Private Sub StringWertAnpassungen(ByVal Tabelle As DataTable)
        Try
            For Each Datenreihe As DataRow In Tabelle.Rows
                If Not Datenreihe.RowState = DataRowState.Deleted Then
                    For Each Spalte As DataColumn In Tabelle.Columns
                        If Not IsDBNull(Datenreihe(Spalte.ColumnName)) Then
                            If Spalte.DataType.ToString = "System.String" Then
                                If Datenreihe(Spalte.ColumnName) <> "" Then
                                    Datenreihe(Spalte.ColumnName) = _
                                        Replace(Datenreihe(Spalte.ColumnName), _
                                                "' + char(13) + char(10) + '", vbNewLine)
                                    Datenreihe(Spalte.ColumnName) = _
                                        Replace(Datenreihe(Spalte.ColumnName), _
                                                "' + char(10) + char(13) + '", vbNewLine)
                                    Datenreihe(Spalte.ColumnName) = _
                                        Replace(Datenreihe(Spalte.ColumnName), _
                                                "' + char(10) + '", Chr(10))
                                    Datenreihe(Spalte.ColumnName) = _
                                        Replace(Datenreihe(Spalte.ColumnName), _
                                                "' + char(13) + '", Chr(13))
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "StringWertAnpassungen", _
                          "Tabelle", Tabelle.TableName)
        End Try
    End Sub
#End Region

#Region " DbAnpassungen "

    ''' <summary>
    ''' Turns each double quote into a single quote and removes null characters; on error the input
    ''' comes back unchanged. The search methods apply it to both sides of a comparison, so stored
    ''' and searched text are changed the same way.
    ''' </summary>
    Private Function DbAnpassungen(ByVal Wert As String) As String
        Try
            Dim AngepasterWert As String
            AngepasterWert = Replace(Wert, """", "'")
            AngepasterWert = Replace(AngepasterWert, vbNullChar, "")
            Return AngepasterWert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DbAnpassungen")
            Return Wert
        End Try
    End Function
#End Region

#Region " Datenzeilen anzeigen mit und ohne Lookuptabellen"

    ''' <summary>
    ''' Sucht die Datenzeile, deren Keywerte in KeyWerte übergeben worden sind.
    ''' </summary>
    ''' <param name="PrimaryKeyWerte">Liste mit Objekten vom Typ Spalte, angegeben 
    ''' werden die Primarykey-Spaltennamen (wie in der Tabelle
    ''' angegeben) und der jeweilige Spaltenwert.</param>
    ''' <returns>Datenzeile in der Tabelle "Tabellename" der Klasse DatenbankDaten.</returns>
    ''' <remarks>Nothing bei ungültigen Keys.</remarks>
    Public Function DatenZeile(ByVal PrimaryKeyWerte As KeyWerte) As DataRow
        ' Collects the key values in the order of Primärschlüssel, looking each one up by name in
        ' PrimaryKeyWerte, and passes the array to DataRowCollection.Find, which needs one value
        ' per key column. A name missing from PrimaryKeyWerte is reported and its slot stays
        ' Nothing.
        Try
            Dim Feld As Integer = 0
            Dim Schlüsselwerte(PrimaryKeyWerte.Count - 1) As Object
            For Feld = 0 To PrimaryKeyWerte.Count - 1
                Try
                    Schlüsselwerte(Feld) = PrimaryKeyWerte(Primärschlüssel(Feld)).Wert
                Catch
                    FehlermeldungFalscheÜbergabeParameter("DatenbankDaten", "DatenZeile", "Fehlender Key", _
                                                          Primärschlüssel(Feld))
                End Try
            Next
            ' Find returns Nothing when no row carries these key values.
            Return _dtDaten.Rows.Find(Schlüsselwerte)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeile")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sucht die Datenzeile, deren Keywerte in PrimaryKeyWerte übergeben worden sind.
    ''' </summary>
    ''' <param name="PrimaryKeyWerte">Liste mit Objekten vom Typ Spalte, angegeben 
    ''' werden die Primarykey-Spaltennamen (wie in der Tabelle
    ''' angegeben) und der jeweilige Spaltenwert.</param>
    ''' <returns>Datenzeile in der Tabelle "Tabellename" der Klasse DatenbankDaten.
    ''' Nothing, falls keine Datenzeile gefunden wird.</returns>
    ''' <remarks>Es werden bis zu 5 Schlüsselspalten ausgewertet. Bei mehreren gültigen
    ''' Zeilen wird nur die erste Zeile zurückgegeben.</remarks>
    Public Function DatenZeile(ByVal PrimaryKeyWerte As List(Of DatenbankSpalte)) As DataRow
        ' Linear scan over the loaded rows with one to five criteria, each a late-bound "="
        ' between the cell and the text value. Any other count matches no row, so the result is
        ' Nothing.
        Try
            Dim Spalte, Spaltenanzahl As Integer
            Dim PrimärschlüsselVorhanden As TriState = TriState.False
            Spaltenanzahl = PrimaryKeyWerte.Count
            Dim Schlüsselwerte(PrimaryKeyWerte.Count - 1) As Object
            For Each Datenreihe As DataRow In _dtDaten.Rows
                Select Case Spaltenanzahl
                    Case 1
                        If Datenreihe(PrimaryKeyWerte(0).Name) = PrimaryKeyWerte(0).Wert Then
                            Return Datenreihe
                        End If
                    Case 2
                        If (Datenreihe(PrimaryKeyWerte(0).Name) = PrimaryKeyWerte(0).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(1).Name) = PrimaryKeyWerte(1).Wert) Then
                            Return Datenreihe
                        End If
                    Case 3
                        If (Datenreihe(PrimaryKeyWerte(0).Name) = PrimaryKeyWerte(0).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(1).Name) = PrimaryKeyWerte(1).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(2).Name) = PrimaryKeyWerte(2).Wert) Then
                            Return Datenreihe
                        End If
                    Case 4
                        If (Datenreihe(PrimaryKeyWerte(0).Name) = PrimaryKeyWerte(0).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(1).Name) = PrimaryKeyWerte(1).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(2).Name) = PrimaryKeyWerte(2).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(3).Name) = PrimaryKeyWerte(3).Wert) Then
                            Return Datenreihe
                        End If
                    Case 5
                        If (Datenreihe(PrimaryKeyWerte(0).Name) = PrimaryKeyWerte(0).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(1).Name) = PrimaryKeyWerte(1).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(2).Name) = PrimaryKeyWerte(2).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(3).Name) = PrimaryKeyWerte(3).Wert) And _
                              (Datenreihe(PrimaryKeyWerte(4).Name) = PrimaryKeyWerte(4).Wert) Then
                            Return Datenreihe
                        End If
                End Select
            Next
            Return Nothing
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeile")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sucht die Datenzeile, deren Keywert übergeben worden ist.
    ''' </summary>
    ''' <param name="PrimaryKeyWert">Objekt vom Typ Spalte, angegeben 
    ''' werden die Primarykey-Spaltennamen (wie in der Tabelle
    ''' angegeben) und der jeweilige Spaltenwert.</param>
    ''' <returns>Datenzeile in der Tabelle Tabellenname der Klasse Datenbankdaten.</returns>
    ''' <remarks></remarks>
    Public Function DatenZeile(ByVal PrimaryKeyWert As DatenbankSpalte) As DataRow
        Try
            ' Find with a single value fits single-column keys; the text in Wert is passed as an
            ' object.
            If IsNothing(PrimaryKeyWert) Then
                FehlermeldungFalscheÜbergabeParameter("DatenbankDaten", "DatenZeile")
                Return Nothing
            End If
            Dim Keywert As Object = PrimaryKeyWert.Wert
            Return _dtDaten.Rows.Find(Keywert)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeile")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Liest die Datenzeile in Tabelle mit jeweilign PrimärkeyWert aus.
    ''' </summary>
    ''' <param name="PrimaryKeyWert"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Zeile(ByVal PrimaryKeyWert As Integer) As DataRow
        Get
            ' Default property, so an instance can be indexed directly, e.g. Daten(7) returns the
            ' row whose single-column key is 7, or Nothing.
            Try
                If Not IsNothing(PrimaryKeyWert) Then
                    Return _dtDaten.Rows.Find(PrimaryKeyWert)
                Else
                    FehlermeldungFalscheÜbergabeParameter("DatenbankDaten", "DatenZeile")
                    Return Nothing
                End If
            Catch ex As Exception
                Fehlermeldung(ex, "DatenbankDaten", "DatenZeile")
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Sucht die Datenzeile, deren Keywert übergeben worden ist.
    ''' </summary>
    ''' <param name="PrimaryKeyWert">Wert des Primärschlüssels.</param>
    ''' <returns>Datenzeile in der Tabelle Tabellenname der Klasse Datenbankdaten.</returns>
    ''' <remarks></remarks>
    Public Function DatenZeile(ByVal PrimaryKeyWert As String) As DataRow
        Try
            If IsNothing(PrimaryKeyWert) Then
                FehlermeldungFalscheÜbergabeParameter("DatenbankDaten", "DatenZeile")
                Return Nothing
            End If
            Return _dtDaten.Rows.Find(PrimaryKeyWert)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeile")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gibt den Wert einer Spalte eines Datensatzes zurück, dessen Primärschlüssel
    ''' als PrimaryKeyWert und dessen gewünschte Spalte als Spaltenname übergeben wird.
    ''' </summary>
    ''' <param name="PrimaryKeyWert">PrimärschlüsselWert der Datenzeile.</param>
    ''' <param name="SpaltenName">Spaltenname, dessen Wert zurückgegeben wird.</param>
    ''' <returns>String mit dem Spaltenwert. Falls der Datensatz nicht vorhanden ist
    ''' oder der Wert Null ist, wird ein Leerstring zurückgegeben.</returns>
    ''' <remarks></remarks>
    Public Function DatenWert(ByVal PrimaryKeyWert As DatenbankSpalte, _
                              ByVal SpaltenName As String) As String
        Try
            ' Finds the row by Wert and returns the cell as text. A missing row and a DBNull cell
            ' both give an empty string, so the result cannot tell the two cases apart.
            Dim DataRow As DataRow = _dtDaten.Rows.Find(PrimaryKeyWert.Wert)
            If Not IsNothing(DataRow) Then
                If IsDBNull(DataRow.Item(SpaltenName)) Then
                    Return ""
                Else
                    Return DataRow.Item(SpaltenName)
                End If
            End If
            Return ""
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenWert")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sucht die gewünschte Datenzeile über den Wert einer NichtSchlüsselSpalte.
    ''' </summary>
    ''' <param name="NichtSchlüsselSpalte">Als Datenbankspalte übergebene
    ''' Spalte und Spaltenwert unabhängig eines Key-Attributes.</param>
    ''' <param name="GesuchteSpaltenName">Name der Spalte, deren Wert zurückgegeben wird.</param>
    ''' <returns>Wert der gesuchten Spalte (GesuchteSpaltenName) oder Leerstring, falls
    ''' keine passende Zeile existiert.</returns>
    ''' <remarks></remarks>
    Public Function DatenWert2(ByVal NichtSchlüsselSpalte As DatenbankSpalte, _
                               ByVal GesuchteSpaltenName As String) As String
        Try
            ' Scans twice: DatenZeileVorhanden checks for a match, then DatenZeileSuchen returns
            ' the first key column of the first matching row, which DatenWert passes to Find.
            If DatenZeileVorhanden(NichtSchlüsselSpalte) Then
                Return DatenWert(DatenZeileSuchen(NichtSchlüsselSpalte), GesuchteSpaltenName)
            Else
                Return ""
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenWert2")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sucht die gewünschte Datenzeile über die Werte der NichtSchlüsselSpalten.
    ''' </summary>
    ''' <param name="NichtSchlüsselSpalten">Als Datenbankspalte übergebene
    ''' Spalten und Spaltenwerte unabhängig eines Key-Attributes.</param>
    ''' <param name="GesuchteSpaltenName">Name der Spalte, deren Wert zurückgegeben wird.</param>
    ''' <returns>Wert der gesuchten Spalte (GesuchteSpaltenName) oder Leerstring, falls
    ''' keine passende Zeile existiert.</returns>
    ''' <remarks></remarks>
    Public Function DatenWert2(ByVal NichtSchlüsselSpalten As KeyWerte, _
                               ByVal GesuchteSpaltenName As String) As String
        Try
            ' Only element 0 of the returned key list, the first key column, is passed to
            ' DatenWert, so the Find lookup fits tables with a single-column key.
            If DatenZeileVorhanden(NichtSchlüsselSpalten) Then
                Return DatenWert(DatenZeileSuchen(NichtSchlüsselSpalten)(0), GesuchteSpaltenName)
            Else
                Return ""
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenWert2")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sucht die Datenzeile, deren Keywerte in KeyWerte übergeben worden sind.
    ''' </summary>
    ''' <param name="PrimaryKeyWerte">Liste mit Objekten vom Typ Spalte, angegeben 
    ''' werden die Primarykeyname (wie in der Tabelle
    ''' angegeben) und der jeweilige Key-Wert.</param>
    ''' <returns>Datenzeile in der DataViewTabelle "Tabellename" der Klasse DatenbankDaten.</returns>
    ''' <remarks>Nothing bei ungültigen Keys. Bei mehreren gültigen Zeilen wird
    ''' nur die erste Zeile zurückgegeben.</remarks>
    Public Function DatenViewZeile(ByVal PrimaryKeyWerte As KeyWerte) As DataRow
        Try
            ' Every given column must equal the row's value, compared through a late-bound "<>",
            ' and the first such view row is returned. An empty KeyWerte matches the first row.
            Dim Schlüsselwert As Boolean
            For Each Datenreihe As DataRow In _dtDatenView.Rows
                Schlüsselwert = True
                For Each Spalte As DatenbankSpalte In PrimaryKeyWerte.KeyCollection
                    If Datenreihe(Spalte.Name) <> Spalte.Wert Then
                        Schlüsselwert = False
                    End If
                Next
                If Schlüsselwert Then
                    Return Datenreihe
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenViewZeile")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Noch nicht implementiert; gibt Nothing zurück.
    ''' </summary>
    ''' <param name="PrimaryKeyWerte"></param>
    ''' <returns>Nothing</returns>
    ''' <remarks></remarks>
    Public Function DatenViewZeile( _
                      ByVal PrimaryKeyWerte As List(Of DatenbankSpalte)) As DataRow
        Try
            MsgBox(ToString & _
                   vbNewLine & _
                   "DatenViewZeile", _
                   MsgBoxStyle.OkOnly, _
                   "Methode noch nicht implementiert")
            Return Nothing
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenViewZeile")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sucht die Datenzeile, deren Keywert übergeben worden ist.
    ''' </summary>
    ''' <param name="PrimaryKeyWert">Wert des ersten Primärschlüssels.</param>
    ''' <returns>Datenzeile in der DataViewTabelle "Tabellen_View" der Klasse DatenbankDaten.</returns>
    ''' <remarks></remarks>
    Public Function DatenViewZeile(ByVal PrimaryKeyWert As String) As DataRow
        Try
            ' Matches view rows on the table's first primary key column, by name and as text. The
            ' view row must carry that column under the same name, as it does with the default
            ' Table.* column list.
            For Each Datenreihe As DataRow In _dtDatenView.Rows
                If Datenreihe(_dtDaten.PrimaryKey(0).ColumnName).ToString = _
                    PrimaryKeyWert Then
                    Return Datenreihe
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenViewZeile")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gibt die Datenzeilen des Dataset zurück
    ''' </summary>
    ''' <returns>Die geladenen Datenzeilen des Dataset.</returns>
    ''' <remarks></remarks>
    Public Function DatenZeilen() As DataRowCollection
        Try
            ' Returns Nothing instead of the rows while the last read failed, which is why Maximum
            ' checks DatenSindGeladen before calling it.
            If _DatenSindGeladen Then
                Return _dtDaten.Rows
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeilen")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gibt die View-Datenzeilen des Datasets zurück.
    ''' </summary>
    ''' <returns>Die Datenzeilen des View-Datatable bzw. ohne Lookuptabellen
    ''' die Datenzeilen der Tabelle.</returns>
    ''' <remarks></remarks>
    Public Function DatenViewZeilen() As DataRowCollection
        Try
            ' Without lookup tables this falls back to the table rows, including the Nothing
            ' result when nothing is loaded.
            If Me.HasLookupTables Then
                Return _dtDatenView.Rows
            Else
                Return DatenZeilen()
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenViewZeilen")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sucht die gewünschte Datenzeile über die Werte der Spalte NichtSchlüsselspalte
    ''' und gibt den Schlüsselwert der Datenzeile zurück.
    ''' </summary>
    ''' <param name="NichtSchlüsselspalte">Spalte/Wert, die/den eine Zeile eindeutig kennzeichnet.</param>
    ''' <param name="Schlüsselspalte">Gibt den Primarykeyname an(optional). Fehlt er,
    ''' wird der erste Primärschlüsselname verwendet.</param>
    ''' <param name="GültigeZeileWirdErwartet">Wird True angegeben, wird eine Meldung ausgegeben,
    ''' wenn keine Zeile für die Spalte-Kriterien existiert.</param>
    ''' <returns>Die gefundene Datenbankspalte bzw. Nothing, wenn
    ''' keine gültige Datenbankzeile gefunden wurde.</returns>
    ''' <remarks></remarks>
    Public Function DatenZeileSuchen(ByVal NichtSchlüsselSpalte As DatenbankSpalte, _
                                                  Optional ByVal Schlüsselspalte As String = "", _
                                                  Optional ByVal GültigeZeileWirdErwartet As Boolean = False) _
                                                  As DatenbankSpalte
        ' Returns the key value of the first row, in table or view order, whose cell equals
        ' NichtSchlüsselSpalte.Wert after DbAnpassungen on both sides; DBNull cells are skipped.
        ' With Schlüsselspalte set, that key column's value is returned, or Nothing if it is not a
        ' key column. The result is typed with Globales.IdType.
        Dim Keywert As DatenbankSpalte = Nothing
        Try
            If _AnzahlDatensätze > 0 Then
                If HasLookupTables Then
                    Dim IX As Integer
                    For Each Datenreihe As DataRow In _dtDatenView.Rows
                        If Not IsDBNull(Datenreihe(NichtSchlüsselSpalte.Name)) Then
                            If DbAnpassungen(Datenreihe(NichtSchlüsselSpalte.Name)) = _
                                DbAnpassungen(NichtSchlüsselSpalte.Wert) Then
                                If Schlüsselspalte = "" Then
                                    ' Weil in keinem Fall first oder last etc. genutzt wird,
                                    ' spielt die Reihenfolge keine Rolle
                                    Keywert = New DatenbankSpalte(Primärschlüssel(0), _
                                                                  Datenreihe(Primärschlüssel(0)), _
                                                                  Globales.IdType)
                                    ' Exit Try jumps through Finally to the Return at the end,
                                    ' skipping the Nothing assignment after the loop.
                                    Exit Try
                                Else
                                    ' Schlüsselspalte is matched against Primärschlüssel by exact
                                    ' name; for key (Id, Nr) and Schlüsselspalte Nr, the Nr value
                                    ' of the found row is returned.
                                    For IX = 0 To Primärschlüssel.Count - 1
                                        If Primärschlüssel(IX) = Schlüsselspalte Then
                                            Keywert = New _
                                                DatenbankSpalte(Primärschlüssel(IX), _
                                                                Datenreihe(Primärschlüssel(IX)), _
                                                                Globales.IdType)
                                            Exit Try
                                        End If
                                    Next
                                    Keywert = Nothing
                                    Exit Try
                                End If
                            End If
                        End If
                    Next
                    Keywert = Nothing
                Else
                    Dim IX As Integer
                    For Each Datenreihe As DataRow In _dtDaten.Rows
                        If Not IsDBNull(Datenreihe(NichtSchlüsselSpalte.Name)) Then
                            If DbAnpassungen(Datenreihe(NichtSchlüsselSpalte.Name).ToString) = _
                                DbAnpassungen(NichtSchlüsselSpalte.Wert) Then
                                If Schlüsselspalte = "" Then
                                    ' Weil in keinem Fall first oder last etc. genutzt wird,
                                    ' spielt die Reihenfolge keine Rolle
                                    Keywert = New DatenbankSpalte(Primärschlüssel(0), _
                                                                  Datenreihe(Primärschlüssel(0)), _
                                                                  Globales.IdType)
                                    Exit Try
                                Else
                                    For IX = 0 To Primärschlüssel.Count - 1
                                        If Primärschlüssel(IX) = Schlüsselspalte Then
                                            Keywert = New _
                                                DatenbankSpalte(Primärschlüssel(IX), _
                                                                    Datenreihe(Primärschlüssel(IX)), _
                                                                    Globales.IdType)
                                            Exit Try
                                        End If
                                    Next
                                    Keywert = Nothing
                                    Exit Try
                                End If
                            End If
                        End If
                    Next
                    Keywert = Nothing
                End If
            Else
                Keywert = Nothing
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeileSuchen")
            Keywert = Nothing
        Finally
            ' Finally runs on every exit path, so the "no valid row" message appears whenever a
            ' match was expected and none is returned, including after an error.
            If GültigeZeileWirdErwartet And IsNothing(Keywert) Then
                FehlermeldungIntern("Tabelle " & _TabellenName & "-Spalte " & _
                                    NichtSchlüsselSpalte.Name & ": " & _
                                    "Es wurde keine gültige Zeile gefunden (Returnwert=Nothing)", _
                                    "DatenbankDaten", "DatenZeileSuchen")
            End If
        End Try
        Return Keywert
    End Function

    ''' <summary>
    ''' Sucht die gewünschte Datenzeile über die Spalte (Spaltenname/Wert) 
    ''' der NichtSchlüsselspalten und gibt alle PrimarykeySpalten-Werte zurück.
    ''' </summary>
    ''' <param name="NichtSchlüsselSpalten">Liste mit Spalten (Spaltenname/Wert),
    ''' die die Datensatzzeile eindeutig kennzeichnet.
    ''' </param>
    ''' <returns>Liste mit Objekte vom Typ DatenbankSpalten oder eine leere Liste
    ''' (keine Spalten), wenn keine Datensatzzeile mit den entsprechden Spalteninhalten
    ''' der Nicht-Key Spalte(n) gefunden wurde. </returns>
    ''' <remarks></remarks>
    Public Function DatenZeileSuchen( _
                         ByVal NichtSchlüsselSpalten As List(Of DatenbankSpalte)) _
                                            As List(Of DatenbankSpalte)
        ' All criteria must match, and the loop leaves at the first mismatch. The result lists
        ' every primary key column of the first matching row, e.g. key (Id, Nr) gives two entries.
        ' An empty criteria list matches no row, because Zellenwertgefunden starts False for each
        ' row.
        Dim Zellenwertgefunden As Boolean
        Dim DatenZeileKey As New List(Of DatenbankSpalte)
        Dim Keywert As New List(Of DatenbankSpalte)
        Try
            If _AnzahlDatensätze > 0 Then
                If HasLookupTables Then
                    For Each Datenreihe As DataRow In _dtDatenView.Rows
                        Zellenwertgefunden = False
                        For Each Spalte As DatenbankSpalte In NichtSchlüsselSpalten
                            If Not IsDBNull(Datenreihe(Spalte.Name)) AndAlso _
                                DbAnpassungen(Datenreihe(Spalte.Name)) = DbAnpassungen(Spalte.Wert) Then
                                Zellenwertgefunden = True
                            Else
                                Zellenwertgefunden = False ' Bei Nichtübereinstimmung
                                Exit For                   ' gleich weitersuchen
                            End If
                        Next
                        If Zellenwertgefunden = True Then
                            For Each Spalte As String In Primärschlüssel
                                DatenZeileKey.Add(New _
                                                  DatenbankSpalte(Spalte, _
                                                                  Datenreihe(Spalte)))
                            Next
                            Return DatenZeileKey
                        End If
                    Next
                Else
                    For Each Datenreihe As DataRow In _dtDaten.Rows
                        Zellenwertgefunden = False
                        For Each Spalte As DatenbankSpalte In NichtSchlüsselSpalten
                            If Not IsDBNull(Datenreihe(Spalte.Name)) AndAlso _
                                DbAnpassungen(Datenreihe(Spalte.Name).ToString) = DbAnpassungen(Spalte.Wert) Then
                                Zellenwertgefunden = True
                            Else
                                Zellenwertgefunden = False ' Bei Nichtübereinstimmung
                                Exit For                   ' gleich weitersuchen
                            End If
                        Next
                        If Zellenwertgefunden = True Then
                            For Each Spalte As String In Primärschlüssel
                                DatenZeileKey.Add(New _
                                                  DatenbankSpalte(Spalte, _
                                                                  Datenreihe(Spalte)))
                            Next
                            Return DatenZeileKey
                        End If
                    Next
                End If
            End If
            Return DatenZeileKey
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeileSuchen")
            Return DatenZeileKey
        End Try
    End Function

    ''' <summary>
    ''' Sucht die Datenzeilen in der Tabelle, die den Werten in NichtSchlüsselSpalten
    ''' entsprechen.
    ''' </summary>
    ''' <param name="NichtSchlüsselSpalten">KeyWerte-Variable mit Spalten
    ''' und ihren Vergleichswerten.</param>
    ''' <returns>Die Liste mit den Keywerten der ersten passenden Datenzeile
    ''' als DatenbankSpalten.</returns>
    ''' <remarks></remarks>
    Public Function DatenZeileSuchen(ByVal NichtSchlüsselSpalten As KeyWerte) As List(Of DatenbankSpalte)
        Try
            Return DatenZeileSuchen(NichtSchlüsselSpalten.KeyCollection)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeileSuchen")
            Return New List(Of DatenbankSpalte)
        End Try
    End Function

    ''' <summary>
    ''' Testet ob eine Datenzeile vorhanden ist, die mit den Werten von
    ''' NichtSchlüsselspalten übereinstimmt.
    ''' </summary>
    ''' <param name="NichtSchlüsselSpalten">Object mit Spalten
    ''' und ihren Vergleichswerten, deren Übereinstimmung festgestellt werden soll.</param>
    ''' <returns>True, wenn Zeile vorhanden und sonst False.</returns>
    ''' <remarks></remarks>
    Public Function DatenZeileVorhanden(ByVal NichtSchlüsselSpalten As KeyWerte) As Boolean
        ' An exception here is reported and the function returns False, its default value.
        Try
            If DatenZeileSuchen(NichtSchlüsselSpalten.KeyCollection).Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeileVorhanden")
        End Try
    End Function

    ''' <summary>
    ''' Testet ob eine Datenzeile vorhanden ist, die mit dem Wert von
    ''' NichtSchlüsselspalte übereinstimmt.
    ''' </summary>
    ''' <param name="NichtSchlüsselSpalte">Spalte und Vergleichswert.</param>
    ''' <returns>True, wenn Zeile vorhanden und sonst False.</returns>
    ''' <remarks></remarks>
    Public Function DatenZeileVorhanden(ByVal NichtSchlüsselSpalte As DatenbankSpalte) As Boolean
        Try
            ' Wraps the single column so that both overloads share the list search.
            Dim KeyWerte As New KeyWerte(NichtSchlüsselSpalte)
            If DatenZeileSuchen(KeyWerte).Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeileVorhanden")
        End Try
    End Function

    ''' <summary>
    ''' Gibt das Maximum einer Tabellenspalte über die gesamte Tabelle
    ''' oder über ein Subset aus.
    ''' </summary>
    ''' <param name="SpaltenName">Name der Spalte deren Maximum ermittelt werden
    ''' soll.</param>
    ''' <param name="SubsetSpalten">Spalten und Spaltenwerte zu denen das Maximum
    ''' ermittelt werden soll. Es können bis zu 5 Spalten angegeben werden.</param>
    ''' <param name="AufUngleichPrüfen">Wird True angegeben, dann wird anstelle der
    ''' gleichheits- die Ungleich-Beziehung geprüft.</param>
    ''' <returns>Maximum als Double-Wert</returns>
    ''' <remarks>SubsetSpalten kann den Wert Nothing haben. In diesem Fall wird
    ''' das Maximum der gesamten Spalte bestimmt.</remarks>
    Public Function Maximum( _
                      ByVal SpaltenName As String, _
                      Optional ByVal SubsetSpalten As KeyWerte = Nothing, _
                      Optional ByVal AufUngleichPrüfen As Boolean = False) _
                      As Double
        ' MaxWert starts at 0, so the result is 0 when nothing matches or all matching values are
        ' 0 or below; -1 signals an error. Without a filter every row counts. With a filter, a row
        ' counts only if all one to five columns compare equal or, with AufUngleichPrüfen, all
        ' compare unequal.
        Try
            Dim MaxWert As Double = 0
            Dim Kontrolle As Boolean
            If IsNothing(SubsetSpalten) Then Kontrolle = True
            If DatenSindGeladen Then
                For Each Zeile As DataRow In DatenZeilen()
                    If Not IsNothing(SubsetSpalten) Then
                        Kontrolle = False
                        Try
                            ' More than five filter columns leave Kontrolle False for every row,
                            ' and a comparison that throws is swallowed, so that row is skipped.
                            Select Case SubsetSpalten.Count
                                Case 1
                                    If Not AufUngleichPrüfen Then
                                        If Zeile(SubsetSpalten(0).Name) = _
                                                SubsetSpalten(0).Wert Then
                                            Kontrolle = True
                                        End If
                                    Else
                                        If Zeile(SubsetSpalten(0).Name) <> _
                                                SubsetSpalten(0).Wert Then
                                            Kontrolle = True
                                        End If
                                    End If
                                Case 2
                                    If Not AufUngleichPrüfen Then
                                        If (Zeile(SubsetSpalten(0).Name) = _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) = _
                                               SubsetSpalten(1).Wert Then
                                            Kontrolle = True
                                        End If
                                    Else
                                        If (Zeile(SubsetSpalten(0).Name) <> _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) <> _
                                               SubsetSpalten(1).Wert Then
                                            Kontrolle = True
                                        End If
                                    End If
                                Case 3
                                    If Not AufUngleichPrüfen Then
                                        If (Zeile(SubsetSpalten(0).Name) = _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) = _
                                               SubsetSpalten(1).Wert And _
                                               Zeile(SubsetSpalten(2).Name) = _
                                               SubsetSpalten(2).Wert Then
                                            Kontrolle = True
                                        End If
                                    Else
                                        If (Zeile(SubsetSpalten(0).Name) <> _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) <> _
                                               SubsetSpalten(1).Wert And _
                                               Zeile(SubsetSpalten(2).Name) <> _
                                               SubsetSpalten(2).Wert Then
                                            Kontrolle = True
                                        End If
                                    End If
                                Case 4
                                    If Not AufUngleichPrüfen Then
                                        If (Zeile(SubsetSpalten(0).Name) = _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) = _
                                               SubsetSpalten(1).Wert And _
                                               Zeile(SubsetSpalten(2).Name) = _
                                               SubsetSpalten(2).Wert And _
                                               Zeile(SubsetSpalten(3).Name) = _
                                               SubsetSpalten(3).Wert Then
                                            Kontrolle = True
                                        End If
                                    Else
                                        If (Zeile(SubsetSpalten(0).Name) <> _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) <> _
                                               SubsetSpalten(1).Wert And _
                                               Zeile(SubsetSpalten(2).Name) <> _
                                               SubsetSpalten(2).Wert And _
                                               Zeile(SubsetSpalten(3).Name) <> _
                                               SubsetSpalten(3).Wert Then
                                            Kontrolle = True
                                        End If
                                    End If
                                Case 5
                                    If Not AufUngleichPrüfen Then
                                        If (Zeile(SubsetSpalten(0).Name) = _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) = _
                                               SubsetSpalten(1).Wert And _
                                               Zeile(SubsetSpalten(2).Name) = _
                                               SubsetSpalten(2).Wert And _
                                               Zeile(SubsetSpalten(3).Name) = _
                                               SubsetSpalten(3).Wert And _
                                               Zeile(SubsetSpalten(4).Name) = _
                                               SubsetSpalten(4).Wert Then
                                            Kontrolle = True
                                        End If
                                    Else
                                        If (Zeile(SubsetSpalten(0).Name) <> _
                                               SubsetSpalten(0).Wert) And _
                                               Zeile(SubsetSpalten(1).Name) <> _
                                               SubsetSpalten(1).Wert And _
                                               Zeile(SubsetSpalten(2).Name) <> _
                                               SubsetSpalten(2).Wert And _
                                               Zeile(SubsetSpalten(3).Name) <> _
                                               SubsetSpalten(3).Wert And _
                                               Zeile(SubsetSpalten(4).Name) <> _
                                               SubsetSpalten(4).Wert Then
                                            Kontrolle = True
                                        End If
                                    End If
                            End Select
                        Catch ex As Exception
                        End Try
                    End If
                    ' Example: rows holding 3, 9 and 4, of which only 3 and 4 pass the filter,
                    ' give 4.
                    If Kontrolle And Zeile(SpaltenName) > MaxWert Then
                        MaxWert = Zeile(SpaltenName)
                    End If
                Next
            End If
            Return MaxWert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "DatenZeileSuchen")
            Return -1
        End Try
    End Function
#End Region

#Region " Festlegen der Daten der Tabelle des Datenbankobjektes: Datenfilter"

    ''' <summary>
    ''' Ändert die Datenbankdaten durch eine WhereBedingung.
    ''' </summary>
    ''' <param name="Bedingung">Whereklausel für die Definition der anzuzeigenden Daten. </param>
    ''' <param name="OrderBy">Sortierkriterien</param>
    ''' <remarks></remarks>
    Public Sub SetWhereBedingung(ByVal Bedingung As String, _
                                 Optional ByVal OrderBy As String = "")
        Try
            ' The view condition is cleared first, so after this call both queries filter with
            ' Bedingung; the reload is sorted by OrderBy.
            _WhereBedingungView = ""
            _WhereBedingung = Bedingung
            DatenLesen(OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SetWhereBedingung")
        End Try
    End Sub


    ''' <summary>
    ''' Setzt die Where-Bedingung
    ''' </summary>
    ''' <param name="KeyWert">Darzustellenden Datum(Enthält Keyname
    ''' und Keywert des gewünschten Datums).</param>
    ''' <param name="OrderBy">Sortierkriterien</param>
    ''' <remarks></remarks>
    Public Sub SetWhereBedingung(ByVal KeyWert As DatenbankSpalte, _
                                 Optional ByVal OrderBy As String = "")
        ' Builds a one-entry KeyWerte and continues through the KeyWerte overload, which hands its
        ' list to the list overload.
        SetWhereBedingung(New KeyWerte(KeyWert), OrderBy)
    End Sub

    ''' <summary>
    ''' Setzt die Where-Bedingung und liest die Tabelle anhand dieser Bedingung
    ''' neu ein.
    ''' </summary>
    ''' <param name="KeyWerte">Darzustellenden Daten, enthält die
    ''' Keynamen und Keywerte der gewünschten Daten.</param>
    ''' <remarks>Wenn Nothing übergeben wird, wird nichts getan.</remarks>
    Public Sub SetWhereBedingung( _
                  ByVal KeyWerte As List(Of DatenbankSpalte), _
                  Optional ByVal OrderBy As String = "")
        ' Nothing leaves the condition and the data unchanged.
        If IsNothing(KeyWerte) Then Exit Sub
        Dim Bedingung As String
        Try
            For Each Spalte As DatenbankSpalte In KeyWerte
                ' Each entry becomes Table.Name (or just Name) followed by IS NULL when Wert is
                ' the text NULL, by IN (Wert) when Werteliste is set, or else by
                ' VergleichsOperator and the formatted value. Entries are joined with AND. With an
                ' operator of " = ", entries Id (VarNumeric, 5) and Ort (NULL) give Id = 5 AND Ort
                ' IS NULL.
                If Not Spalte.TabellenName = "" Then
                    Bedingung = Spalte.TabellenName & "." & Spalte.Name
                Else
                    Bedingung = Spalte.Name
                End If
                If Spalte.Wert = "NULL" Then
                    Bedingung &= " IS NULL "
                ElseIf Spalte.Werteliste Then
                    Bedingung &= " IN (" & Spalte.Wert & ")"
                Else
                    Bedingung &= Spalte.VergleichsOperator
                    ' After a first load, the value format follows the loaded columns through
                    ' SpaltenWert2; before that it follows the entry's DatenTyp through
                    ' Spaltenwert, since SpaltenWert2 reads DataTable columns.
                    If _DatenSindGeladen Then
                        Bedingung &= SpaltenWert2(Spalte)
                    Else
                        Bedingung &= Spaltenwert(Spalte)
                    End If
                End If
                ' The first entry is recognised by its name and starts the condition; a later
                ' entry with the same name as the first one also starts it over, dropping what was
                ' built before it.
                If Spalte.Name = KeyWerte(0).Name Then
                    _WhereBedingung = Bedingung
                Else
                    _WhereBedingung &= " AND " & Bedingung
                End If
            Next
            ' Unlike the string overload, this path does not clear the view condition, so a view
            ' filter set earlier still applies to the view query.
            DatenLesen(OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SetWhereBedingung")
        End Try
    End Sub

    ''' <summary>
    ''' Setzt die Where-Bedingung und liest die Tabelle anhand dieser Bedingung
    ''' neu ein.
    ''' </summary>
    ''' <param name="KeyWerte">Darzustellenden Daten, enthält die
    ''' Keynamen und Keywerte der gewünschten Daten.</param>
    ''' <remarks></remarks>
    Public Sub SetWhereBedingung(ByVal KeyWerte As KeyWerte, _
                                 Optional ByVal OrderBy As String = "")
        Try
            If IsNothing(KeyWerte) Then
                Exit Sub
            End If
            SetWhereBedingung(KeyWerte.KeyCollection, OrderBy)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SetWhereBedingung")
        End Try
    End Sub

    ''' <summary>
    ''' Setzt die View-Bedingung und liest die Tabelle neu.
    ''' </summary>
    ''' <param name="Bedingung">String mit SQL-Where-Bedingung.</param>
    ''' <remarks></remarks>
    Public Sub SetWhereBedingungView(ByVal Bedingung As String, _
                                 Optional ByVal OrderByFürView As String = "")
        ' The order argument reaches DatenLesen as OrderBy and is copied to the view order there.
        ' The table query gets no ORDER BY while the view condition is non-empty.
        _WhereBedingungView = Bedingung
        DatenLesen(OrderByFürView)
    End Sub

    ''' <summary>
    ''' Setzt die View-Bedingung anhand eines Keywertes und liest die Tabelle neu.
    ''' </summary>
    ''' <param name="KeyWert">Darzustellenden Datum(Enthält Keyname
    ''' und Keywert des gewünschten Datums).</param>
    ''' <remarks></remarks>
    Public Sub SetWhereBedingungView(ByVal KeyWert As DatenbankSpalte, _
                                 Optional ByVal OrderBy As String = "")
        Dim KeyWerte As New KeyWerte(KeyWert)
        SetWhereBedingungView(KeyWerte, OrderBy)
    End Sub

    ''' <summary>
    ''' Setzt die WhereBedingung für die Darstellung von Lookup-Tabellen
    ''' und liest die Daten anhand der View-Bedingung.
    ''' </summary>
    ''' <param name="KeyWerte">Darzustellenden Daten, enthält die
    ''' Keynamen und Keywerte der gewünschten Daten.</param>
    ''' <remarks>Wenn Nothing übergeben wird, wird nichts getan.</remarks>
    Public Sub SetWhereBedingungView(ByVal KeyWerte As KeyWerte, _
                                     Optional ByVal OrderByFürView As String = "")
        If IsNothing(KeyWerte) Then Exit Sub
        Dim Bedingung As String
        Try
            ' Same construction as the list overload of SetWhereBedingung, but the result goes to
            ' _WhereBedingungView and the table condition stays as it was.
            Bedingung = ""
            For Each Spalte As DatenbankSpalte In KeyWerte.KeyCollection
                If Not Spalte.TabellenName = "" Then
                    Bedingung = Spalte.TabellenName & "." & Spalte.Name
                Else
                    Bedingung = Spalte.Name
                End If
                If Spalte.Wert = "NULL" Then
                    Bedingung &= " IS NULL "
                ElseIf Spalte.Werteliste Then
                    Bedingung &= " IN (" & Spalte.Wert & ")"
                Else
                    Bedingung &= Spalte.VergleichsOperator
                    If _DatenSindGeladen Then
                        Bedingung &= SpaltenWert2(Spalte)
                    Else
                        Bedingung &= Spaltenwert(Spalte)
                    End If
                End If
                If Spalte.Name = KeyWerte(0).Name Then
                    _WhereBedingungView = Bedingung
                Else
                    _WhereBedingungView &= " AND " & Bedingung
                End If
            Next
            DatenLesen(OrderByFürView)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "SetWhereBedingungView")
        End Try
    End Sub

    ''' <summary>
    ''' Sortiert die Tabelle anhand der vorhandenen WhereBedingung.
    ''' </summary>
    ''' <param name="OrderBy">Sortierkriterien</param>
    ''' <remarks></remarks>
    Public Sub Sortieren(ByVal OrderBy As String, _
                         Optional ByVal OrderByFürView As String = "")
        ' Reloads with the current conditions and the new sort order; an empty OrderByFürView
        ' falls back to OrderBy inside DatenLesen.
        Try
            DatenLesen(OrderBy, OrderByFürView)
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "Sortieren")
        End Try
    End Sub

#End Region

#Region " Verwenden der Datenbank im Programm "

    ''' <summary>
    ''' Legt eine neue Datenzeile für die Tabelle an.
    ''' </summary>
    ''' <returns>Neue Datenzeile in der Tabelle "Tabellenname" 
    ''' der Klasse Datenbankdaten.</returns>
    ''' <remarks></remarks>
    Public Function NeuerDatensatz() As DataRow
        Try
            ' NewRow creates a row with the table's columns that is not yet part of the table,
            ' ready to fill and pass to DatensatzEinfügen.
            If DatenSindGeladen Then
                Return _dtDaten.NewRow
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "NeuerDatensatz")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Löscht den Inhalt einer Tabelle des Objekts Datenbankdaten.
    ''' </summary>
    ''' <param name="MitFehlerMeldungFallsNichtErfolgreich">Wenn True angegeben
    ''' wird, wird bei einem Fehler eine Meldung mittels
    ''' Methode ExecuteStatement ausgegeben.</param>
    ''' <returns>True, wenn die Tabelle geleert wurde, ungleich True bei einem
    ''' Fehler</returns>
    ''' <remarks></remarks>
    Public Overridable Function Leeren(Optional ByVal MitFehlerMeldungFallsNichtErfolgreich As Boolean = True) _
                                    As Boolean
        Try
            Dim GelöscheAlleDatensätze As Boolean
            ' Deletes all rows of the table in the database, with no WHERE condition, and reloads
            ' on success. Unlike the delete methods, it raises no event and stores no count. On an
            ' exception it returns False, the function's default value.
            GelöscheAlleDatensätze = _DB.ExecuteStatement("DELETE FROM " & TabellenName, _
                SQLStatementTyp.Delete, MitFehlerMeldungFallsNichtErfolgreich, False)
            If GelöscheAlleDatensätze Then DatenLesen()
            Return GelöscheAlleDatensätze
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "Leeren")
        End Try
    End Function

    ''' <summary>
    ''' Zeigt an, ob zu einem Datensatz in der eigenen Tabelle eine oder mehrere
    ''' Datensatzzeilen in einer anderen Tabelle (AbhängigeTabelle) vorhanden sind, die
    ''' mit den Keywerten des Datensatzes übereinstimmen.
    ''' </summary>
    ''' <param name="Datensatz">Datensatz, dessen Keywerte auf Abhängigkeit geprüft werden.
    ''' Feldname im Datensatz muß den Keynamen entsprechen.</param>
    ''' <param name="AbhängigeTabelle">Name der Tabelle, bei der geprüft wird, ob ein
    ''' Fremdschlüssel zum übergebenen Datensatz besteht.</param>
    ''' <param name="AlternativerKeywertName">Spaltenname in der abhängigen Tabelle,
    ''' wenn er vom Keynamen abweicht.</param>
    ''' <returns>True, wenn ein Datensatz in der abhängigen Tabelle vorhanden ist,
    ''' sonst False.</returns>
    ''' <remarks></remarks>
    Public Function AbhängigDatensätzeVorhanden(
                        ByVal Datensatz As Object, _
                        ByVal AbhängigeTabelle As String, _
                        Optional ByVal AlternativerKeywertName As String = "") _
                        As Boolean
        Try
            ' Loads the whole dependent table through Globales.Datenbank, then searches it in
            ' memory for a row whose columns carry this record's key values.
            Dim AbhängigeDaten As New DatenbankDaten(AbhängigeTabelle)
            If Me.GetType.ToString = "Basisklassen.LookupTable" Then
                ' A LookupTable instance copies its key values into a new KeyWerte of text columns
                ' before renaming them, so the shared _KeyWerte keeps its own names. Only the
                ' first entry is renamed to AlternativerKeywertName; without it, each entry takes
                ' the name the lookup's indexer gives for its position.
                Dim KeyWerte As New KeyWerte
                For Each Sp As DatenbankSpalte In Me.AktuelleKeywerte(Datensatz).KeyCollection
                    KeyWerte.Add(New DatenbankSpalte(Sp.Name, Sp.Wert, DbType.String, ""))
                Next
                Dim Tabelle As LookupTable = Me
                If Not AlternativerKeywertName = "" Then
                    KeyWerte(0).Name = AlternativerKeywertName
                Else
                    For ix As Integer = 0 To KeyWerte.KeyCollection.Count - 1
                        KeyWerte(ix).Name = Tabelle(ix)
                    Next
                End If
                If AbhängigeDaten.DatenZeileVorhanden(KeyWerte) Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' Other instances pass the shared _KeyWerte directly, so the dependent table must
                ' use the same key column names as this table.
                If AbhängigeDaten.DatenZeileVorhanden(Me.AktuelleKeywerte(Datensatz)) Then
                    Return True
                Else
                    Return False
                End If
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "Leeren")
            Return False
        End Try
    End Function

    Private Function AktuelleKeywerte(ByVal Datensatz As Object) As KeyWerte
        ' Fills the shared _KeyWerte with Datensatz's key cells as text, read by name through late
        ' binding, and returns that same object.
        Try
            For Each Spalte As DatenbankSpalte In _KeyWerte.KeyCollection
                Spalte.Wert = Datensatz(Spalte.Name).ToString
            Next
            Return _KeyWerte
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "AktuelleKeywerte")
            Return _KeyWerte
        End Try
    End Function

    ''' <summary>
    ''' Funktion liefert die Keywerte des aktuellen Datensatzes (AktuellerDatensatz) zurück.
    ''' </summary>
    ''' <returns>KeyWerte des zurzeit angezeigten Datensatzes.</returns>
    ''' <remarks></remarks>
    Public Function AktuelleKeywerte() As KeyWerte
        Try
            ' Reads from AktuellerDatensatz. When it is Nothing or deleted, a message is shown and
            ' _KeyWerte comes back with the values from the previous call.
            If IsNothing(AktuellerDatensatz) Then
                FehlermeldungIntern("Variable Aktueller Datensatz ist nicht belegt (Nothing).", _
                                    "Datenbankdaten", "AktuelleKeywerte")
                Return _KeyWerte
            End If
            If AktuellerDatensatz.RowState = DataRowState.Deleted Then
                FehlermeldungIntern("RowState=Deleted", "DatenbankDaten", _
                                    "AktuelleKeywerte")
                Return _KeyWerte
            End If
            For Each Spalte As DatenbankSpalte In _KeyWerte.KeyCollection
                Spalte.Wert = _AktuellerDatensatz(Spalte.Name).ToString
            Next
            Return _KeyWerte
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "AktuelleKeywerte")
            Return _KeyWerte
        End Try
    End Function

    ''' <summary>
    ''' Baut eine Werteliste für die übergebene Spalte und optional für WhereBedingung
    ''' auf. 
    ''' </summary>
    ''' <param name="Spalte">Spalte, für die die Werteliste erstellt werden soll.</param>
    ''' <param name="WhereBedingung">Optionale Filterangabe</param>
    ''' <returns>String mit einer Werteliste. Die Einträge sind mit Komma getrennt. Bei 
    ''' Textspalten ist jedes Listenelement in Hochkommata eingeschlossen.</returns>
    ''' <remarks></remarks>
    Public Function WerteListe(ByVal Spalte As DatenbankSpalte, _
                               Optional ByVal WhereBedingung As DatenbankSpalte = Nothing) As String
        ' For text columns, each entry is wrapped in single quotes, ready for an IN list in
        ' SetWhereBedingung, e.g. a, b becomes 'a' ,'b'. An empty list stays empty.
        If Spalte.DatenTyp = DbType.String Then
            Dim Ergebnis As String = WerteListe(Spalte.Name, WhereBedingung)
            If Not Ergebnis = "" Then
                Ergebnis = "'" & Ergebnis.Replace(", ", "' ,'") & "'"
            End If
            Return Ergebnis
        Else
            Return WerteListe(Spalte.Name, WhereBedingung)
        End If
    End Function

    Public Function WerteListe(ByVal Spalte As String, _
                               Optional ByVal WhereBedingung As DatenbankSpalte = Nothing) As String
        ' Reads from the view when lookup tables exist, so Spalte may be a view alias such as
        ' Ort_Name. With a filter, rows are compared as text against its Wert.
        If Not DatenSindGeladen Then Return ""
        Try
            Dim Elemente As New Aufzählung(", ")
            Dim Tabelle As DataTable
            If HasLookupTables Then
                Tabelle = _dtDatenView
            Else
                Tabelle = _dtDaten
            End If

            If IsNothing(WhereBedingung) Then
                For Each Datenreihe As DataRow In Tabelle.Rows
                    Elemente.Hinzufügen(Datenreihe(Spalte).ToString)
                Next
            Else
                For Each Datenreihe As DataRow In Tabelle.Rows
                    If Datenreihe(WhereBedingung.Name).ToString = WhereBedingung.Wert Then
                        Elemente.Hinzufügen(Datenreihe(Spalte).ToString)
                    End If
                Next
            End If
            Return Elemente.Wert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "WerteListe")
            Return ""
        End Try
    End Function

    Public Function WerteListe(ByVal Spalte As String, _
                               ByVal WhereBedingung As KeyWerte) As String
        If Not DatenSindGeladen Then Return ""
        Try
            Dim Elemente As New Aufzählung(", ")
            Dim Tabelle As DataTable
            If HasLookupTables Then
                Tabelle = _dtDatenView
            Else
                Tabelle = _dtDaten
            End If

            ' Every filter column must equal the row's text value, and the inner loop stops at the
            ' first mismatch. With an empty filter, Treffer stays False and no row is added.
            Dim Treffer As Boolean = False
            For Each Datenreihe As DataRow In Tabelle.Rows
                For Each Feld As DatenbankSpalte In WhereBedingung.KeyCollection
                    If Datenreihe(Feld.Name).ToString = Feld.Wert Then
                        Treffer = True
                    Else
                        Treffer = False
                        Exit For
                    End If
                Next
                If Treffer Then
                    Elemente.Hinzufügen(Datenreihe(Spalte).ToString)
                End If
            Next
            Return Elemente.Wert
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "WerteListe")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Zeigt die Spaltennamen von Tabelle und View in einer MessageBox an.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AlleSpaltenNamenAnzeigen()
        ' Without lookup tables the view list stays empty, and only the table's names are shown.
        Dim Spaltennamen As New Aufzählung(", ")
        Dim SpaltennamenView As New Aufzählung(", ")
        Try
            For Each DC As DataColumn In _dtDaten.Columns
                Spaltennamen.Hinzufügen(DC.ColumnName)
            Next
            If HasLookupTables Then
                For Each DCV As DataColumn In _dtDatenView.Columns
                    SpaltennamenView.Hinzufügen(DCV.ColumnName)
                Next
            End If

            MsgBox("Spalten-Namen Tabelle: " & vbNewLine & _
                   Spaltennamen.Wert & vbNewLine & vbNewLine & _
                   "Spalten-Namen View: " & vbNewLine & _
                   SpaltennamenView.Wert)
        Catch ex As Exception
            Fehlermeldung(ex, "Datenbankdaten", "AlleSpaltenNamenAnzeigen")
        End Try
    End Sub
    ''' <summary>
    ''' Eliminiert Duplikate im Tabelleninhalt. Die Logik ist wie folgt aufgebaut:
    ''' Es werden die in der Spalte enthaltenen Werte in Reihenfolge ausgelesen und
    ''' durch Kommata getrennt aneinander gehängt. Für die einzelnen Werte wird ihre Position
    ''' in Bezug auf diesen String ermittelt. Ist der Wert danach noch einmal enthalten,
    ''' wird die Zeile gelöscht.
    ''' </summary>
    ''' <param name="Spalte">Spalte, in der alle Duplikate eliminiert werden sollen.</param>
    ''' <remarks></remarks>
    Public Sub MehrfacheZeilenEliminieren(ByVal Spalte As String)
        ' Keeps the last occurrence of each value and removes the earlier ones, in memory only; no
        ' DELETE reaches the database. Trace for A, B, A: the list is ", A, B, A,". Row 1 removes
        ' ", A", leaves ", B, A," which still contains ", A,", so row 1 goes. Row 2 leaves ", A,"
        ' and stays. Row 3 leaves "," and stays.
        Try
            Dim ix As Short

            ' The list comes from WerteListe, which reads view rows when lookup tables exist,
            ' while the rows removed below belong to the table.
            Dim Duplikate As String = ", " & WerteListe(Spalte) & ","
            ' Select() returns the rows as an array, so removing rows from the table inside the
            ' loop does not disturb the iteration.
            For Each Zeile As DataRow In _dtDaten.Select()
                Dim Suchwert As String = ", " & Zeile(Spalte) & ","
                ix = Duplikate.IndexOf(Suchwert)
                ' Length - 1 removes the leading ", " and the value but keeps the trailing comma,
                ' which becomes the leading comma of the next entry.
                If ix > -1 Then Duplikate = Duplikate.Remove(ix, Suchwert.Length - 1)
                If Duplikate.Contains(Suchwert) Then
                    _dtDaten.Rows.Remove(Zeile)
                End If
            Next
        Catch ex As Exception
            Fehlermeldung(ex, "DatenbankDaten", "MehrfacheZeilenEliminieren")
        End Try
    End Sub

    ''' <summary>
    ''' Zeigt den Tabelleninhalt in einem Datenfenster an.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TestAusgabe()
        ' Opens a read-only window on this object, showing every table column as a 100-wide text
        ' box with horizontal scrolling.
        Dim Datenfenster As New DatenFensterNurTabelle(Me, "Testausgabe", Globales.EditModus.NurLesen, True)
        For Each DC As DataColumn In DataTable.Columns
            Datenfenster.SichtbareSpalten.Add(DC.ColumnName, DC.ColumnName, 100, True, "TextBox")
        Next
        Datenfenster.dgvDaten.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        Datenfenster.dgvDaten.ScrollBars = ScrollBars.Horizontal
        Datenfenster.FensterAnzeigen(100, 100)
    End Sub

#End Region

End Class
