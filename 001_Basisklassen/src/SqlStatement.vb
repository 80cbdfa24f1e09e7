' Base class for a single SQL statement. It holds the text, the statement type, the connection and
' the error-message flag for a database-specific subclass. That subclass runs the statement in
' Ausführen and fills the row count and the last inserted key. PrüfungenBeiEinzeldatensatz then
' checks the count for statements meant to touch exactly one row, so it only makes sense after
' Ausführen has run.
Imports System.Data.Common

Public MustInherit Class SqlStatement
    Protected _Statement As String
    Protected _Typ As SQLStatementTyp
    Protected _Anzahl As Integer
    Protected _Connection As DbConnection
    ''' <summary>
    ''' Set only by subclasses after a successful single-row insert; otherwise it stays Nothing.
    ''' </summary>
    Protected _Schlüsselwert As String
    Protected _FehlerMeldungFallsNichtErfolgreich As Boolean

    Public MustOverride Function Ausführen() As Boolean
    Public MustOverride Function GeändertErmitteln() As Date
    ''' <summary>
    ''' Friend, so only code in this assembly can read the row count.
    ''' </summary>
    Friend ReadOnly Property Anzahl() As Integer
        Get
            Return _Anzahl
        End Get
    End Property
    Public ReadOnly Property ZuletztEingefügteId() As String
        Get
            Return _Schlüsselwert
        End Get
    End Property

    Public Sub New(ByVal Statement As String, ByVal typ As SQLStatementTyp, ByVal Connection As DbConnection, ByVal FehlerMeldungFallsNichtErfolgreich As Boolean)
        _Statement = Statement
        _Typ = typ
        _Connection = Connection
        _FehlerMeldungFallsNichtErfolgreich = FehlerMeldungFallsNichtErfolgreich
    End Sub

#Region "Fehlerbehandlung"
    ''' <summary>
    ''' Returns True only when exactly one row was affected. For example, an update that hits 0 rows
    ''' in the network version shows a warning that another user may have deleted the record and
    ''' returns False. A count of 2 reports that more than one record was changed and also returns
    ''' False.
    ''' </summary>
    Friend Function PrüfungenBeiEinzeldatensatz(ByVal NetzwerkVersion As Boolean) As Boolean
        Try
            ' A negative count matches no case, and neither does an exception caught below, so the
            ' function then returns its default, False.
            Select Case _Anzahl
                Case 0
                    If _FehlerMeldungFallsNichtErfolgreich Then
                        Select Case _Typ
                            Case SQLStatementTyp.InsertEinzeldatensatz
                                MsgBox("Unerwarteter Fehler. Der neue Datensatz konnte nicht gespeichert werden.", MsgBoxStyle.Exclamation)
                                Basisklassen.Protokoll.ZeileHinzufügen("### FEHLER : Datensatz nicht eingefügt. ###")
                            Case SQLStatementTyp.DeleteEinzeldatensatz
                                If NetzwerkVersion Then
                                    MsgBox("Der Datensatz konnte nicht gelöscht werden. Möglicherweise wurde er bereits durch einen anderen Benutzer gelöscht.", MsgBoxStyle.Exclamation)
                                    Basisklassen.Protokoll.ZeileHinzufügen("*** WARNUNG : Datensatz nicht gelöscht. ***")
                                Else
                                    MsgBox("Unerwarteter Fehler. Der Datensatz konnte nicht gelöscht werden.", MsgBoxStyle.Exclamation)
                                    Basisklassen.Protokoll.ZeileHinzufügen("### FEHLER : Datensatz nicht gelöscht. ###")
                                End If
                            Case SQLStatementTyp.UpdateEinzeldatensatz
                                If NetzwerkVersion Then
                                    MsgBox("Der Datensatz konnte nicht aktualisiert werden. Möglicherweise wurde er bereits durch einen anderen Benutzer gelöscht.", MsgBoxStyle.Exclamation)
                                    Basisklassen.Protokoll.ZeileHinzufügen("*** WARNUNG : Datensatz nicht aktualisert. ###")
                                Else
                                    MsgBox("Unerwarteter Fehler. Der Datensatz konnte nicht aktualisiert werden.", MsgBoxStyle.Exclamation)
                                    Basisklassen.Protokoll.ZeileHinzufügen("### FEHLER : Datensatz nicht aktualisert. ###")
                                End If
                        End Select

                        ' The statement text is shown only outside the network version.
                        If Not NetzwerkVersion Then
                            MsgBox("Fehlerhaftes SQL-Statement: " & _Statement, MsgBoxStyle.Information)
                        End If
                    End If

                    Return False
                Case 1
                    Return True
                Case Is > 1
                    If _FehlerMeldungFallsNichtErfolgreich Then
                        Select Case _Typ
                            Case SQLStatementTyp.InsertEinzeldatensatz
                                MsgBox("Unerwarteter Fehler. Es wurde mehr als ein Datensatz eingefügt.", MsgBoxStyle.Exclamation)
                            Case SQLStatementTyp.DeleteEinzeldatensatz
                                MsgBox("Unerwarteter Fehler. Es wurde mehr als ein Datensatz gelöscht.", MsgBoxStyle.Exclamation)
                            Case SQLStatementTyp.UpdateEinzeldatensatz
                                MsgBox("Unerwarteter Fehler. Es wurde mehr als ein Datensatz aktualisiert.", MsgBoxStyle.Exclamation)
                        End Select

                        ' For more than one affected row, the log entry is written for every
                        ' statement type, unlike the zero-row case, which logs only for the three
                        ' single-row types.
                        Basisklassen.Protokoll.ZeileHinzufügen("### FEHLER : mehrere Datensätze betroffen. ###")

                        If Not NetzwerkVersion Then
                            MsgBox("Fehlerhaftes SQL-Statement: " & _Statement, MsgBoxStyle.Information)
                        End If
                    End If

                    Return False
            End Select
        Catch ex As Exception
            Fehlermeldung(ex, "SqlStatement", "PrüfungenBeiEinzeldatensatz")
        End Try
    End Function
#End Region
End Class
