''' <summary>
''' On load, places lblDetail 10 pixels below picDetail and sizes it to fill the remaining height of
''' PanelBeschreibung, with text left-centred.
''' </summary>
Public Class DetailbereichMitInfoBereich

    Private Sub DetailbereichMitInfoBereich_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDetail.Location = New Point(3, picDetail.Bottom + 10)
        lblDetail.Width = PanelBeschreibung.Width - 5
        lblDetail.Height = PanelBeschreibung.Height - (picDetail.Height + 20)
        lblDetail.TextAlign = ContentAlignment.MiddleLeft
    End Sub
End Class
