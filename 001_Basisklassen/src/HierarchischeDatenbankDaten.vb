''' <summary>
''' Loads a table whose rows form a tree: the column named by VerweisSpaltenName holds the primary
''' key of the parent row. A DataRelation "Vater" links the table to itself, and "VaterV" does the
''' same on the view table when lookup tables exist, so that child rows can be reached. Each read,
''' sort, filter and insert removes the relation, calls the base class and adds it again. Deletion
''' works recursively, children before parents, and needs a transaction opened by the caller.
''' </summary>
Public Class HierarchischeDatenbankDaten
    Inherits LookupTable
    ''' <summary>
    ''' A DBNull value here marks a root row, as Leeren relies on.
    ''' </summary>
    Private _VerweisSpaltenName As String
    Public ReadOnly Property VerweisSpaltenName As String
        Get
            Return _VerweisSpaltenName
        End Get
    End Property

    ''' <summary>
    ''' Each constructor stores the column name before building the relation, because
    ''' HierarchieRelationHinzufügen looks the child column up by that name.
    ''' </summary>
    Public Sub New(ByVal Datenbank As Basisklassen.DBVerbindung, ByVal Tabelle As String, ByVal VerweisSpaltenName As String, Optional ByVal LookupTabellenListe As List(Of LookupTable) = Nothing)
        MyBase.New(Tabelle, Datenbank, LookupTabellenListe)
        _VerweisSpaltenName = VerweisSpaltenName
        HierarchieRelationHinzufügen()
    End Sub

    Public Sub New(ByVal Datenbank As Basisklassen.DBVerbindung, ByVal Tabelle As String, ByVal VerweisSpaltenName As String, ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(Datenbank, Tabelle, KeyWerteWhereBedingung)
        _VerweisSpaltenName = VerweisSpaltenName
        HierarchieRelationHinzufügen()
    End Sub

    Public Sub New(ByVal Datenbank As Basisklassen.DBVerbindung, ByVal Tabelle As String, ByVal VerweisSpaltenName As String, ByVal LookupTabelle As LookupTable)
        MyBase.New(Tabelle, Datenbank, LookupTabelle)
        _VerweisSpaltenName = VerweisSpaltenName
        HierarchieRelationHinzufügen()
    End Sub

    Public Sub New(ByVal Datenbank As Basisklassen.DBVerbindung, ByVal Tabelle As String, ByVal VerweisSpaltenName As String, ByVal LookupTabelle As LookupTable, ByVal KeyWerteWhereBedingung As KeyWerte)
        MyBase.New(Tabelle, Datenbank, LookupTabelle, KeyWerteWhereBedingung)
        _VerweisSpaltenName = VerweisSpaltenName
        HierarchieRelationHinzufügen()
    End Sub

    ''' <summary>
    ''' The relation and its constraint are taken down for the base read and rebuilt on the freshly
    ''' loaded rows.
    ''' </summary>
    Public Overloads Sub DatenLesen(Optional ByVal OrderBy As String = "")
        HierarchieRelationLöschen()
        MyBase.DatenLesen(OrderBy)
        HierarchieRelationHinzufügen()
    End Sub

    Public Overloads Sub DatenLesen(ByVal OrderBy As String, ByVal OrderByFürView As String)
        HierarchieRelationLöschen()
        MyBase.DatenLesen(OrderBy, OrderByFürView)
        HierarchieRelationHinzufügen()
    End Sub

    'Wie oben nur zusätzlich noch Relation sperren und später wieder freigeben
    Public Overloads Sub SetWhereBedingung(ByVal KeyWert As DatenbankSpalte, Optional ByVal OrderBy As String = "")
        Try
            ' Builds "Tabelle.Spalte = " followed by the value as formatted by Spaltenwert; the
            ' table prefix is left out when TabellenName is empty.
            Dim WhereBedingung As String
            If KeyWert.TabellenName <> "" Then
                WhereBedingung = KeyWert.TabellenName & "." & KeyWert.Name & " = "
            Else
                WhereBedingung = KeyWert.Name & " = "
            End If
            WhereBedingung &= Spaltenwert(KeyWert)

            MyBase.WhereBedingung = WhereBedingung

            HierarchieRelationLöschen()
            MyBase.DatenLesen(OrderBy)
            HierarchieRelationHinzufügen()
        Catch ex As Exception
            Fehlermeldung(ex, "HierarchischeDatenbankDaten", "SetWhereBedingung")
        End Try
    End Sub

    ''' <summary>
    ''' The base class builds the filter; only the relation handling is added here. Errors are
    ''' reported under the name SetWhereBedingung.
    ''' </summary>
    Public Overloads Sub SetWhereBedingungView(ByVal KeyWert As DatenbankSpalte, Optional ByVal OrderBy As String = "")
        Try
            HierarchieRelationLöschen()
            MyBase.SetWhereBedingungView(KeyWert, OrderBy)

            HierarchieRelationHinzufügen()
        Catch ex As Exception
            Fehlermeldung(ex, "HierarchischeDatenbankDaten", "SetWhereBedingung")
        End Try
    End Sub


    ''' <summary>
    ''' Reloads with both orderings; the relation is rebuilt on the new rows.
    ''' </summary>
    Public Overloads Sub Sortieren(ByVal OrderBy As String, Optional ByVal OrderByFürView As String = "")
        Try
            HierarchieRelationLöschen()
            MyBase.DatenLesen(OrderBy, OrderByFürView)
            HierarchieRelationHinzufügen()
        Catch ex As Exception
            Fehlermeldung(ex, "HierarchischeDatenbankDaten", "Sortieren")
        End Try
    End Sub

    ''' <summary>
    ''' The relation is removed for the length of the insert and rebuilt afterwards, as with reads.
    ''' </summary>
    Public Overloads Function DatensatzEinfügen(ByVal AktuellerDatensatz As Object) As Boolean
        HierarchieRelationLöschen()
        Dim returniswert As Boolean = DatensatzEinfügen(AktuellerDatensatz, Nothing, False)
        HierarchieRelationHinzufügen()
        Return returniswert
    End Function

    ''' <summary>
    ''' Deletes only root rows, those with DBNull in the parent column; their descendants go through
    ''' the recursion in DatensatzLöschen. All of it runs in one transaction. The result is the
    ''' commit result, and False after a failed deletion, which cancels the transaction, or an
    ''' exception.
    ''' </summary>
    Public Overrides Function Leeren(Optional MitFehlerMeldungFallsNichtErfolgreich As Boolean = True) As Boolean
        Try
            ' Opens the transaction that DatensatzLöschen insists on for every row of the tree.
            Datenbank.BeginTransaction()

            Dim Erfolgreich As Boolean
            For Each Zeile As DataRow In DatenZeilen()
                ' Only roots are passed on, because deleting a root removes its whole subtree
                ' first.
                If IsDBNull(Zeile(_VerweisSpaltenName)) Then
                    Erfolgreich = DatensatzLöschen(Zeile)
                    If Not Erfolgreich Then Datenbank.CancelTransaction() : Return False
                End If
            Next

            Erfolgreich = Datenbank.CommitTransaction
            Return Erfolgreich
        Catch Exc As Exception
            Fehlermeldung(Exc, "HierarchischeDatenbankDaten", "Leeren")
            Datenbank.CancelTransaction()
        End Try
    End Function

    ''' <summary>
    ''' Depth-first: for a chain A→B→C, deleting A deletes C, then B, then A. The return value is
    ''' the base deletion result for this row alone. The caller must have opened a transaction.
    ''' </summary>
    Public Overloads Function DatensatzLöschen(ByVal AktuellerDatensatz As Object) As Boolean
        Dim ChildRows() As DataRow
        Try
            If Not _DB.TransaktionsOrientierteVerarbeitung Then MsgBox("Die Funktion 'DatensatzLöschen' darf nur aufgerufen werden, wenn die Transaktion mit 'Datenbank.BeginTransaktion' eröffnet worden ist.", MsgBoxStyle.Exclamation) : Return False
            Dim DataRow As DataRow = DirectCast(AktuellerDatensatz, DataRow)


            ' Rows of a table whose name ends in "_View" follow VaterV, all others follow Vater.
            If DataRow.Table.TableName.EndsWith("_View") Then
                ChildRows = DataRow.GetChildRows("VaterV")
            Else
                ChildRows = DataRow.GetChildRows("Vater")
            End If


            For Each Blattzeile As DataRow In ChildRows
                Dim Erfolgreich As Boolean = DatensatzLöschen(Blattzeile)
            Next

            Dim Returnwert As Boolean = MyBase.DatensatzLöschen(AktuellerDatensatz)
            Return Returnwert
        Catch Exc As Exception
            Fehlermeldung(Exc, "HierarchischeDatenbankDaten", "DatensatzLöschen")
            Return False
        End Try
    End Function

    'Alle Datensätze löschen (z.B. weil ElternDatensatz gelöscht wird)
    Public Overloads Function DatensätzeLöschen(ByVal WhereBedingung As DatenbankSpalte, Optional ByVal TestAufUngleich As Boolean = False) As Boolean
        Try

            Dim DatensatzGefunden As Boolean = True
            For Each Row As DataRow In DatenZeilen()
                If TestAufUngleich = True Then
                    If Row(WhereBedingung.Name).ToString() <> WhereBedingung.Wert Then
                        DatensatzGefunden = DatensatzLöschen(Row)
                        If DatensatzGefunden = False Then Exit For
                    End If
                ElseIf Row(WhereBedingung.Name).ToString() = WhereBedingung.Wert Then
                    DatensatzGefunden = DatensatzLöschen(Row)
                    If DatensatzGefunden = False Then Exit For

                End If
            Next
            Return DatensatzGefunden

        Catch Exc As Exception
            Fehlermeldung(Exc, "HierarchischeDatenbankDaten", "DatensätzeLöschen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only the first primary-key column is used as the parent key. Adding the relation also adds a
    ''' foreign-key constraint named Vater, so any row whose parent value has no matching key, or a
    ''' type mismatch, makes this throw; DBNull roots are allowed.
    ''' </summary>
    Private Sub HierarchieRelationHinzufügen()
        Try
            Dim ChildColumn As DataColumn = DataTable.Columns.Item(_VerweisSpaltenName)
            _dsDaten.Relations.Add(New DataRelation("Vater", _dtDaten.PrimaryKey(0), ChildColumn))
            If HasLookupTables Then
                ' VaterV matches the view's columns to the base table's key and parent column by
                ' the same names.
                _dsDaten.Relations.Add(New DataRelation("VaterV", _dtDatenView.Columns.Item(_dtDaten.PrimaryKey(0).ColumnName), _dtDatenView.Columns.Item(_VerweisSpaltenName)))
            End If

        Catch ex As Exception
            Fehlermeldung(ex, ToString, "HierarchieRelationHinzügen")
            Fehlermeldung("Ihre Datenbank ist beschädigt: Bitte wenden Sie sich an den Beispielanbieter.", " HierarchischeDatenbankDaten", "HierarchieRelationHinzügen")
        End Try
    End Sub

    Private Sub HierarchieRelationLöschen()
        Try
            If _dsDaten.Relations.CanRemove(_dsDaten.Relations.Item("Vater")) = True Then
                _dsDaten.Relations.Remove("Vater")
                ' Removes the constraint that was created with the relation and shares its name.
                _dtDaten.Constraints.Remove("Vater")
            Else
                MsgBox("Interner Fehler: Die Vater-Relation kann im Dataset nicht gelöscht werden.", MsgBoxStyle.Exclamation)
                Fehlermeldung("Ihre Datenbank ist korrupt: Bitte wenden Sie sich an den Beispielanbieter.", " HierarchischeDatenbankDaten", "HierarchieRelationHinzügen")
            End If

            If HasLookupTables Then
                If _dsDaten.Relations.CanRemove(_dsDaten.Relations.Item("VaterV")) = True Then
                    _dsDaten.Relations.Remove("VaterV")
                    _dtDatenView.Constraints.Remove("VaterV")
                End If
            End If

        Catch ex As Exception
            Fehlermeldung(ex, ToString, "HierarchieRelationLöschen")
        End Try

    End Sub

    ''' <summary>
    ''' Scans all rows instead of using the relation and returns only direct children, not
    ''' grandchildren. Rows whose comparison throws are skipped by the empty Catch. On an outer
    ''' error, the rows found so far are returned.
    ''' </summary>
    Public Function KinderErmitteln(ByVal VaterZeile As DataRow) As List(Of DataRow)
        Dim KinderLi As New List(Of DataRow)
        Try
            For Each Datenzeile As DataRow In DatenZeilen()
                Try
                    If Datenzeile(_VerweisSpaltenName) = VaterZeile(Primärschlüssel(0)) Then
                        KinderLi.Add(Datenzeile)
                    End If
                Catch
                End Try
            Next
            Return KinderLi
        Catch ex As Exception
            Fehlermeldung(ex, "HierarchischeDatenbankDaten", "KinderErmitteln")
            Return KinderLi
        End Try
    End Function

End Class
