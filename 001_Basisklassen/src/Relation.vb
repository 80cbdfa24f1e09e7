Option Strict On
Option Explicit On 

Imports ADOX

''' <summary>
''' Stellt Methoden zur Verfügung, um Relationen (Fremdschlüsselbeziehungen) ohne SQL auf MS Access-Datenbanken
''' zu prüfen, erzeugen oder zu löschen.
''' </summary>
Public Class Relation
    ''' <summary>
    ''' The class summary says no SQL is needed; every change here goes through the ADOX catalog
    ''' of _Datenbank, so that connection must already be open.
    ''' </summary>
    Private _Tabelle As String
    ''' <summary>
    ''' Parallel arrays: element i of the foreign-key columns pairs with element i of the
    ''' referenced primary-key columns.
    ''' </summary>
    Private _FremdSchlüssel() As String
    Private _ReferenzierteTabelle As String
    Private _PrimärschlüsselDerReferenziertenTabelle() As String
    Private _LöschRegel As RuleEnum
    Private _Datenbank As DBVerbindungAdo
    Private _Wichtigkeit As Wichtigkeit

    Public Enum Wichtigkeit
        ''' <summary>
        ''' Wird für den korrekten Betrieb des Programms benötigt.
        ''' </summary>
        Betrieb
        ''' <summary>
        ''' In Bezug auf die Basisdatentabelle(n) wird diese Relation benötigt, damit die Datensätze bei der nächsten Altdatenübernahme gelöscht und gegebenenfalls ersetzt werden können.
        ''' </summary>
        LöschenBasisdaten
        ''' <summary>
        ''' In Bezug auf die Bestandsdatentabelle(n) wird diese Relation benötigt, damit die Datensätze bei der nächsten Altdatenübernahme gelöscht und gegebenenfalls ersetzt werden können.
        ''' </summary>
        LöschenBestandsdaten
    End Enum

    ''' <summary>
    ''' Initialisiert eine neue Instanz der Relation-Klasse, die die Relation einer Tabelle zur
    ''' Primärtabelle beschreibt. Die Spalten des Primärschlüssels der Primärtabelle werden ermittelt
    ''' und sowohl als Fremdschlüsselspalten der Detailtabelle als auch als Primärschlüsselspalten verwendet.
    ''' </summary>
    ''' <param name="Datenbank">Die geöffnete Datenbankverbindung.</param>
    ''' <param name="Tabelle">Der Name der Detail- bzw. Sekundärtabelle.</param>
    ''' <param name="ReferenzierteTabelle">Der Name der Primärtabelle, zu der die Detailtabelle eine Relation herstellt.</param>
    ''' <param name="LöschRegel">Einstellungen zur Löschweitergabe vom Primärschlüssel der Primärtabelle an den Fremdschlüssel der Detailtabelle.</param>
    Public Sub New(ByVal Datenbank As DBVerbindungAdo, ByVal Tabelle As String, ByVal ReferenzierteTabelle As String, _
                   Optional ByVal LöschRegel As RuleEnum = ADOX.RuleEnum.adRICascade)
        ' Errors such as an unknown referenced table go to Fehlermeldung. If no primary key is
        ' found, both key arrays stay Nothing.
        Try
            _Datenbank = Datenbank
            _Wichtigkeit = Wichtigkeit.Betrieb

            _Tabelle = Tabelle
            _ReferenzierteTabelle = ReferenzierteTabelle

            ' Primärschlüssel der referenzierten Tabelle ermitteln
            Dim Schlüssel As ADOX.Key

            ' Only the first primary key found is used, and its column names serve as both the
            ' foreign-key and the referenced column names.
            For Each Schlüssel In _Datenbank.Katalog.Tables(ReferenzierteTabelle).Keys
                If Schlüssel.Type = KeyTypeEnum.adKeyPrimary Then
                    ReDim _FremdSchlüssel(Schlüssel.Columns.Count - 1)
                    ReDim _PrimärschlüsselDerReferenziertenTabelle(Schlüssel.Columns.Count - 1)
                    Dim Counter As Int16

                    For Counter = 0 To CShort(Schlüssel.Columns.Count - 1)
                        _FremdSchlüssel(Counter) = Schlüssel.Columns(Counter).Name
                        _PrimärschlüsselDerReferenziertenTabelle(Counter) = Schlüssel.Columns(Counter).Name
                    Next
                    Exit For
                End If
            Next

            _LöschRegel = LöschRegel
        Catch ex As Exception
            Fehlermeldung(ex, "Relation", "New")
        End Try
    End Sub

    ''' <summary>
    ''' Initialisiert eine neue Instanz der Relation-Klasse, die die Relation einer Tabelle zur
    ''' Primärtabelle beschreibt. Um eine Beziehung zu prüfen oder anzulegen, trägt man den Namen
    ''' der Fremdschlüsselspalte sowie den Namen des Primärschlüssels der referenzierten Tabelle ein.
    ''' </summary>
    ''' <param name="Datenbank">Die geöffnete Datenbankverbindung.</param>
    ''' <param name="Wichtigkeit">Die Wichtigkeit der Relation für das Programm.</param>
    ''' <param name="Tabelle">Der Name der Detail- bzw. Sekundärtabelle.</param>
    ''' <param name="Fremdschlüssel">Der Name der Fremdschlüsselspalte in der Detailtabelle, die auf eine Primärtabelle verweist.</param>
    ''' <param name="ReferenzierteTabelle">Der Name der Primärtabelle (also jener, auf die die Relation verweist). </param>
    ''' <param name="LöschRegel">Einstellungen zur Löschweitergabe vom Primärschlüssel der Primärtabelle an den Fremdschlüssel der Detailtabelle.</param>
    Public Sub New(ByVal Datenbank As DBVerbindungAdo, ByVal Wichtigkeit As Wichtigkeit, ByVal Tabelle As String, ByVal Fremdschlüssel As String, ByVal ReferenzierteTabelle As String, _
                   Optional ByVal PrimärschlüsselDerReferenziertenTabelle As String = "", Optional ByVal LöschRegel As RuleEnum = ADOX.RuleEnum.adRICascade)
        _Datenbank = Datenbank
        _Wichtigkeit = Wichtigkeit
        _Tabelle = Tabelle
        _ReferenzierteTabelle = ReferenzierteTabelle
        ' Single-column relation: both arrays hold exactly one element.
        ReDim _FremdSchlüssel(0)
        _FremdSchlüssel(0) = Fremdschlüssel
        ReDim _PrimärschlüsselDerReferenziertenTabelle(0)

        If PrimärschlüsselDerReferenziertenTabelle <> "" Then
            _PrimärschlüsselDerReferenziertenTabelle(0) = PrimärschlüsselDerReferenziertenTabelle
        Else
            _PrimärschlüsselDerReferenziertenTabelle(0) = Fremdschlüssel
        End If

        _LöschRegel = LöschRegel
    End Sub

    Public Sub New(ByVal Datenbank As DBVerbindung, ByVal Wichtigkeit As Wichtigkeit, ByVal Tabelle As String, ByVal Fremdschlüssel() As String, ByVal ReferenzierteTabelle As String, ByVal PrimärschlüsselDerReferenziertenTabelle() As String, Optional ByVal LöschRegel As RuleEnum = ADOX.RuleEnum.adRICascade)
        ' No Try here, so a DBVerbindung that is not a DBVerbindungAdo raises
        ' InvalidCastException to the caller.
        _Datenbank = CType(Datenbank, DBVerbindungAdo)
        _Wichtigkeit = Wichtigkeit
        _Tabelle = Tabelle
        _ReferenzierteTabelle = ReferenzierteTabelle
        ' Arrays are stored by reference, so later changes by the caller also change this
        ' relation.
        _FremdSchlüssel = Fremdschlüssel
        _PrimärschlüsselDerReferenziertenTabelle = PrimärschlüsselDerReferenziertenTabelle
        _LöschRegel = LöschRegel
    End Sub

    ''' <summary>
    ''' Gibt die Relationsinformationen des Fremdschlüssels zurück
    ''' </summary>
    Private Function FKeyBeziehung() As ADOX.Key
        Try
            ' If the lookup throws instead of returning Nothing, the Catch below also returns
            ' Nothing.
            If IsNothing(_Datenbank.Katalog.Tables(_Tabelle)) Then
                Fehlermeldung("Die Tabelle " & _Tabelle & " kann im Datenbank-Katalog nicht gefunden werden.", "Relation", "FKeyBeziehung")
                Return Nothing
            End If

            ' Fremdschlüssel der Tabelle ermitteln
            Dim Schlüssel As ADOX.Key

            For Each Schlüssel In _Datenbank.Katalog.Tables(_Tabelle).Keys
                If Schlüssel.Type = KeyTypeEnum.adKeyForeign Then
                    ' A key matches when it points to the referenced table and contains the
                    ' first foreign-key column; other columns of a multi-column key are not
                    ' compared.
                    If Schlüssel.RelatedTable = _ReferenzierteTabelle Then
                        ' Das Ziel ist erreicht.
                        Dim Spalte As ADOX.Column
                        For Each Spalte In Schlüssel.Columns
                            If _FremdSchlüssel(0) = Spalte.Name Then
                                'Der Fremdschlüssel ist gefunden
                                Return Schlüssel
                            End If
                        Next
                    End If
                End If
            Next

            ' Nothing means no matching foreign key. Prüfen treats that as a missing relation.
            Return Nothing
        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString(), "FKeyBeziehung")
            Return Nothing
        End Try
    End Function

    Public Function Löschen() As Boolean
        Try
            Dim z As ADOX.Key = Me.FKeyBeziehung()

            ' Also returns True when there was nothing to delete.
            If Not IsNothing(z) Then
                _Datenbank.Katalog.Tables(_Tabelle).Keys.Delete(z.Name)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Anlegen() As Boolean
        Try
            Dim z As ADOX.Key = New KeyClass
            ' Name is the table name, "_R" and the key count plus one, e.g. a table with 2
            ' keys gives "<Tabelle>_R3".
            z.Name = _Tabelle & "_R" & CStr(_Datenbank.Katalog.Tables(_Tabelle).Keys.Count + 1)
            z.RelatedTable = _ReferenzierteTabelle
            z.Type = KeyTypeEnum.adKeyForeign
            z.DeleteRule = _LöschRegel

            Dim Counter As Integer

            ' Runs by the length of the referenced-key array, so the foreign-key array needs
            ' at least as many elements. Type and DefinedSize come from the detail table's
            ' existing column, so that column must exist.
            For Counter = 0 To _PrimärschlüsselDerReferenziertenTabelle.Length - 1
                z.Columns.Append(_FremdSchlüssel(Counter), _Datenbank.Katalog.Tables(_Tabelle).Columns(_FremdSchlüssel(Counter)).Type, _Datenbank.Katalog.Tables(_Tabelle).Columns(_FremdSchlüssel(Counter)).DefinedSize)
                z.Columns(_FremdSchlüssel(Counter)).RelatedColumn = _PrimärschlüsselDerReferenziertenTabelle(Counter)
            Next

            _Datenbank.Katalog.Tables(_Tabelle).Keys.Append(z, KeyTypeEnum.adKeyPrimary)
            Return True
        Catch ex As System.Runtime.InteropServices.COMException
            ' Every failure returns False without a message. Prüfen then shows the message.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prüft, ob die Relation existiert und die richtige Löschweitergabe hat. Fehlt sie, wird sie angelegt;
    ''' bei falscher Löschweitergabe wird sie gelöscht und neu angelegt. Schlägt das Anlegen fehl, erscheint eine Meldung.
    ''' </summary>
    Public Function Prüfen() As Boolean
        Try
            Dim z As ADOX.Key = Me.FKeyBeziehung()

            If IsNothing(z) Then
                If Not Me.Anlegen Then
                    Me.RelationExistiertNicht()
                End If
            Else
                ' Only the delete rule is compared with the existing key.
                If z.DeleteRule <> _LöschRegel Then
                    ' The result of Löschen is ignored, so Anlegen runs even if the deletion
                    ' failed.
                    Me.Löschen()

                    If Not Me.Anlegen Then
                        Me.RelationExistiertNicht()
                    End If
                End If
            End If

            ' Also True after a failed Anlegen, once the message has been shown. Only an
            ' exception leaves the default False.
            Return True
        Catch ex As Exception
            Fehlermeldung(ex, Me.ToString(), "Prüfen")
        End Try
    End Function

    Private Sub RelationExistiertNicht()
        Dim beziehung As String = _Tabelle & " - " & _ReferenzierteTabelle

        ' Betrieb gets a critical box, both deletion levels get an exclamation box, and any
        ' other value shows nothing.
        Select Case _Wichtigkeit
            Case Wichtigkeit.Betrieb
                MsgBox("Die für den korrekten Betrieb des Programms sehr wichtige Relation " & beziehung & " existiert nicht oder hat eine falsche Löschweitergabe.", MsgBoxStyle.Critical, "Fehler")
            Case Wichtigkeit.LöschenBasisdaten
                MsgBox("Die für das Löschen der Basisdaten wichtige Relation " & beziehung & " existiert nicht oder hat eine falsche Löschweitergabe." & Chr(13) & Chr(10) & "Dies wird bei erneuter Altdatenübernahme zu Fehlern führen.", MsgBoxStyle.Exclamation, "Fehler")
            Case Wichtigkeit.LöschenBestandsdaten
                MsgBox("Die für das Löschen der Bestandsdaten wichtige Relation " & beziehung & " existiert nicht oder hat eine falsche Löschweitergabe." & Chr(13) & Chr(10) & "Dies wird bei erneuter Altdatenübernahme zu Fehlern führen.", MsgBoxStyle.Exclamation, "Fehler")
        End Select

    End Sub
End Class
