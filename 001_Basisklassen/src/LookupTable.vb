Option Explicit On 
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic


''' <summary>
''' Lookup table on top of DatenbankDaten. It holds the foreign-key column names in the main table,
''' the join type and the table name used in joins. Every constructor fills _FremdSchlüsselSpalten
''' and ForeignKeySpaltenAnzahl together, from either an explicit column list or the lookup's own
''' primary-key columns.
''' </summary>
Public Class LookupTable
    Inherits DatenbankDaten


    ''' <summary>
    ''' A public field that is not derived from the array. Every constructor sets it to the length
    ''' of _FremdSchlüsselSpalten and nothing else here updates it, so code that assigns it directly
    ''' must keep it equal to ForeignKeys.Length.
    ''' </summary>
    Public ForeignKeySpaltenAnzahl As Integer
    ''' <summary>
    ''' Starts as an empty table and is replaced by a full copy each time
    ''' BereitsZugeordneteElementeEntfernen runs.
    ''' </summary>
    Private _OriginalDaten As New DataTable

#Region " Properties "
    ''' <summary>
    ''' fremdschlüsselspalten in der Haupttabelle
    ''' </summary>
    ''' <remarks></remarks>
    Private _FremdSchlüsselSpalten() As String
    ''' <summary>
    ''' liegt eine Abfrage zugrunde?
    ''' </summary>
    ''' <remarks></remarks>
    Private _IstAbfrage As Boolean = False
    ''' <summary>
    ''' Constructors set this field to the Tabelle argument without renaming DataTable. Only the
    ''' property setter also changes DataTable.TableName.
    ''' </summary>
    Private _TabellennameInJoins As String
    ''' <summary>
    ''' Stored with a space on each side so it can be placed between two SQL fragments without
    ''' adding spacing.
    ''' </summary>
    Private _JoinTyp As String = " LEFT JOIN "
    Private _WirdAnDatenFensterÜbergeben As Boolean
    ''' <summary>
    ''' liegt eine Abfrage zugrunde?
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IstAbfrage() As Boolean
        Get
            Return _IstAbfrage
        End Get
        Set(ByVal Value As Boolean)
            _IstAbfrage = Value
        End Set
    End Property
    ''' <summary>
    ''' array mit den verwendeten Fremd-Schlüsselspalten
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property ForeignKeys() As String()
        Get
            ' Returns the internal array itself, not a copy, so writing an element through it
            ' changes this instance's foreign-key columns.
            Return _FremdSchlüsselSpalten
        End Get
    End Property
    ''' <summary>
    ''' Eine bestimmte Fremdschlüsselspalte
    ''' </summary>
    ''' <value>der Index der spalte</value>
    ''' <returns>der Spaltenname der gewünschten spalte</returns>
    ''' <remarks></remarks>
    Default Public Property ForeignKey(ByVal i As Integer) As String
        Get
            ' i must lie in 0 .. ForeignKeySpaltenAnzahl - 1. Any other index throws
            ' IndexOutOfRangeException.
            Return _FremdSchlüsselSpalten(i)
        End Get
        Set(ByVal Value As String)
            ' Replaces a name in place. The array is never grown, so a new column cannot be added
            ' this way.
            _FremdSchlüsselSpalten(i) = Value
        End Set
    End Property
    ''' <summary>
    ''' Gibt die verwendete Tabellenabkürzung in den Joins an.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TabellennameInJoins() As String
        Get
            Return _TabellennameInJoins
        End Get
        Set(ByVal Value As String)
            ' The field is updated before DataTable is renamed. If the rename throws, the field
            ' already holds the new value.
            _TabellennameInJoins = Value
            ' Renames the underlying DataTable too. Inside a DataSet that already has a table of
            ' this name, ADO.NET throws DuplicateNameException.
            DataTable.TableName = _TabellennameInJoins
        End Set
    End Property
    ''' <summary>
    ''' Gibt an, wie LookupTabelle in die Hauptabfrage gejoint wird.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property JoinTyp() As String
        Get
            Return _JoinTyp
        End Get
        Set(ByVal Value As String)
            ' Pads the value with one space on each side, so "INNER JOIN" is stored as " INNER
            ' JOIN ". A value that already has spaces gets them doubled, and Nothing becomes two
            ' spaces.
            _JoinTyp = " " & Value & " "
        End Set
    End Property
    ''' <summary>
    ''' Geben Sie hier an, on das Datenfenster die Datentabelle zur Verfügung gestellt bekommt.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WirdAnDatenFensterÜbergeben() As Boolean
        Get
            Return _WirdAnDatenFensterÜbergeben
        End Get
        Set(ByVal Value As Boolean)
            _WirdAnDatenFensterÜbergeben = Value
        End Set
    End Property

#End Region
#Region " New-Prozeduren "
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' </summary>
    ''' <param name="Datenbank"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Datenbank As DBVerbindung, _
                   ByVal Tabelle As String)
        MyBase.New(Tabelle, Datenbank, False)
        ' Primärschlüssel is read only after MyBase.New has returned, so the defaults follow the
        ' key columns as the base class left them. With no key columns, ReDim to -1 gives an empty
        ' array and a count of zero.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        ' Without an explicit column list, the foreign-key names are the lookup's own primary-key
        ' names, in the order Primärschlüssel enumerates them.
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt muss vor der DBAbfrage die Funktion BefehlGenerieren aufgerufen werden.
    ''' </summary>
    ''' <param name="Datenbank"></param>
    ''' <param name="KeyWerteWhereBedingung"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Datenbank As DBVerbindung, _
                   ByVal Tabelle As String, _
                   ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(Tabelle, Datenbank, KeyWerteWhereBedingung, "")

        ' Same defaulting as the other overloads: one foreign-key column for each primary-key
        ' column.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="LookupTabelle"></param>
    ''' <param name="Datenbank"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal LookupTabelle As LookupTable)
        MyBase.New(Tabelle, Datenbank, LookupTabelle, False)

        ' The LookupTabelle argument goes only to the base class. This instance's foreign keys
        ' still come from its own primary key, not from LookupTabelle.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="Datenbank"></param>
    ''' <param name="LookupTabelle"></param>
    ''' <param name="KeyWerteWhereBedingung"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                    ByVal Datenbank As DBVerbindung, _
                    ByVal LookupTabelle As LookupTable, _
                    ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(Tabelle, Datenbank, LookupTabelle, KeyWerteWhereBedingung, "")

        ' Defaults from this table's own primary key, as in the overload without KeyWerte.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="Datenbank"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
               ByVal Datenbank As DBVerbindung, _
               ByVal LookupTabelle As LookupTable, _
               ByVal ForeignKeySpalte As String)
        MyBase.New(Tabelle, Datenbank, LookupTabelle, False)

        ' An explicit single column replaces the primary-key default even when the primary key has
        ' several columns. The count is then fixed at 1.
        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="Datenbank"></param>
    ''' <param name="LookupTabellen"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
              ByVal Datenbank As DBVerbindung, _
              ByVal LookupTabellen As List(Of LookupTable))
        MyBase.New(Tabelle, Datenbank, LookupTabellen, False)
        ' The list of lookup tables goes only to the base class. The foreign keys default to this
        ' table's primary key.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="Datenbank"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Datenbank As DBVerbindung, _
                   ByVal Tabelle As String, _
                   ByVal ForeignKeySpalte As String)
        MyBase.New(Tabelle, Datenbank, False)

        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' Allerdings muss der Parameter Datenbank, vor dem Ausführen des Befehls gesetzt sein.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String)
        MyBase.New(Tabelle)

        ' Built without a connection. The key defaulting depends only on what MyBase.New(Tabelle)
        ' leaves in Primärschlüssel.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="LookupTabelle"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                        ByVal LookupTabelle As LookupTable)
        MyBase.New(Tabelle, LookupTabelle, False)
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="LookupTabellen"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                    ByVal LookupTabellen As List(Of LookupTable))
        MyBase.New(Tabelle, LookupTabellen, False)
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' Allerdings muss der Parameter Datenbank, vor dem Ausführen des Befehls gesetzt sein.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                   ByVal ForeignKeySpalte As String)
        MyBase.New(Tabelle)

        ' A single explicit column with no connection. The count is always 1 here.
        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub

    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="LookupTabelle"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                       ByVal ForeignKeySpalte As String, _
                       ByVal LookupTabelle As LookupTable)
        ' The parameter order Tabelle, ForeignKeySpalte, LookupTabelle is what separates this
        ' overload from the one taking Datenbank before LookupTabelle.
        MyBase.New(Tabelle, LookupTabelle, False)

        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <param name="KeyWerteWhereBedingung"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                       ByVal ForeignKeySpalte As String, _
                       ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(Tabelle, KeyWerteWhereBedingung, "")

        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' Allerdings muss der Parameter Datenbank, vor dem Ausführen des Befehls gesetzt sein.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalten"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                   ByVal ForeignKeySpalten() As String)
        MyBase.New(Tabelle)

        ' ForeignKeySpalten must not be Nothing, because Length is read. An empty array gives zero
        ' columns, and duplicate names are kept as given.
        ReDim _FremdSchlüsselSpalten(ForeignKeySpalten.Length - 1)
        Dim I As Short = 0
        For Each FKSpalte As String In ForeignKeySpalten
            _FremdSchlüsselSpalten(I) = FKSpalte
            I += 1S
        Next
        ForeignKeySpaltenAnzahl = ForeignKeySpalten.Length
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalten"></param>
    ''' <param name="KeyWerteWhereBedingung"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Tabelle As String, _
                       ByVal ForeignKeySpalten() As String, _
                       ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(Tabelle, KeyWerteWhereBedingung, "")
        ReDim _FremdSchlüsselSpalten(ForeignKeySpalten.Length - 1)
        ' Copies into a fresh array, so later changes to the caller's array do not reach this
        ' instance.
        ForeignKeySpalten.CopyTo(_FremdSchlüsselSpalten, 0)
        ForeignKeySpaltenAnzahl = ForeignKeySpalten.Length
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Im Gegensatz zum Platzhalter-New, erledigt dieses New die Vor-und Nachbereitungsarbeiten anhand der Übergebenen Daten.
    ''' Anschließend kann direkt eine Tabelle aus der Datenbank abgefragt werden. Mit dem Platzhalter-New, das zuverändern, ist man 
    ''' eher selbst dafür verantwortlich.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Datenbank"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal Tabelle As String)
        MyBase.New(BestehendesDataset, Tabelle, Datenbank, False)

        ' Overloads with BestehendesDataset hand the existing DataSet to the base class.
        ' Foreign-key defaulting works the same as in the other overloads.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Im Gegensatz zum Platzhalter-New, erledigt dieses New die Vor-und Nachbereitungsarbeiten anhand der Übergebenen Daten.
    ''' Anschließend kann direkt eine Tabelle aus der Datenbank abgefragt werden. Mit dem Platzhalter-New, das zuverändern, ist man 
    ''' eher selbst dafür verantwortlich.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Datenbank"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal Tabelle As String, _
                   ByVal ForeignKeySpalte As String)
        MyBase.New(BestehendesDataset, Tabelle, Datenbank, False)
        ' An explicit column overrides the primary-key default, with the existing DataSet kept by
        ' the base class.
        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Im Gegensatz zum Platzhalter-New, erledigt dieses New die Vor-und Nachbereitungsarbeiten anhand der Übergebenen Daten.
    ''' Anschließend kann direkt eine Tabelle aus der Datenbank abgefragt werden. Mit dem Platzhalter-New, das zuverändern, ist man 
    ''' eher selbst dafür verantwortlich.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Tabelle"></param>
    ''' <param name="Datenbank"></param>
    ''' <param name="ForeignKeySpalten"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Datenbank As DBVerbindung, _
                   ByVal Tabelle As String, _
                   ByVal ForeignKeySpalten() As String)
        MyBase.New(BestehendesDataset, Tabelle, Datenbank, False)
        ReDim _FremdSchlüsselSpalten(ForeignKeySpalten.Length - 1)
        ' Copied rather than shared, as in the other array overloads. Nothing here checks the
        ' column names against the table.
        ForeignKeySpalten.CopyTo(_FremdSchlüsselSpalten, 0)
        ForeignKeySpaltenAnzahl = ForeignKeySpalten.Length
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' Allerdings muss der Parameter Datenbank, vor dem Ausführen des Befehls gesetzt sein.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Tabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String)
        MyBase.New(BestehendesDataset, Tabelle, False)

        ' Keys default from the primary key after the base class has attached the existing
        ' DataSet.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Tabelle"></param>
    ''' <param name="LookupTabelle"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal LookupTabelle As LookupTable)
        MyBase.New(BestehendesDataset, Tabelle, LookupTabelle, False)

        ' The LookupTabelle argument does not supply foreign keys. They still come from this
        ' table's own primary key.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Tabelle"></param>
    ''' <param name="LookupTabellen"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
               ByVal Tabelle As String, _
               ByVal LookupTabellen As List(Of LookupTable))
        MyBase.New(BestehendesDataset, Tabelle, LookupTabellen, False)
        ' Same defaulting for the list overload with an existing DataSet.
        ForeignKeySpaltenAnzahl = Primärschlüssel.Count
        ReDim _FremdSchlüsselSpalten(ForeignKeySpaltenAnzahl - 1)
        Dim I As Integer = 0
        For Each Index As String In Primärschlüssel
            _FremdSchlüsselSpalten(I) = Index
            I += 1
        Next
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' Allerdings muss der Parameter Datenbank, vor dem Ausführen des Befehls gesetzt sein.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal ForeignKeySpalte As String)
        MyBase.New(BestehendesDataset, Tabelle, False)
        ' Exactly one foreign-key column, whatever the primary key contains.
        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="BestehendesDataSet"></param>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalte"></param>
    ''' <param name="KeyWerteWhereBedingung"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal ForeignKeySpalte As String, _
                   ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(BestehendesDataset, Tabelle, KeyWerteWhereBedingung, "")
        ' One explicit column, combined with the KeyWerte filter passed to the base class.
        ReDim _FremdSchlüsselSpalten(0)
        _FremdSchlüsselSpalten(0) = ForeignKeySpalte
        ForeignKeySpaltenAnzahl = 1
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' Platzhalter-New-Prozedur. Die Member, die aus der Datenbank abgefragt werden sollen, müssen später 
    ''' gesetzt werden, damit die Ausführung erfolgt, muss vor der DBAbfrage, die Funktion BefehlGenerieren aufgerufen werden.
    ''' Allerdings muss der Parameter Datenbank, vor dem Ausführen des Befehls gesetzt sein.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalten"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
               ByVal Tabelle As String, _
               ByVal ForeignKeySpalten() As String)
        MyBase.New(BestehendesDataset, Tabelle, False)
        ' Copied array, so the count matches the caller's Length at construction time.
        ReDim _FremdSchlüsselSpalten(ForeignKeySpalten.Length - 1)
        ForeignKeySpalten.CopyTo(_FremdSchlüsselSpalten, 0)
        ForeignKeySpaltenAnzahl = ForeignKeySpalten.Length
        _TabellennameInJoins = Tabelle
    End Sub
    ''' <summary>
    ''' In Prozedur befindlichen Platzhalter-New, wird wegen dem LookupTabelle-Parameter durch die Tabelle direkt aus der Datenbank gezogen.
    ''' Werden wieder die Member der Oberklasse DatenbankDaten angegeben, wird die Abfrage auch sofort aus der Datenbank erzeugt
    ''' und ausgeführt. Im Gegensatz dazu, kann man beim Platzhalter-New erst die gewünschten Member selber setzen und 
    ''' führt anschließend, selbständig die DBAbfrage aus.
    ''' </summary>
    ''' <param name="BestehendesDataset"></param>
    ''' <param name="Tabelle"></param>
    ''' <param name="ForeignKeySpalten"></param>
    ''' <param name="KeyWerteWhereBedingung"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BestehendesDataset As DataSet, _
                   ByVal Tabelle As String, _
                   ByVal ForeignKeySpalten() As String, _
                   ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(BestehendesDataset, Tabelle, KeyWerteWhereBedingung, "")
        ' Same copy rule as the other array overloads. ForeignKeySpalten must not be Nothing.
        ReDim _FremdSchlüsselSpalten(ForeignKeySpalten.Length - 1)
        ForeignKeySpalten.CopyTo(_FremdSchlüsselSpalten, 0)
        ForeignKeySpaltenAnzahl = ForeignKeySpalten.Length
        _TabellennameInJoins = Tabelle
    End Sub
#End Region

    ''' <summary>
    ''' Entfernt bereits zugeordnete Einträge, aus der Lookup-Tabelle
    ''' </summary>
    ''' <param name="ZugeordneteDaten"></param>
    ''' <remarks></remarks>
    Public Sub BereitsZugeordneteElementeEntfernen(ByVal ZugeordneteDaten As DatenbankDaten)
        ' Snapshot of the full table, schema and rows, taken before any row is removed. It
        ' replaces the previous snapshot on every call, so only the state before the latest
        ' removal is kept.
        Try
            _OriginalDaten = DataTable.Copy
            ' Sized by this table's primary key. Values are read from ZugeordneteDaten's key
            ' columns at the same positions, so both tables must list their key columns in
            ' matching order, and ZugeordneteDaten needs at least as many. Example: lookup key (A,
            ' B) and assigned key (X, Y) mean the values of X and Y are searched as A and B.
            Dim KeyWerte(Primärschlüssel.Count - 1) As Object
            Dim I As Short
            ' The same KeyWerte array is reused for every row, and every slot is overwritten
            ' before Find. With no rows in ZugeordneteDaten, nothing is removed but the snapshot
            ' is still taken.
            For Each DatenZeile As DataRow In ZugeordneteDaten.DatenZeilen
                For I = 0S To CShort(Primärschlüssel.Count - 1)
                    KeyWerte(I) = DatenZeile(ZugeordneteDaten.Primärschlüssel(CShort(I)))
                Next
                ' Matches on this table's primary-key values. A row with no matching entry gives
                ' Nothing.
                Dim Ergebnis As DataRow = Me.DatenZeilen.Find(KeyWerte)
                ' Each row has its own Try so that one failed Remove does not end the loop.
                ' IndexOutOfRangeException is passed over silently. Any other error is reported,
                ' and the loop continues with the next row.
                Try
                    Me.DatenZeilen.Remove(Ergebnis)
                Catch IndexOutOfRangeExcept As System.IndexOutOfRangeException
                    'Hier nicht den Fehler abfragen, um bei Ausnahmen fortsetzen zu können
                Catch ex As Exception
                    Globales.Fehlermeldung(ex, "LookupTable", "BereitsZugeordneteElementeEntfernen")
                End Try
            Next
        Catch ex As Exception
            ' Reached only for errors outside the inner Try, such as in the copy or while reading
            ' key values. The remaining rows are then not processed, and rows already removed stay
            ' removed.
            Globales.Fehlermeldung(ex, "LookupTable", "BereitsZugeordneteElementeEntfernen")
        End Try
    End Sub
End Class
