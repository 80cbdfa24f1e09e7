''' <summary>
''' Alles für die Bestimmung Geben
''' </summary>
Public Class ClWordUeber
    ''' <summary>Dateifilter UND Index</summary>
    Public Filter As String
    ''' <summary>Dateiausgabe</summary>
    Public Ausgabe As GefBuAusgabeTyp
    ''' <summary>Mit Matrix ausgeben</summary>
    Public MitMatrix As Boolean
    ''' <summary>Start Knoten</summary>
    Public StartKnoten As TreeNodeCollection

    ''' <summary>Dateiname bei der Wordausgabe</summary>
    Public Gefname As String
    Public IstGef As Boolean
    Public Bestimm As Bestimmungsart
End Class

''' <summary>
''' Holds the row data of one tree node. Fields left unset stay 0.
''' </summary>
Public Class ClKnotenInhalt
    ''' <summary>S oder A Zeile</summary>
    Public SoderA As Integer
    ''' <summary>Position des Knotens</summary>
    Public StammNr As Integer

    Public TypNr As ZeilenTyp

    ''' <summary>
    ''' Explicitly 0, which is the same value an Integer field gets by default.
    ''' </summary>
    Public uSp As Integer = 0
End Class
