''' <summary>
''' Eingabe eines Modulnamens (GefBUAnwenderEditor.RenameSelectedModul): Hinweis in lbl1, bisherige Angabe in
''' cbo1, der neue Name wird in cbo2 aus den Namen gewählt, die der Aufrufer einträgt. Nach OK steht er in
''' cbo2.Text.
''' </summary>
Public Class frmGbModulEin

    ''' <summary>
    ''' Verbindung ist die Datenbank, zu der die Namen gehören. NurListe lässt in cbo2 nur die eingetragenen
    ''' Namen zu.
    ''' </summary>
    Public Sub New(ByVal Verbindung As lorreVel.DatenbankVerbindung, ByVal NurListe As Boolean)
        MyBase.New()
        InitializeComponent()
        If NurListe Then cbo2.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

End Class
