''' <summary>
''' The program's news (News.rtf in the program folder), shown at start when My.Settings.showNews is
''' "1" (DatabaseUpdater.ShowNewsDialog) or from frmMain's news menu (bAutostarted False). At an
''' automatic start the user can switch the news off for later starts.
''' </summary>
Public Class frmShowNews

    ''' <summary>True when the window was opened by the start, not by the user.</summary>
    Public bAutostarted As Boolean = True

    Private Sub frmShowNews_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.vzk
        chkNichtMehr.Visible = bAutostarted
        Dim newsFile As String = IO.Path.Combine(Application.StartupPath, "News.rtf")
        Try
            If IO.File.Exists(newsFile) Then
                rtbNews.LoadFile(newsFile)
            Else
                rtbNews.Text = "Es liegen keine Neuigkeiten vor."
            End If
        Catch ex As Exception
            rtbNews.Text = "Die Neuigkeiten konnten nicht gelesen werden."
        End Try
        Me.CenterToParent()
    End Sub

    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        If bAutostarted AndAlso chkNichtMehr.Checked Then
            My.Settings.showNews = "0"
            My.Settings.Save()
        End If
        Me.Close()
    End Sub

End Class
