''' <summary>A kind of instruction proof (table UnterwNachweis): its name and remarks.</summary>
Public Class frmUnterwNachweis
    Inherits Stammdatenfenster

    Public Sub New()
        MyBase.New("UnterwNachweis", "UnterwNachwNr", "UnternachwBez", "Sonstiges")
    End Sub

End Class
