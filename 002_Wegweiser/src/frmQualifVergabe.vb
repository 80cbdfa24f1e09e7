Imports lorreVel

''' <summary>
''' Gives a qualification to the participants of a training or instruction: the caller hands in the
''' participants (LiTeilnehmer), the dates and the item; the checked participants become
''' selectedIds. With frmType 1 the caller only wants that selection back; otherwise OK writes one
''' pers_Qualif row per checked participant.
''' </summary>
Public Class frmQualifVergabe

    Public frmType As Integer
    Public intQualiId As Integer
    Public strQuali As String = ""
    Public LiTeilnehmer As New List(Of Integer)
    Friend liTUe2 As List(Of DocumentTools.DocumentEntry)
    Public vId As String
    Public vonDat As Date
    Public bisDat As Date
    Public Startdatum As Date = Today
    Public Ablaufdatum As Date = Today
    Public tabPersVals As DataTable
    Public selectedIds As New List(Of Integer)

    Private Sub frmQualifVergabe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ItemLabel.Text = strQuali
            StartPicker.Value = If(Startdatum = Date.MinValue, Today, Startdatum)
            EndPicker.Value = If(Ablaufdatum = Date.MinValue, Today, Ablaufdatum)
            ParticipantList.Items.Clear()
            For Each persId As Integer In LiTeilnehmer
                ParticipantList.Items.Add(persId, True)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        selectedIds.Clear()
        For Each persId As Integer In ParticipantList.CheckedItems
            selectedIds.Add(persId)
        Next
        Startdatum = StartPicker.Value.Date
        Ablaufdatum = EndPicker.Value.Date
        If frmType <> 1 Then
            Try
                For Each persId As Integer In selectedIds
                    StammdatenZugriff.Befehl("INSERT INTO pers_Qualif (PersNr, QualiNr, erworben) VALUES (@p0, @p1, @p2)", persId, intQualiId, Startdatum)
                Next
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
                Exit Sub
            End Try
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelDialogButton_Click(sender As Object, e As EventArgs) Handles CancelDialogButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
