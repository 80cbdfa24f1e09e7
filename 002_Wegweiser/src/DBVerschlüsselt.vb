''' <summary>
''' Whether a database file is stored encrypted (clsVerschl.IstDBVerschlüsselt).
''' </summary>
Public Enum DBVerschlüsselt As Integer
    NichtVerschluesselt
    Verschluesselt
End Enum
