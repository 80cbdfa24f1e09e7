''' <summary>
''' Holds the names of the symbol groups as shared public strings; they are not ReadOnly, so any
''' code can reassign them at run time.
''' </summary>
Public Class SymbolGruppe
    Public Shared GHS As String = "GHS 01 bis 09"
    Public Shared GefahrenSymboleAlt As String = "Gefahrensymbole"
    Public Shared Warnhinweise As String = "Warnhinweise"
    Public Shared ErsteHilfe As String = "Erste-Hilfe-Symbole"
    Public Shared Gebotszeichen As String = "Gebotszeichen"
    Public Shared Verbotszeichen As String = "Verbotszeichen"
    Public Shared Entsorgung As String = "Entsorgung"
    Public Shared Brandschutz As String = "Brandschutzsymbole"
End Class
