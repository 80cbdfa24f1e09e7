' Buffers one row of the hierarchical assessment table in shared fields, so the whole program
' works with a single row at a time. Callers set the fields through the properties and call
' SaveNewRow, or set CurrentRowNr and call LoadFromRow, UpdateRowType or DeleteRow, which all
' address the row named by _ZeileNr. SaveNewRow stores the id of the inserted record back in
' _ZeileNr, so later calls act on that new row. The base and user-base row numbers use -1 to mean
' "not set", and the setters keep at most one of them set.
Imports Basisklassen
Imports w = Gefährdungsbeurteilungen.My.Resources.Resources
Public MustInherit Class GefBUZeile

    ''' <summary>
    ''' DB-Nr des Datensatzes in der GefBU-Tabelle
    ''' </summary>
    ''' <remarks>
    ''' Wird erst beim Abspeichern neu vergeben, so dass alle hier enthaltenen Einträge gefüllt sind
    ''' </remarks>
    Protected Shared _ZeileNr As Integer

    Protected Shared _TypNr As ZeilenTyp

    ''' <summary>
    ''' Pairs with _AnwenderStammZeileNr. Assigning a value other than -1 to either one through its
    ''' property resets the other to -1.
    ''' </summary>
    Protected Shared _StammZeileNr As Integer

    Protected Shared _AnwenderStammZeileNr As Integer

    Private Shared _VorgängerZeileNr As Integer

    Protected Shared _PositionInEbene As Integer

    Private Shared _FremdeGefährdungsZeileNr As Integer

    ''' <summary>
    ''' The row is looked up again on each access, so it follows any later change of _ZeileNr.
    ''' </summary>
    Protected Shared ReadOnly Property _DatenZeile As DataRow
        Get
            Return Gefährdungsbeurteilung.Hierarchy.Zeile(_ZeileNr)
        End Get
    End Property

    Friend Shared Property CurrentRowNr As Integer
        Get
            Return _ZeileNr
        End Get
        Set(value As Integer)
            _ZeileNr = value
        End Set
    End Property

    Friend Shared Property RowType As ZeilenTyp
        Get
            Return _TypNr
        End Get
        Set(value As ZeilenTyp)
            _TypNr = value
        End Set
    End Property

    Friend Shared Property BaseRowNr As Integer
        Get
            Return _StammZeileNr
        End Get
        Set(value As Integer)
            _StammZeileNr = value
            ' For example, BaseRowNr = 42 sets UserBaseRowNr to -1, while BaseRowNr = -1 leaves
            ' UserBaseRowNr as it was.
            If value <> -1 Then
                _AnwenderStammZeileNr = -1
            End If
        End Set
    End Property

    Friend Shared Property UserBaseRowNr As Integer
        Get
            Return _AnwenderStammZeileNr
        End Get
        Set(value As Integer)
            _AnwenderStammZeileNr = value
            If value <> -1 Then
                _StammZeileNr = -1
            End If
        End Set
    End Property

    Friend Shared Property GroupNr As Integer
        Get
            Return _VorgängerZeileNr
        End Get
        Set(value As Integer)
            _VorgängerZeileNr = value
        End Set
    End Property

    Friend Shared Property PositionInLevel As Integer
        Get
            Return _PositionInEbene
        End Get
        Set(value As Integer)
            _PositionInEbene = value
        End Set
    End Property

    ''' <summary>
    ''' This property can only be set. SaveNewRow writes the value into the foreign-hazard column of
    ''' the new record.
    ''' </summary>
    Friend Shared WriteOnly Property PendingColumnValue As Integer
        Set(value As Integer)
            _FremdeGefährdungsZeileNr = value
        End Set
    End Property


    ''' <summary>
    ''' Datensatz in die DB schreiben und komplette ID der Zeile merken
    ''' </summary>
    Friend Shared Function SaveNewRow() As Boolean

        Try
            Dim NeueZeile As DataRow
            NeueZeile = Gefährdungsbeurteilung.CurrentRows.NeuerDatensatz()

            With NeueZeile
                .Item(_SpFremdeGefährdungsZeileNr) = _FremdeGefährdungsZeileNr
                ' A column whose number is -1 is not written. LoadFromRow relies on this, because
                ' a null user-base column makes it read the base row number.
                If _StammZeileNr <> -1 Then .Item(_SpStammZeileNr) = _StammZeileNr
                If _AnwenderStammZeileNr <> -1 Then .Item(_SpAnwenderStammZeileNr) = _AnwenderStammZeileNr
                .Item(_SpZeilenTyp) = _TypNr
                .Item(_SpPosInEbene) = _PositionInEbene
                ' Category rows, whether chosen or not, get no predecessor column.
                If _TypNr <> ZeilenTyp.Kategorie And _TypNr <> ZeilenTyp.gewählteKategorie Then .Item(_SpVorgängerZeileNr) = _VorgängerZeileNr
            End With
            ' Only on a successful insert does _ZeileNr take the new id and the function return
            ' True. Otherwise it returns the Boolean default False, and _ZeileNr is unchanged.
            If Gefährdungsbeurteilung.CurrentRows.DatensatzEinfügen(NeueZeile, Nothing, False) Then
                _ZeileNr = Gefährdungsbeurteilung.CurrentRows.LetzteEingefügteId
                Return True
            End If

        Catch ex As Exception
            ' After the error is reported, the function returns False.
            Fehlermeldung(ex, strFehlerUnbekannt, w.DatensatzEinfügen)
        End Try
    End Function

    ''' <summary>
    ''' Datensatz aus der GefBU-Tabelle in den Pufferspeicher laden und Bestandteile des GefBUElements setzen
    ''' </summary>
    Friend Shared Function LoadFromRow() As Boolean
        Try
            ' For example, a null user-base column and a base column holding 17 give _StammZeileNr
            ' = 17 and _AnwenderStammZeileNr = -1.
            If IsDBNull(Gefährdungsbeurteilung.Hierarchy.Zeile(_ZeileNr).Item(_SpAnwenderStammZeileNr)) Then
                _StammZeileNr = Integer.Parse(Gefährdungsbeurteilung.Hierarchy.Zeile(_ZeileNr).Item(_SpStammZeileNr).ToString)
                _AnwenderStammZeileNr = -1
            Else
                _StammZeileNr = -1
                _AnwenderStammZeileNr = Integer.Parse(Gefährdungsbeurteilung.Hierarchy.Zeile(_ZeileNr).Item(_SpAnwenderStammZeileNr).ToString)
            End If

            ' Values are parsed from their text form. A non-numeric value throws, control goes to
            ' Catch, and the function returns False with the fields set so far kept.
            _PositionInEbene = Integer.Parse(Gefährdungsbeurteilung.Hierarchy.Zeile(_ZeileNr).Item(_SpPosInEbene).ToString)

            _VorgängerZeileNr = Integer.Parse(Gefährdungsbeurteilung.Hierarchy.Zeile(_ZeileNr).Item(_SpVorgängerZeileNr).ToString)
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, strFehlerUnbekannt, w.DatensatzLesen)
        End Try
    End Function

    Friend Shared Function UpdateRowType() As Boolean

        Try
            ' Only the row-type column name is passed to the update, so the buffered type is the
            ' only field changed.
            Dim DatZeile As DataRow = Gefährdungsbeurteilung.Hierarchy.DatenZeile(_ZeileNr.ToString)
            Dim neueFelder As New List(Of String)
            neueFelder.Add(_SpZeilenTyp)
            DatZeile.Item(_SpZeilenTyp) = _TypNr
            Return Gefährdungsbeurteilung.Hierarchy.DatensatzAktualisieren(DatZeile, neueFelder)
        Catch ex As Exception
            Fehlermeldung(ex, strFehlerUnbekannt, w.DatensatzAktualisieren)
        End Try

    End Function

    Friend Shared Function DeleteRow() As Boolean

        Try
            Dim Zeile As DataRow = Gefährdungsbeurteilung.Hierarchy.DatenViewZeile(_ZeileNr.ToString)
            ' The delete runs inside a transaction. The function returns True only when both the
            ' delete and the commit succeed.
            Datenbank.BeginTransaction()
            If Gefährdungsbeurteilung.Hierarchy.DatensatzLöschen(Zeile) Then
                If Datenbank.CommitTransaction() Then DeleteRow = True
            End If
        Catch ex As Exception
            Fehlermeldung(ex, strFehlerUnbekannt, w.DatensatzLöschen)
        End Try
    End Function

End Class
