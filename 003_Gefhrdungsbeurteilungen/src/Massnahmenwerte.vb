'Klasse zum Speichern der Werte der Massnahmen (SubUnternehmer, erfüllt etc)
Public Class Massnahmenwerte
    Public Verantwortlich As String
    Public Subunternehmer As String
    ''' <summary>
    ''' VerantwortlichNr and SubUnternehmerNr sit beside the matching name strings, and nothing in
    ''' this class keeps a number and its name in step.
    ''' </summary>
    Public VerantwortlichNr As Integer
    Public SubUnternehmerNr As Integer
    Public Regelmaessigkeit As String
    Public Realisierungssoll As String
    Public Kommentar As String
    Public SoderA As Integer
    Public Unterweisung As Boolean
    Public Betriebsanweisung As Boolean
    Public Erledigt As Boolean
    Public Wirksam As String
    ''' <summary>
    ''' Each _Tool string pairs with the same-named value field above; the class only stores them
    ''' and does no checking.
    ''' </summary>
    Public Verantwortlich_Tool As String
    Public Subunternehmer_Tool As String
    Public Realisierungssoll_Tool As String
    Public Regelmaessigkeit_Tool As String
    Public Kommentar_Tool As String
    Public Unterweisung_Tool As String
    Public Betriebsanweisung_Tool As String
End Class
