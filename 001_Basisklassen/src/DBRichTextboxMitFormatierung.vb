''' <summary>
''' Keeps a rich text box's RTF mirrored into the inherited Wert string and adds formatting through
''' menus. TextChanged normally copies the box's Rtf into Wert. After Leave has set the flag, the
''' next TextChanged instead reloads the box from Wert and clears the flag; Enter also clears it.
''' Both bullet toggles write Rtf into Wert themselves, while the font and style items only change
''' the selection font. Exceptions are passed to Globales.Fehlermeldung.
''' </summary>
Public Class DBRichTextboxMitFormatierung
    Inherits DBSteuerelement

    ''' <summary>
    ''' Set on Leave and cleared on Enter; a TextChanged in between restores the box from Wert
    ''' instead of overwriting Wert.
    ''' </summary>
    Private _FeldWirdVerlassen As Boolean = False

    ''' <summary>
    ''' The flag is cleared before Rtf is assigned, so if that assignment raises TextChanged again,
    ''' the handler takes the first branch and copies the reloaded Rtf back into Wert.
    ''' </summary>
    Private Sub RichTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox.TextChanged
        Try
            If _FeldWirdVerlassen = False Then
                Me.Wert = RichTextBox.Rtf
            Else
                _FeldWirdVerlassen = False
                RichTextBox.Rtf = Me.Wert
            End If
        Catch fehler As Exception
            Globales.Fehlermeldung(fehler, "DBRichTextBox", "TextChanged")
        End Try
    End Sub

    'Aufzählungszeichen
    Public Sub Aufzählung()
        Try
            ' Turning bullets off leaves the current indents unchanged. Turning them on sets no
            ' left indent and a hanging indent of 12, so wrapped lines line up past the bullet.
            If Me.RichTextBox.SelectionBullet Then
                Me.RichTextBox.SelectionBullet = False
            Else
                Me.RichTextBox.SelectionBullet = True
                Me.RichTextBox.SelectionIndent = 0
                Me.RichTextBox.SelectionHangingIndent = 12

            End If
            ' Wert is refreshed here directly, so the bullet change reaches Wert without relying
            ' on TextChanged.
            Me.Wert = RichTextBox.Rtf
        Catch fehler As Exception
            Globales.Fehlermeldung(fehler, "DBRichTextBox", "Aufzählung")
        End Try
    End Sub

    Private Sub RichTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox.Leave
        _FeldWirdVerlassen = True
    End Sub

    Private Sub RichTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox.Enter
        _FeldWirdVerlassen = False
    End Sub

    Private Sub KontextMenü_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CutCopynPaste.ItemClicked
        ' Items are matched by their displayed caption. Renaming a menu entry's text silently
        ' stops it from working, and unmatched items do nothing.
        Dim bez As String = e.ClickedItem.Text
        Select Case bez
            Case "Ausschneiden"
                RichTextBox.Cut()
            Case "Einfügen"
                RichTextBox.Paste()
            Case "Kopieren"
                RichTextBox.Copy()
        End Select
    End Sub

    Private Sub ZeichenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeichenToolStripMenuItem.Click
        Try
            Using fdZeichen As FontDialog = New FontDialog()
                ' Cancelling the dialog leaves the selection unchanged. The chosen font replaces
                ' the whole selection font, including its style.
                If fdZeichen.ShowDialog() = DialogResult.OK Then Me.RichTextBox.SelectionFont = fdZeichen.Font
            End Using
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "TsFormatButton", "ZeichenToolStripMenuItem_Click")
        End Try
    End Sub


    Private Sub FettToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FettToolStripMenuItem.Click
        Try
            ' SelectionFont is Nothing when the selection mixes fonts. Reading Bold then throws,
            ' and the catch reports the error.
            If Me.RichTextBox.SelectionFont.Bold Then
                ' Removing bold rebuilds the style from underline and italic only. Example:
                ' Bold|Italic gives Regular Or Italic, which is Italic.
                Me.RichTextBox.SelectionFont = New Font(Me.RichTextBox.SelectionFont, If(Me.RichTextBox.SelectionFont.Underline, FontStyle.Underline, FontStyle.Regular) Or If(Me.RichTextBox.SelectionFont.Italic, FontStyle.Italic, FontStyle.Regular))
            Else
                ' Or keeps every existing style flag and adds Bold.
                Me.RichTextBox.SelectionFont = New Font(Me.RichTextBox.SelectionFont, Me.RichTextBox.SelectionFont.Style Or FontStyle.Bold)
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "TsFormatButton", "FettToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub KursivToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KursivToolStripMenuItem.Click
        Try
            If Me.RichTextBox.SelectionFont.Italic Then
                ' Removing italic keeps only bold and underline. Example: Italic|Underline gives
                ' Underline.
                Me.RichTextBox.SelectionFont = New Font(Me.RichTextBox.SelectionFont, If(Me.RichTextBox.SelectionFont.Bold, FontStyle.Bold, FontStyle.Regular) Or If(Me.RichTextBox.SelectionFont.Underline, FontStyle.Underline, FontStyle.Regular))
            Else
                Me.RichTextBox.SelectionFont = New Font(Me.RichTextBox.SelectionFont, Me.RichTextBox.SelectionFont.Style Or FontStyle.Italic)
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "TsFormatButton", "KursivToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub UnterstrichenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnterstrichenToolStripMenuItem.Click
        Try
            If Me.RichTextBox.SelectionFont.Underline Then
                ' Removing underline keeps only bold and italic. Example: Bold|Underline gives
                ' Bold.
                Me.RichTextBox.SelectionFont = New Font(Me.RichTextBox.SelectionFont, If(Me.RichTextBox.SelectionFont.Bold, FontStyle.Bold, FontStyle.Regular) Or If(Me.RichTextBox.SelectionFont.Italic, FontStyle.Italic, FontStyle.Regular))
            Else
                Me.RichTextBox.SelectionFont = New Font(Me.RichTextBox.SelectionFont, Me.RichTextBox.SelectionFont.Style Or FontStyle.Underline)
            End If


        Catch ex As Exception
            Globales.Fehlermeldung(ex, "TsFormatButton", "FettToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle and Wert update as Aufzählung, triggered from the format menu.
    ''' </summary>
    Private Sub AufzählungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AufzählungToolStripMenuItem.Click
        Try
            If Me.RichTextBox.SelectionBullet Then
                Me.RichTextBox.SelectionBullet = False
            Else
                Me.RichTextBox.SelectionBullet = True
                Me.RichTextBox.SelectionIndent = 0
                Me.RichTextBox.SelectionHangingIndent = 12

            End If
            Me.Wert = RichTextBox.Rtf
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "TsFormatButton", "Aufzählung")
        End Try

    End Sub

    Private Sub btnFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        'Formatierungskontextmenü anzeigen
        Dim punkt As Point = Control.MousePosition
        ' Shifts the menu up by its own height so it opens above the cursor. Example: mouse Y 500
        ' and menu height 80 open the menu at Y 420.
        punkt.Y -= Me.Formatierung.Height
        Me.Formatierung.Show(punkt)
    End Sub


    Private Sub RichTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox.KeyPress

    End Sub

    Private Sub RichTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing Enter keeps the key from reaching the box, so no paragraph break can be
            ' typed this way.
            e.SuppressKeyPress = True
        End If
    End Sub
End Class
