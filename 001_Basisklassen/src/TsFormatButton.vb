''' <summary>
''' Adds a toolbar button that formats the selected text of the RichTextBox handed to its
''' constructor. Clicking the button opens a context menu just above the mouse pointer. Each menu
''' item acts on the current selection: one picks a font through a dialog, three toggle bold, italic
''' or underline, and one toggles bullets. Every handler catches its own exceptions and passes them
''' to Fehlermeldung, so a failed format action never leaves the handler.
''' </summary>
Public Class TsFormatButton
    Inherits TsButton

    ''' <summary>
    ''' Set once in the constructor and read by every menu handler; they all assume it is not
    ''' Nothing.
    ''' </summary>
    Private _RichTextBox As RichTextBox

    ''' <summary>
    ''' ButtonLeiste, MarginRight and Position go unchanged to the base constructor, which also gets
    ''' the caption, image and tooltip.
    ''' </summary>
    Public Sub New(ByVal RtfFeld As RichTextBox, ByRef ButtonLeiste As ToolStrip, Optional ByVal MarginRight As Integer = 5, Optional ByVal Position As Integer = -1)
        MyBase.New("Format...", ButtonBilder.Formatieren, "Markierten Text formatieren", ButtonLeiste, MarginRight, Position)

        InitializeComponent()
        ' Assigned after InitializeComponent, so the field is set before any menu handler can run.
        _RichTextBox = RtfFeld

    End Sub

    Private Sub TsFormatButton_Click(sender As Object, e As EventArgs) Handles Me.Click
        Try
            Dim Pos As Point = Control.MousePosition
            ' Control.MousePosition is in screen coordinates. With the pointer at Y = 500 and a
            ' menu 120 high, the menu opens at Y = 380, so its lower edge sits at the pointer.
            Pos.Y -= KontextMenü.Height
            KontextMenü.Show(Pos)

        Catch ex As Exception
            Fehlermeldung(ex, "TsFormatButton", "btnTextbausteine_Click")
        End Try
    End Sub

    Private Sub ZeichenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZeichenToolStripMenuItem.Click
        Try
            Using Dlg As New FontDialog
            ' On Cancel the selection keeps its font.
            If Dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The dialog's font replaces the selection's whole font, including any bold,
                ' italic or underline it had.
                _RichTextBox.SelectionFont = Dlg.Font
            End If
            End Using
        Catch ex As Exception
            Fehlermeldung(ex, "TsFormatButton", "ZeichenToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub FettToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FettToolStripMenuItem.Click
        Try
            ' Each toggle switches its own style and keeps the others, so bolding italic text
            ' makes it bold italic. SelectionFont is Nothing when the selection mixes fonts, and
            ' the resulting exception ends in the Catch.
            If _RichTextBox.SelectionFont.Bold = True Then
                ' And Not clears only the bold bit. Bold Or Italic (1 Or 2 = 3) And Not Bold (1)
                ' gives 2, which is Italic alone.
                _RichTextBox.SelectionFont = New Font(_RichTextBox.SelectionFont, _RichTextBox.SelectionFont.Style And Not FontStyle.Bold)
            Else
                _RichTextBox.SelectionFont = New Font(_RichTextBox.SelectionFont, _RichTextBox.SelectionFont.Style Or FontStyle.Bold)
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "TsFormatButton", "FettToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub KursivToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KursivToolStripMenuItem.Click
        Try
            If _RichTextBox.SelectionFont.Italic = True Then
                ' Same toggle pattern as bold, using the Italic bit (2).
                _RichTextBox.SelectionFont = New Font(_RichTextBox.SelectionFont, _RichTextBox.SelectionFont.Style And Not FontStyle.Italic)
            Else
                _RichTextBox.SelectionFont = New Font(_RichTextBox.SelectionFont, _RichTextBox.SelectionFont.Style Or FontStyle.Italic)
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "TsFormatButton", "KursivToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub UnterstrichenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnterstrichenToolStripMenuItem.Click
        Try
            ' Same toggle pattern, using the Underline bit (4).
            If _RichTextBox.SelectionFont.Underline = True Then
                _RichTextBox.SelectionFont = New Font(_RichTextBox.SelectionFont, _RichTextBox.SelectionFont.Style And Not FontStyle.Underline)
            Else
                _RichTextBox.SelectionFont = New Font(_RichTextBox.SelectionFont, _RichTextBox.SelectionFont.Style Or FontStyle.Underline)
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "TsFormatButton", "FettToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub AufzählungToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AufzählungToolStripMenuItem.Click
        Try
            If _RichTextBox.SelectionBullet Then
                _RichTextBox.SelectionBullet = False
            Else
                ' Switching bullets on also resets the indent to 0 and sets a hanging indent of 12
                ' pixels, so wrapped lines start under the text and not under the bullet.
                ' Switching off leaves the indents as they were.
                _RichTextBox.SelectionBullet = True
                _RichTextBox.SelectionIndent = 0
                _RichTextBox.SelectionHangingIndent = 12

            End If
        Catch ex As Exception
            Fehlermeldung(ex, "TsFormatButton", "Aufzählung")
        End Try
    End Sub
End Class
