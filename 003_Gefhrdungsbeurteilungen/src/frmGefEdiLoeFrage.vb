''' <summary>
''' Rückfrage des Modul-Editors vor dem Löschen (GefBUAnwenderEditor.EditSelectedNode): Frage in lblAktion, eine
''' Zusatzangabe in chkZusatz und "nicht mehr fragen" in chkNichtMehrFragen. Ja gibt DialogResult.Yes, Nein DialogResult.No.
''' </summary>
Public Class frmGefEdiLoeFrage

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
