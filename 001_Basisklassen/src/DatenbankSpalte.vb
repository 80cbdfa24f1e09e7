''' <summary>
''' Holds one column's name, its value as text, a DbType, an optional table name and a comparison
''' operator. Each constructor fills a different subset of these fields. The operator stays " = "
''' unless the overload taking VergleichsOperator supplies another. Werteliste turns True only when
''' the column is built from an Aufzählung, whose Wert then becomes the text value.
''' DatenbankSpalteRtf keeps the same text field but stores RTF in it, converting to and from plain
''' text through one RichTextBox.
''' </summary>
Public Class DatenbankSpalte
    Public Name As String
    Public DatenTyp As DbType = DbType.String
    Public TabellenName As String
    Protected _Wert As String
    Friend ReadOnly Property VergleichsOperator() As String
        Get
            Return _VergleichsOperator
        End Get
    End Property
    Private _VergleichsOperator As String = " = "
    Private _Werteliste As Boolean = False
    Public Property Wert() As String
        Get
            Return _Wert
        End Get
        Set(ByVal Value As String)
            _Wert = Value
        End Set
    End Property
    Public ReadOnly Property Werteliste() As Boolean
        Get
            Return _Werteliste
        End Get
    End Property
    Public Sub New()
    End Sub
    Public Sub New(ByVal SpaltenName As String, ByVal SpaltenWert As Object)
        'wg Konstruktor mit Aufzählung as Object
        Name = SpaltenName
        ' The Object parameter is converted implicitly to String on assignment, so a non-string
        ' argument is stored as its string form.
        _Wert = SpaltenWert
        DatenTyp = DbType.String
    End Sub
    Public Sub New(ByVal SpaltenName As String, ByVal SpaltenWert As Object, ByVal Typ As DbType)
        'wg Konstruktor mit Aufzählung as Object
        Name = SpaltenName
        _Wert = SpaltenWert
        DatenTyp = Typ
    End Sub
    Public Sub New(ByVal SpaltenName As String, _
                   Optional ByVal SpaltenWert As String = "", _
                   Optional ByVal Typ As DbType = DbType.String, _
                   Optional ByVal Tabelle As String = "")
        Name = SpaltenName
        _Wert = SpaltenWert
        DatenTyp = Typ
        TabellenName = Tabelle
    End Sub
    Public Sub New(ByVal SpaltenName As String, ByVal SpaltenWert As String, _
           ByVal VergleichsOperator As String, _
           Optional ByVal Typ As DbType = DbType.String, _
           Optional ByVal Tabelle As String = "")
        Name = SpaltenName
        _Wert = SpaltenWert
        DatenTyp = Typ
        TabellenName = Tabelle
        _VergleichsOperator = VergleichsOperator
    End Sub

    Public Sub New(ByVal SpaltenName As String, ByVal SpaltenWert As Aufzählung, Optional ByVal Typ As DbType = DbType.String, Optional ByVal Tabelle As String = "")
        Name = SpaltenName
        ' Only this constructor sets the flag, and Werteliste has no setter, so it stays False for
        ' columns built any other way.
        _Werteliste = True
        _Wert = SpaltenWert.Wert
        DatenTyp = Typ
        TabellenName = Tabelle
    End Sub
End Class

Public Class DatenbankSpalteRtf
    Inherits DatenbankSpalte
    ''' <summary>
    ''' Shared, so every instance converts through the same control, and each get or set overwrites
    ''' its contents.
    ''' </summary>
    Shared HilfsRtf As New RichTextBox()
    Public Sub New(ByVal SpaltenName As String, _
                   Optional ByVal SpaltenWert As String = "", _
                   Optional ByVal Typ As DbType = DbType.String, _
                   Optional ByVal Tabelle As String = "")
        MyBase.New(SpaltenName, SpaltenWert, Typ, Tabelle)
    End Sub

    Public Property RtfWert() As String
        Get
            ' Loads the stored RTF and returns only its plain text, so formatting is dropped on
            ' read.
            HilfsRtf.Rtf = _Wert
            Return (HilfsRtf.Text)
        End Get
        Set(ByVal Value As String)
            ' Assigns plain text and stores the RTF the control generates, so afterwards Wert
            ' returns RTF markup rather than the text passed in.
            HilfsRtf.Text = Value
            _Wert = HilfsRtf.Rtf
        End Set
    End Property
End Class
