' Modal picker: OK copies the selected combo box text into the public SQLGewaehlt field and
' returns DialogResult.OK, while Cancel returns DialogResult.Cancel.
Imports System.Windows.Forms

Public Class frmSQLAuswahl

    Public SQLGewaehlt As String
    Dim tmpMinTopMargin As Integer = 30 * gScale
    ''' <summary>
    ''' Computed once when the form is constructed, so later resizing does not change the painted
    ''' left strip width.
    ''' </summary>
    Dim strtbackcolLeftwidth As Integer = CShort(Me.Width / 3)

    Private Sub frmSQLAuswahl_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles Me.Paint

        sbBckCol(Me, e, tmpMinTopMargin, strtbackcolLeftwidth, 0, 0.0)

    End Sub

    Private Sub bttnOk_Click(sender As Object, e As EventArgs) Handles bttnOk.Click

        Select Case cboDBAuswahl.SelectedIndex
            ' SelectedIndex -1 means no entry is chosen, so the message is shown and Exit Sub
            ' skips Close, keeping the dialog open.
            Case Is > -1
                SQLGewaehlt = cboDBAuswahl.Text
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Case Else
                MsgBox("Eine Verbindung muß ausgewählt sein", vbInformation, gMsgBoxCaption)
                Exit Sub
        End Select

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmSQLAuswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Controls without their own font inherit this global standard font.
        Me.Font = gFntStd

    End Sub
End Class
