''' <summary>
''' Event data carrying a single public, writable integer field, Satznummer, to handlers.
''' </summary>
Public Class SigeAltSeldarioEventArg
    Inherits EventArgs

    Public Satznummer As Integer

End Class
