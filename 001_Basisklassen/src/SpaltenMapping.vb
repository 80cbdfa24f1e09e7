''' <summary>
''' Dient der Organisation der Käuferdaten-Importdaten
''' </summary>
Public Class SpaltenMapping
    ''' <summary>
    ''' These fields are public and there is no constructor, so callers fill them directly; any
    ''' field left unset stays Nothing or False.
    ''' </summary>
    Public QuellenSpalteName As String
    Public QuellTabelleNr As Int16
    Public ZielSpalteName As String
    Public IdZuordnung As Boolean
    Public GuidZuordnung As Boolean
    Public ZuordnungsTabelle As String
    Public ZuordnungsSpalte As String
    Public KannFehlen As Boolean
End Class
