' Keeps one shared editing context for a row of the hierarchy table in
' ModulEditor.HierarchyDatabase and writes it back by update, insert or delete. Callers set the
' shared properties first and then call one of the three functions. Because every field is Shared,
' all subclasses and callers see the same values. InsertRecord stores the new id as the selected
' id, so a later UpdateCurrent or DeleteRecord acts on the inserted row.
Imports Basisklassen

Friend MustInherit Class ItemBase
    Protected Shared _selectedId As Integer
    Protected Shared _itemType As ZeilenTyp
    Protected Shared _sequence As Integer
    Protected Shared _label As String
    Protected Shared _number As Integer

    ''' <summary>
    ''' The getter looks the row up again on every access, using the selected id as a string, so
    ''' each use in UpdateCurrent is a separate lookup.
    ''' </summary>
    Protected Shared ReadOnly Property CurrentRow As DataRow
        Get
            Return ModulEditor.HierarchyDatabase.DatenZeile(_selectedId.ToString)
        End Get
    End Property
    Friend Shared Property SelectedId As Integer
        Get
            Return _selectedId
        End Get
        Set(ByVal value As Integer)
            _selectedId = value
        End Set
    End Property
    Friend Shared Property ItemType As ZeilenTyp
        Get
            Return _itemType
        End Get
        Set(ByVal value As ZeilenTyp)
            _itemType = value
        End Set
    End Property
    Public Shared Property Sequence As Integer
        Get
            Return _sequence
        End Get
        Set(ByVal value As Integer)
            _sequence = value
        End Set
    End Property

    Friend Shared Property Label As String
        Get
            Return _label
        End Get
        Set(ByVal value As String)
            _label = value
        End Set
    End Property
    ''' <summary>
    ''' The number is held as an Integer but exposed as text: setting "12" stores 12, while an empty
    ''' or non-numeric string makes Integer.Parse throw and keeps the old value.
    ''' </summary>
    Friend Shared Property Number As String
        Get
            Return _number.ToString
        End Get
        Set(ByVal value As String)
            _number = Integer.Parse(value)
        End Set
    End Property

    ''' <summary>
    ''' Writes only label and number into the selected row, leaving type and sequence as stored;
    ''' after an exception is reported the function returns its default, False.
    ''' </summary>
    Friend Shared Function UpdateCurrent() As Boolean

        Try
            CurrentRow(StringTable.aya(6286)) = _label
            CurrentRow(StringTable.aya(5550)) = _number

            Return ModulEditor.HierarchyDatabase.DatensatzAktualisieren(CurrentRow)

        Catch ex As Exception
            Globales.Fehlermeldung(ex, StringTable.aya(7910), StringTable.aya(26690))
        End Try

    End Function
    Friend Shared Function InsertRecord() As Boolean

        Try
            Dim row As DataRow = ModulEditor.HierarchyDatabase.NeuerDatensatz

            row(StringTable.aya(5598)) = _itemType
            ' For the type whose numeric value is 2, no sequence is written and the new row keeps
            ' its default in that column.
            If CInt(_itemType) <> 2 Then
                row(StringTable.aya(5579)) = _sequence
            End If
            row(StringTable.aya(6286)) = _label
            row(StringTable.aya(5550)) = _number


            ' On success the id generated by the database becomes the selected id.
            If ModulEditor.HierarchyDatabase.DatensatzEinfügen(row) Then
                _selectedId = ModulEditor.HierarchyDatabase.LetzteEingefügteId
            Else
                Return False
            End If

            Return True
        Catch ex As Exception
            Globales.Fehlermeldung(ex, StringTable.aya(7910), StringTable.aya(23966))
        End Try
    End Function

    ''' <summary>
    ''' Re-reads the data unfiltered so the view holds the selected row, then deletes it inside a
    ''' transaction on the global database; a failed delete cancels the transaction and returns
    ''' False.
    ''' </summary>
    Friend Shared Function DeleteRecord() As Boolean

        Try
            ModulEditor.HierarchyDatabase.DatenLesen("")

            Dim row As DataRow = ModulEditor.HierarchyDatabase.DatenViewZeile(_selectedId.ToString)
            Globales.Datenbank.BeginTransaction()

            If Not ModulEditor.HierarchyDatabase.DatensatzLöschen(row) Then Globales.Datenbank.CancelTransaction() : Return False

            If Globales.Datenbank.CommitTransaction Then
                Return True
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, StringTable.aya(7910), StringTable.aya(23936))
            ' The transaction is cancelled after the message, so the delete is not kept.
            Globales.Datenbank.CancelTransaction()
        End Try

    End Function


End Class
