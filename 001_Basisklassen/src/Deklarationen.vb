' Declares shared enums and WeitereBindung, which binds a second BindingSource to a DatenbankDaten
' table or view. Callers set DBDaten, Typ and KeyWerte, then call Datenbinden to create the
' source. After that, position changes push the current row into DBDaten, NeuerEintrag starts a
' record, and Speichern writes it through DBDaten. The NeuerDatensatz flag tells Speichern whether
' to insert or update.
Imports System.Windows.Forms

Public Enum ButtonsStatus
    Grundstellung
    DatenSatzGeändert
    NeuerDatensatz
    Fehler
    DatensatzBearbeiten
    NurLeseBerechtigung
    Suchen
    SuchenBeenden
End Enum

Public Enum DatenbankTyp
    SQLServer
    Oracle
    OleDb
    ODBC
    ADO
    ExcelTabelle
    ''' <summary>
    ''' Access has the same value as OleDb, so the two compare equal and a Select Case cannot tell
    ''' them apart.
    ''' </summary>
    Access = OleDb
End Enum

Public Enum DBSpaltenTyp
    Zeichen    'Text
    Memo       'Memo
    Zahl       'Currency, Decimal
    Boolsch
    Counter
    DateTime
    Guid
End Enum

Public Class WeitereBindung
    Protected _Typ As Vorkommen
    Protected WithEvents _bds As BindingSource
    Protected _DBDaten As DatenbankDaten
    Protected _NeuerDatensatz As Boolean = False
    ''' <summary>
    ''' Columns whose Wert Speichern copies into a new row, by Name, before inserting it.
    ''' </summary>
    Protected _Keywerte As New List(Of DatenbankSpalte)
    ''' <summary>
    ''' Only SuspendBinding and ResumeBinding change this flag; nothing else in this class reads it.
    ''' </summary>
    Private _Suspended As Boolean = False

    Public Property Typ() As Vorkommen
        Get
            Return _Typ
        End Get
        Set(ByVal Value As Vorkommen)
            _Typ = Value
        End Set
    End Property

    Public Property bds() As System.Windows.Forms.BindingSource
        Get
            Return _bds
        End Get
        Set(ByVal Value As BindingSource)
            _bds = Value
        End Set
    End Property

    Public Property DBDaten() As DatenbankDaten
        Get
            Return _DBDaten
        End Get
        Set(ByVal Value As DatenbankDaten)
            _DBDaten = Value
        End Set
    End Property

    Public Property NeuerDatensatz() As Boolean
        Get
            Return _NeuerDatensatz
        End Get
        Set(ByVal Value As Boolean)
            _NeuerDatensatz = Value
        End Set
    End Property

    Public Property KeyWerte() As List(Of DatenbankSpalte)
        Get
            Return _Keywerte
        End Get
        Set(ByVal Value As List(Of DatenbankSpalte))
            _Keywerte = Value
        End Set
    End Property

    Public ReadOnly Property Suspended() As Boolean
        Get
            Return _Suspended
        End Get
    End Property

    Public Sub SuspendBinding()
        _Suspended = True
    End Sub

    Public Sub ResumeBinding()
        _Suspended = False
    End Sub

    ''' <summary>
    ''' Replaces bds with a new source. Because _bds is WithEvents, the new source is wired to
    ''' bds_PositionChanged. If creation fails, the error is reported and _bds keeps its previous
    ''' value.
    ''' </summary>
    Public Sub Datenbinden()
        Try
            If _DBDaten.HasLookupTables Then
                _bds = New BindingSource(_DBDaten.Dataset, _DBDaten.ViewName)
            Else
                _bds = New BindingSource(_DBDaten.Dataset, _DBDaten.TabellenName)
            End If
            _bds.RaiseListChangedEvents = True
        Catch ex As Exception
            Fehlermeldung(ex, "ZweiteBindung", "Datenbinden")
        End Try
    End Sub

    Protected Sub bds_PositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _bds.PositionChanged
        Try
            ' Position is -1 when the list is empty, and then Current is no row to cast.
            If _bds.Position <> -1 Then
                Dim datRowView As DataRowView = CType(_bds.Current, DataRowView)
                _DBDaten.AktuellerDatensatz = datRowView.Row
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "ZweiteBindung", "bds_PositionChanged")
        End Try
    End Sub

    Public Sub NeuerEintrag()
        ' Only the binding of type SchlüsselDerErstenBindung adds rows; for the other type the
        ' call does nothing and NeuerDatensatz stays False.
        If _Typ = Vorkommen.SchlüsselDerErstenBindung Then
            _bds.AddNew()
            _NeuerDatensatz = True
        End If
    End Sub
    Public Sub Speichern()
        Try
            Dim Erfolg As Boolean
            If _NeuerDatensatz Then
                ' Key columns are filled from KeyWerte before the insert, overwriting whatever the
                ' row held there.
                For Each K As DatenbankSpalte In _Keywerte
                    _bds.Current(K.Name) = K.Wert
                Next
                Erfolg = _DBDaten.DatensatzEinfügen(_bds.Current, Nothing, False)
                ' The flag is cleared once the insert call returns, whatever Erfolg holds. An
                ' exception skips this line, so the next Speichern tries an insert again.
                _NeuerDatensatz = False
            Else
                Erfolg = _DBDaten.DatensatzAktualisieren(_bds.Current)
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "ZweiteBindung", "Speichern")
        End Try
    End Sub
End Class

Public Enum Vorkommen
    SchlüsselDerErstenBindung
    SchlüsselderZweitenBindung
End Enum
