''' <summary>
''' Describes how one source table is mapped onto one target table. Source tables open through the
''' shared AltDatenDB connection, and target tables open through DatenbankDaten's single-argument
''' constructor. Column pairs are collected in SpaltenZuordnungen as plain, id-based or guid-based
''' entries. A mapping counts as a 1:1 copy only while no pair has been added by hand and
''' NeueSpalten is empty. AltDatenDB must be set and connected before a constructor asks for
''' automatic matching, because the tables are opened and compared right then.
''' </summary>
Public Class TabellenMapping

#Region "Eigenschaften"

    ''' <summary>
    ''' Shared by every instance, so assigning AltDatenDB changes the source connection for all
    ''' mappings created afterwards.
    ''' </summary>
    Private Shared _QuellDatenbank As DBVerbindung

    Private _QuellTabelleName As String
    Private _ZielTabelleName As String
    Private _QuellTabelle As DatenbankDaten
    Private _ZielTabelle As DatenbankDaten

    Private _VorImportLöschen As Boolean = True

    Private _BulkCopy As Boolean
    Private _SpaltenZuordnungen As New List(Of SpaltenMapping)
    Private _NeueSpalten As New List(Of String)
    Private _ZuordnungsSpalte As String = ""
    Private _ZuordnungsSpalteGuid As String = ""

    ''' <summary>
    ''' Both constructors and GleicheSpaltenZuordnen set this to True. Any SpalteZuordnen,
    ''' SpalteAusIdZuordnen or SpalteAusGuidZuordnen call clears it.
    ''' </summary>
    Private _AlleSpalten1zu1Übernehmen As Boolean

    Public Shared Property AltDatenDB() As DBVerbindung
        Get
            Return _QuellDatenbank
        End Get
        Set(ByVal value As DBVerbindung)
            _QuellDatenbank = value
        End Set
    End Property

    Public Property QuellTabelleName() As String
        Get
            Return Me._QuellTabelleName
        End Get
        Set(ByVal Value As String)
            Me._QuellTabelleName = Value
        End Set
    End Property
    Public Property ZielTabelleName() As String
        Get
            Return _ZielTabelleName
        End Get
        Set(ByVal Value As String)
            _ZielTabelleName = Value
        End Set
    End Property
    Public ReadOnly Property QuellTabelle() As DatenbankDaten
        Get
            If IsNothing(_QuellTabelle) Then
                ' Opened lazily on first read with whatever AltDatenDB holds at that moment. Later
                ' changes to AltDatenDB do not reopen it.
                _QuellTabelle = New DatenbankDaten(_QuellTabelleName, _QuellDatenbank, False)
            End If
            Return _QuellTabelle
        End Get
    End Property
    Public ReadOnly Property ZielTabelle() As DatenbankDaten
        Get
            If IsNothing(_ZielTabelle) Then _ZielTabelle = New DatenbankDaten(_ZielTabelleName)
            ' Reapplied on every read, so changing BulkCopy after the table was opened still
            ' reaches it.
            _ZielTabelle.BulkCopy = _BulkCopy
            Return _ZielTabelle
        End Get
    End Property
    Public Property VorImportLöschen() As Boolean
        Get
            Return Me._VorImportLöschen
        End Get
        Set(ByVal Value As Boolean)
            Me._VorImportLöschen = Value
        End Set
    End Property
    Public Property BulkCopy() As Boolean
        Get
            Return _BulkCopy
        End Get
        Set(ByVal Value As Boolean)
            _BulkCopy = Value
        End Set
    End Property
    Public ReadOnly Property SpaltenZuordnungen() As List(Of SpaltenMapping)
        Get
            Return _SpaltenZuordnungen
        End Get
    End Property
    Public ReadOnly Property NeueSpalten() As List(Of String)
        Get
            Return _NeueSpalten
        End Get
    End Property

    Public Property ZuordnungsWerte() As Dictionary(Of Integer, Integer)

    Public Property ZuordnungsWerteGuid() As Dictionary(Of Guid, Integer)

    Public Property IdSpalte() As String
        Get
            Return _ZuordnungsSpalte
        End Get
        Set(ByVal Value As String)
            ' Any assignment, even of the same name, replaces the collected id pairs with an empty
            ' dictionary through the auto-property's backing field.
            _ZuordnungsSpalte = Value
            'Immer alle bisherige Zuordnungen löschen
            _ZuordnungsWerte = New Dictionary(Of Integer, Integer)
        End Set
    End Property
    Public Property GuidSpalte() As String
        Get
            Return _ZuordnungsSpalteGuid
        End Get
        Set(ByVal Value As String)
            ' Any assignment discards the collected guid pairs in the same way as IdSpalte does.
            _ZuordnungsSpalteGuid = Value
            'Immer alle bisherige Zuordnungen löschen
            _ZuordnungsWerteGuid = New Dictionary(Of Guid, Integer)
        End Set
    End Property
    Public ReadOnly Property AlleSpalten1zu1Übernehmen() As Boolean
        Get
            ' NeueSpalte does not touch the flag itself. The first read after a new column was
            ' added clears it for good.
            If _NeueSpalten.Count > 0 Then
                _AlleSpalten1zu1Übernehmen = False
            End If
            Return _AlleSpalten1zu1Übernehmen
        End Get
    End Property

#End Region

#Region "Konstruktoren"

    Public Sub New(ByVal Tabelle As String, Optional ByVal GleicheSpaltenAutomatischZuordnen As Boolean = False)
        _ZielTabelleName = Tabelle
        _QuellTabelleName = Tabelle
        ' Set before automatic matching runs. Its SpalteZuordnen calls clear the flag again, and
        ' GleicheSpaltenZuordnen restores it at the end.
        _AlleSpalten1zu1Übernehmen = True
        If GleicheSpaltenAutomatischZuordnen Then
            GleicheSpaltenZuordnen()
        End If
    End Sub

    Public Sub New(ByVal QuellTabelle As String, ByVal ZielTabelle As String, Optional ByVal GleicheSpaltenAutomatischZuordnen As Boolean = False)
        ' An empty target name falls back to the source name. For example, New("Kunden", "") maps
        ' Kunden onto Kunden. In VB, Nothing also compares equal to "" here.
        If ZielTabelle = "" Then
            _ZielTabelleName = QuellTabelle
        Else
            _ZielTabelleName = ZielTabelle
        End If
        _QuellTabelleName = QuellTabelle
        _AlleSpalten1zu1Übernehmen = True
        If GleicheSpaltenAutomatischZuordnen Then
            GleicheSpaltenZuordnen()
        End If
    End Sub

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Duplicates are checked by source column name only. A second mapping of the same source is
    ''' reported and ignored. Two sources mapping to the same target are not rejected.
    ''' </summary>
    Public Sub SpalteZuordnen(ByVal QuellSpalteName As String, ByVal ZielSpalteName As String, Optional ByVal SpalteKannInQuellDBFehlen As Boolean = False)

        Dim NeueZuordnung As New SpaltenMapping
        NeueZuordnung.ZielSpalteName = ZielSpalteName
        NeueZuordnung.QuellenSpalteName = QuellSpalteName
        NeueZuordnung.IdZuordnung = False
        NeueZuordnung.KannFehlen = SpalteKannInQuellDBFehlen

        'Zuordnung muss noch nicht bestehen.
        For Each Ding As SpaltenMapping In _SpaltenZuordnungen
            If Ding.QuellenSpalteName = QuellSpalteName Then
                FehlermeldungIntern("Spalte " & QuellSpalteName & " ist bereits zugeordnet.", "TabellenMapping", "SpalteZuordnen")
                Exit Sub
            End If
        Next

        _SpaltenZuordnungen.Add(NeueZuordnung)
        _AlleSpalten1zu1Übernehmen = False

    End Sub
    ''' <summary>
    ''' Unlike the plain and guid variants, an existing pair for the same source is upgraded in
    ''' place to an id mapping. It keeps its original target name, and ZielSpalteName is ignored in
    ''' that case.
    ''' </summary>
    Public Sub SpalteAusIdZuordnen(ByVal QuellSpalteName As String, ByVal ZielSpalteName As String, ByVal IdQuellTabelleName As String)

        Dim NeueZuordnung As New SpaltenMapping
        NeueZuordnung.ZielSpalteName = ZielSpalteName
        NeueZuordnung.QuellenSpalteName = QuellSpalteName
        NeueZuordnung.IdZuordnung = True
        NeueZuordnung.ZuordnungsTabelle = IdQuellTabelleName

        'Zuordnung muss noch nicht bestehen.
        For Each Ding As SpaltenMapping In _SpaltenZuordnungen
            If Ding.QuellenSpalteName = QuellSpalteName Then
                _SpaltenZuordnungen(_SpaltenZuordnungen.IndexOf(Ding)).IdZuordnung = True
                _SpaltenZuordnungen(_SpaltenZuordnungen.IndexOf(Ding)).ZuordnungsTabelle = IdQuellTabelleName
                _AlleSpalten1zu1Übernehmen = False
                ' Leaving here keeps NeueZuordnung from being added, so each source column appears
                ' only once in the list.
                Exit Sub
            End If
        Next

        _SpaltenZuordnungen.Add(NeueZuordnung)
        _AlleSpalten1zu1Übernehmen = False

    End Sub
    ''' <summary>
    ''' Rejects a source that is already mapped, just as SpalteZuordnen does. IdZuordnung stays at
    ''' its default.
    ''' </summary>
    Public Sub SpalteAusGuidZuordnen(ByVal QuellSpalteName As String, ByVal ZielSpalteName As String, ByVal GuidQuellTabelleName As String)

        Dim NeueZuordnung As New SpaltenMapping
        NeueZuordnung.ZielSpalteName = ZielSpalteName
        NeueZuordnung.QuellenSpalteName = QuellSpalteName
        NeueZuordnung.GuidZuordnung = True
        NeueZuordnung.ZuordnungsTabelle = GuidQuellTabelleName

        'Zuordnung muss noch nicht bestehen.
        For Each Ding As SpaltenMapping In _SpaltenZuordnungen
            If Ding.QuellenSpalteName = QuellSpalteName Then
                FehlermeldungIntern("Spalte " & QuellSpalteName & " ist bereits zugeordnet.", "TabellenMapping", "SpalteAusGuidZuordnen")
                Exit Sub
            End If
        Next

        _SpaltenZuordnungen.Add(NeueZuordnung)
        _AlleSpalten1zu1Übernehmen = False

    End Sub
    ''' <summary>
    ''' Only records the name; the 1:1 flag reacts on the next read of AlleSpalten1zu1Übernehmen.
    ''' </summary>
    Public Sub NeueSpalte(ByVal NeueSpalte As String)
        NeueSpalten.Add(NeueSpalte)
    End Sub

    Private Function GleicheSpaltenZuordnen() As Boolean
        ' Without a set and connected shared connection, the method reports the problem and
        ' returns before any table or pair is touched.
        If IsNothing(_QuellDatenbank) Then
            Fehlermeldung("Die Quelldatenbank muss zugeordnet sein.", "TabellenMapping", "GleicheSpaltenZuordnen")
            Exit Function
        End If

        If Not _QuellDatenbank.IstVerbunden Then
            Fehlermeldung("Die Quelldatenbank muss verbunden sein.", "TabellenMapping", "GleicheSpaltenZuordnen")
            Exit Function
        End If

        Try
            'Tabellen öffnen.

            _QuellTabelle = New DatenbankDaten(_QuellTabelleName, _QuellDatenbank, False)
            ' Both tables are opened fresh here and cached in the fields, so QuellTabelle and
            ' ZielTabelle later reuse these instances.
            _ZielTabelle = New DatenbankDaten(_ZielTabelleName)

            'Gleiche Spalten einlesen und diese aufzählen.
            For Each SpalteQuell As DataColumn In _QuellTabelle.DataTable.Columns
                ' Only names present in both tables are paired, each with itself. Source columns
                ' Id, Name, Alt and target columns Id, Name yield the pairs Id→Id and Name→Name.
                If _ZielTabelle.DataTable.Columns.Contains(SpalteQuell.ColumnName) Then
                    SpalteZuordnen(SpalteQuell.ColumnName, SpalteQuell.ColumnName)
                End If
            Next
            ' Restored after the loop so that pairs found automatically still count as a 1:1 copy.
            _AlleSpalten1zu1Übernehmen = True
        Catch SqlEx As Exception
            ' If the failure happens after some pairs were added, the flag stays cleared from
            ' those SpalteZuordnen calls.
            Fehlermeldung(SqlEx, "SpaltenMapping", "GleicheSpaltenZuordnen")
        End Try
    End Function

#End Region

End Class
