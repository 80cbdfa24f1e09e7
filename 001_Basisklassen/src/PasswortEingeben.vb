''' <summary>
''' Dialog that asks for a password: the footer buttons are built in code and registered as
''' CancelButton and AcceptButton, so Escape cancels and Enter continues, and the password box gets
''' focus as soon as the form loads.
''' </summary>
Public Class PasswortEingeben

#Region "Konstruktionsmethoden"
    Public Sub New(Optional ByVal HinweisText As String = "")
        Me.InitializeComponent()

        Me.btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Vorgang abbrechen", Fußleiste, 5, -1)
        Me.btnWeiter = New TsButton("Weiter", ButtonBilder.Übernehmen, "Weiter", Fußleiste, 0, -1)
        Me.CancelButton = Me.btnAbbrechen
        Me.AcceptButton = Me.btnWeiter
    End Sub
#End Region

    Private Sub PasswortEingeben_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.txtPasswort.Select()
    End Sub
End Class
