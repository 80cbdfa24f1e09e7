''' <summary>
''' Asks for a password. Loading fills the two labels with explanatory text, and showing the form
''' focuses the text box. OK stores the typed text in Input and closes the form; Cancel sets Input
''' to Nothing and closes it. Callers read Input after the form closes.
''' </summary>
Public Class frmPasswort
    Private m_Input As String

    Public ReadOnly Property Input() As String
        Get
            Return m_Input
        End Get
    End Property

    Private Sub frmPasswort_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim text As String = "Zur Freigabe der Lösungen für die Führungskräftefragen benötigen Sie ein Passwort." & System.Environment.NewLine
            text = text & "Wenn Sie mit der CD oder mit separater Post eines erhalten haben geben Sie es bitte hier ein:"

            Label1.Text = text
            Label2.Text = "Falls Sie keines erhalten haben, sind Sie möglicherweise nicht zur Freigabe der Lösungen berechtigt!"

        Catch

        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        m_Input = TextBox1.Text
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        m_Input = Nothing
        Me.Close()

    End Sub

    Private Sub frmPasswort_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Focus is set here rather than in Load because a control can only take focus once the
        ' form is visible.
        TextBox1.Focus()

    End Sub
End Class
