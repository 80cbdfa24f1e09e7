''' <summary>
''' Rückfrage des Modul-Editors vor dem Löschen (GefBUAnwenderEditor.EditSelectedNode): Frage in bez, eine
''' Zusatzangabe in bfa und "nicht mehr fragen" in bfb. Ja gibt DialogResult.Yes, Nein DialogResult.No.
''' </summary>
Public Class frmGefEdiLoeFrage

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
