Imports lorreVel

''' <summary>
''' The titles of a document list (Unterlage, row usaKey of tblUsa): the headers of its seven
''' columns, the two captions and the title of the free text, the fields frmUnterlage shows them
''' from. OK stores them; the caller reads them back afterwards.
''' </summary>
Public Class frmUnterlageTitel

    Public usaKey As Integer                'PK_Usa der Unterlage
    Public strName As String = ""           'Bezeichnung der Unterlage (Überschrift)

    ''' <summary>The fields of the titles, in the order of the text boxes (as frmUnterlage reads them).</summary>
    Friend Shared ReadOnly TitelFelder As Integer() = {471636, 471642, 471628, 138503, 471997, 471968, 471958, 479016, 479201, 477496}

    Private Function Boxen() As TextBox()
        Return {Column1Box, Column2Box, Column3Box, Column4Box, Column5Box, Column6Box, Column7Box, About1Box, FreeTextBox, About2Box}
    End Function

    Private Sub frmUnterlageTitel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NameLabel.Text = strName
        Try
            Dim zeile As DataRow = Nothing
            Using cmd As Common.DbCommand = Kommando("SELECT * FROM tblUsa WHERE PK_Usa = @p0", usaKey)
                Dim tab As New DataTable
                Using leser As Common.DbDataReader = cmd.ExecuteReader()
                    tab.Load(leser)
                End Using
                If tab.Rows.Count > 0 Then zeile = tab.Rows(0)
            End Using
            If zeile Is Nothing Then Exit Sub
            Dim b As TextBox() = Boxen()
            For i As Integer = 0 To TitelFelder.Length - 1
                b(i).Text = zeile(ResourceStrings.LookupString(TitelFelder(i))).ToString
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmUnterlageTitel_Load")
        End Try
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        Try
            Dim b As TextBox() = Boxen()
            Dim werte As New List(Of Object)
            Dim satz As New List(Of String)
            For i As Integer = 0 To TitelFelder.Length - 1
                satz.Add(ResourceStrings.LookupString(TitelFelder(i)) & " = @p" & i)
                werte.Add(b(i).Text)
            Next
            werte.Add(usaKey)
            Using cmd As Common.DbCommand = Kommando("UPDATE tblUsa SET " & String.Join(", ", satz) & " WHERE PK_Usa = @p" & TitelFelder.Length, werte.ToArray())
                cmd.ExecuteNonQuery()
            End Using
            DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmUnterlageTitel")
        End Try
    End Sub

    Private Sub AbortButton_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
