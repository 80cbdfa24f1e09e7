''' <summary>A training location (table SchulungsOrt): its name.</summary>
Public Class frmSchulungsort
    Inherits Stammdatenfenster

    Public Sub New()
        MyBase.New("SchulungsOrt", "SchulOrtNr", "Schulname1")
    End Sub

End Class
