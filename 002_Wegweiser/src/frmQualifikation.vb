''' <summary>A qualification of the master data (table Qualifikation): its name.</summary>
Public Class frmQualifikation
    Inherits Stammdatenfenster

    Public Sub New()
        MyBase.New("Qualifikation", "QualifNr", "QualifBez")
    End Sub

End Class
