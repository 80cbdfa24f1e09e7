''' <summary>
''' A modal choice dialog with three buttons: the caller sets the public fields before showing it,
''' then reads iAuswahl after it closes. Load applies those fields to tooltips, height, help icons
''' and the checkbox, and recomputes iBtnStart so Paint draws the background against the final
''' height. btn1 returns 0, btn2 returns 1, btn3 returns 2 (or 0 when the checkbox is ticked), and
''' the checkbox can also close the dialog by itself. Hover and leave swap the button images through
''' btnPics, and Disposed releases whatever images remain.
''' </summary>
Public Class frmAuswahl
    ''' <summary>
    ''' The initial 3 stays when the dialog closes by Escape or the title bar, so the caller can
    ''' tell that apart from any button.
    ''' </summary>
    Public iAuswahl As Byte = 3
    Public strHelp As String = ""
    Public strTool1 As String = ""
    Public strTool2 As String = ""
    Public strTool3 As String = "Abbrechen"
    Public showI As Boolean = False
    Public showI2 As Boolean = False
    Public i2Text As New List(Of String)
    Public showChk As Boolean = False
    Public chkText As String = "Nicht mehr anzeigen"
    ''' <summary>
    ''' Load reads this, so it must be set before the dialog is shown.
    ''' </summary>
    Public frmHeight As Integer = 161 * rv.gScale
    Dim iBtnStart As Integer = 65 * rv.gScale
    ''' <summary>
    ''' Computed once at construction as a third of the designer width, and not updated afterwards.
    ''' </summary>
    Dim iBtnBreite As Integer = CShort(Me.Width / 3)
    Public bStart As Boolean = False

    Private Sub frmAuswahl_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Icon = My.Resources.python
            ToolTip1.SetToolTip(btn1, strTool1)
            ToolTip1.SetToolTip(btn2, strTool2)
            ToolTip1.SetToolTip(btn3, strTool3)
            If btn3.Tag Is Nothing Then btn3.Tag = "Abbrechen"
            If chkText <> "" Then chkHinweisAus.Text = chkText
            Me.Height = frmHeight
            If showI2 Then PictureBox2.Visible = True
            ' PictureBox2_Click reads i2Text(1), so the list holds the tooltip at index 0 and the
            ' message at index 1.
            If i2Text.Count > 0 Then ToolTip1.SetToolTip(PictureBox2, i2Text(0))
            ' Runs after the height is applied; at a scale of 1 and the default height, 161 - 93
            ' gives 68.
            iBtnStart = Me.Height - CInt(93 * rv.gScale)
            PictureBox1.Visible = showI
            chkHinweisAus.Visible = showChk
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub
    ''' <summary>
    ''' The button images are made for each dialog, and swapped on hover, so the dialog releases
    ''' them with itself.
    ''' </summary>
    Private Sub frmAuswahl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        For Each btn As Button In {btn1, btn2, btn3}
            If btn.Image IsNot Nothing Then btn.Image.Dispose()
        Next
    End Sub
    Private Sub frmAuswahl_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        sbBckCol(Me, e, iBtnStart, iBtnBreite, 0, 0.0)
    End Sub

    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        iAuswahl = 0
        Me.Close()
    End Sub

    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        iAuswahl = 1
        Me.Close()
    End Sub

    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        iAuswahl = 2
        ' With the checkbox ticked, the cancel button reports 0, the same as btn1.
        If chkHinweisAus.Checked Then iAuswahl = 0
        Me.Close()
    End Sub

    Private Sub frmAuswahl_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                Hilfe.pdfNamedDest(strHelp, "")
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Hilfe.pdfNamedDest(strHelp, "")
    End Sub

    Private Sub chkHinweisAus_CheckedChanged(sender As Object, e As EventArgs) Handles chkHinweisAus.CheckedChanged
        ' Ticking the box in an options dialog closes it at once with 1.
        Dim bOption As Boolean = lblAuswahl.Text.Contains("Optionen")
        If bOption Then
            If chkHinweisAus.Checked Then
                iAuswahl = 1
                Me.Close()
            End If
        End If
        ' This runs on every change, and if both conditions hold, the later assignment leaves 0.
        If strHelp.Contains("Watch") Then
            iAuswahl = 0
            Me.Close()
        End If
    End Sub

    Private Sub btn3_MouseHover(sender As Object, e As EventArgs) Handles btn1.MouseHover, btn2.MouseHover, btn3.MouseHover
        Dim btn As Button = CType(sender, Button)
        ' getBtnPic receives the current image and the hover state, and its result replaces the
        ' image.
        btn.Image = btnPics.getBtnPic(btn.Image, True)
    End Sub

    Private Sub btn3_MouseLeave(sender As Object, e As EventArgs) Handles btn1.MouseLeave, btn2.MouseLeave, btn3.MouseLeave
        Dim btn As Button = CType(sender, Button)
        btn.Image = btnPics.getBtnPic(btn.Image, False)
    End Sub

    Private Sub frmAuswahl_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Only when the caller sets bStart is the dialog brought to the front and focused.
        If bStart Then
            Me.Activate()
            Me.Select()
        End If
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        MsgBox(i2Text(1), MsgBoxStyle.Information, rv.gMsgBoxCaption)
    End Sub

    Private Sub lblShop_Click(sender As Object, e As EventArgs) Handles lblShop.Click
        ' OpenDoc reports failure with False, which triggers the error message.
        If Not OpenDoc("https://shop.example/app/shop?utm_source=app&utm_medium=click&utm_campaign=download") Then
            MsgBox("galvimex.python: Shop kann nicht geöffnet werden", MsgBoxStyle.Critical, rv.gMsgBoxCaption)
        End If
    End Sub
End Class
