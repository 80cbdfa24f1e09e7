''' <summary>
''' One appointment entry as clsTermine collects it: record keys, text, dates as shown, status,
''' category and the linked names.
''' </summary>
Partial Public Class InhaltinTermin
    Public Key As Integer
    Public Key2 As Integer
    Public Inhalt As String = ""
    Public Startdatum As String = ""
    Public Enddatum As String = ""
    Public Status As String = ""
    Public Art As TerminArt
    Public Kategorie As String = ""
    Public Zugeordnet As String = ""
    Public IstAktiv As Boolean
    Public IstAktiv2 As Boolean
    Public bMitBild As Boolean
    Public bFertig As Boolean
End Class
