''' <summary>
''' User control that passes clicks on its three buttons, and drag-enter and drop on EigDokButton,
''' to its host as events without arguments, so the host decides what each action does.
''' </summary>
Public Class AmsControl
    Public LiMusterDocs As List(Of String)
    Public Anzahl As Integer

    Public Event amsDokClick()
    Private Sub btnDok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AmsDokButton.Click
        RaiseEvent amsDokClick()
    End Sub


    Public Event wegDokClick()
    Private Sub btnWegDok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WegDokButton.Click
        RaiseEvent wegDokClick()
    End Sub


    Public Event eigDokClick()
    Private Sub btnEigDok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EigDokButton.Click
        RaiseEvent eigDokClick()
    End Sub

    Public Event eigDokDragEnter()
    Private Sub EigDokButton_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EigDokButton.DragEnter
        ' Accepting as Copy is what lets a drop happen here; without it, DragDrop never fires.
        e.Effect = System.Windows.Forms.DragDropEffects.Copy
        RaiseEvent eigDokDragEnter()
    End Sub

    Public Event eigDokDragDrop()
    Private Sub EigDokButton_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EigDokButton.DragDrop
        ' No drag data goes with the event.
        RaiseEvent eigDokDragDrop()
    End Sub

End Class
