''' <summary>
''' Describes one column for an edit screen's grid: the database column, its caption, a relative
''' width and a column type string. The first constructor builds a plain column of type "TextBox".
''' The second builds a lookup column of type "Combobox": it takes its DataSource from the lookup
''' table's DataTable, its ValueMember from that table's first primary key column, and its
''' DisplayMember from the given column, and it binds the ID column through DataPropertyName. The
''' lookup constructor leaves DBSpaltenName as Nothing, and the plain one leaves the lookup fields
''' as Nothing. Position is never set in this class, so it stays 0, and only Format can change after
''' construction.
''' </summary>
Public Class SichtbareGridSpalte
    Private _DBSpaltenName As String
    Private _SpaltenNameAnzeige As String
    Private _Breite As Integer
    Private _Position As Integer
    Private _SpaltenTyp As String

    ' LookupTabellen
    Private _DataSource As DataTable
    Private _DisplayMember As String
    Private _ValueMember As String
    Private _DataPropertyName As String

    Private _Format As GridSpaltenFormat = GridSpaltenFormat.NichtZugeordnet

    ''' <summary>
    ''' Name der Spalte in der Datenbank
    ''' </summary>
    Public ReadOnly Property DBSpaltenName() As String
        Get
            Return _DBSpaltenName
        End Get
    End Property

    Public ReadOnly Property SpaltenNameAnzeige() As String
        Get
            Return _SpaltenNameAnzeige
        End Get
    End Property

    ''' <summary>
    ''' Relative Spaltenbreite
    ''' </summary>
    Public ReadOnly Property Breite() As Integer
        Get
            Return _Breite
        End Get
    End Property

    ''' <summary>
    ''' Absolute Position am Grid
    ''' </summary>
    Public ReadOnly Property Position() As Integer
        Get
            Return _Position
        End Get
    End Property

    Public ReadOnly Property SpaltenTyp() As String
        Get
            Return _SpaltenTyp
        End Get
    End Property

    Public ReadOnly Property DataSource() As DataTable
        Get
            Return _DataSource
        End Get
    End Property

    Public ReadOnly Property DisplayMember() As String
        Get
            Return _DisplayMember
        End Get
    End Property

    Public ReadOnly Property ValueMember() As String
        Get
            Return _ValueMember
        End Get
    End Property

    Public ReadOnly Property DataPropertyName() As String
        Get
            Return _DataPropertyName
        End Get
    End Property

    Public Property Format() As GridSpaltenFormat
        Get
            Return _Format
        End Get
        Set(ByVal Value As GridSpaltenFormat)
            _Format = Value
        End Set
    End Property

    ''' <summary>
    ''' Initialisiert eine neue Instanz. Diese Instanz kann als GridSpalte an einen Bearbeitungsschirm übergeben werden.
    ''' </summary>
    Public Sub New(ByVal DBSpaltenName As String, ByVal SpaltenNameAnzeige As String, ByVal Breite As Integer, Optional ByVal SpaltenTyp As String = "TextBox")
        _DBSpaltenName = DBSpaltenName
        _SpaltenNameAnzeige = SpaltenNameAnzeige
        _Breite = Breite
        _SpaltenTyp = SpaltenTyp
    End Sub

    Public Sub New(ByVal IdSpaltenName As String, ByVal SpaltenNameAnzeige As String, ByVal Breite As Integer, ByRef LookupTabelle As LookupTable, ByVal LookupTableWerteSpalte As String, Optional ByVal SpaltenTyp As String = "Combobox")
        _DataSource = LookupTabelle.DataTable
        _DisplayMember = LookupTableWerteSpalte
        _ValueMember = LookupTabelle.Primärschlüssel(0)
        _DataPropertyName = IdSpaltenName
        _SpaltenTyp = SpaltenTyp
        _Breite = Breite
        _SpaltenNameAnzeige = SpaltenNameAnzeige
    End Sub
End Class
