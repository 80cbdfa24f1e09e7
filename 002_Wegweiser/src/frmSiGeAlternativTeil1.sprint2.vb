' Constructor the start window uses: plan number and effective right, as for the other parts.
Partial Public Class frmSiGeAlternativTeil1

    Public Sub New(ObjID As Integer, Berecht As Integer)
        InitializeComponent()
        CurrentRecordId = ObjID
        AccessLevel = Berecht
    End Sub

End Class
