''' <summary>
''' A rich-text editor that keeps its RTF content in the inherited Wert. Typing copies the box's RTF
''' into Wert. Leave sets a flag so the next text change restores Wert into the box, and Enter
''' clears it. Aufzählung toggles bullets on the selection. The context menu runs cut, paste or copy
''' by item text.
''' </summary>
Public Class DBRichTextbox
	Inherits DBSteuerelement
	Public Delegate Sub WertWurdeGeändertEventHandler(ByVal Wie As String)
	Public Event WertWurdeGeändert As WertWurdeGeändertEventHandler
	''' <summary>
	''' Set by Leave; cleared by Enter or by the first text change after leaving.
	''' </summary>
	Private _FeldWirdVerlassen As Boolean = False
	''' <summary>
	''' After Leave, the next text change before the box is entered again reloads Wert into the box
	''' instead of storing the box into Wert.
	''' </summary>
	Private Sub RichTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox.TextChanged
		Try
			If Not _FeldWirdVerlassen Then
				Wert = RichTextBox.Rtf
			Else
				' The flag is reset before Rtf is assigned, so a text change raised by that
				' assignment takes the storing branch and does not restore again.
				_FeldWirdVerlassen = False
				RichTextBox.Rtf = Wert
			End If

		Catch ex As Exception
			Fehlermeldung(ex, "DBRichTextBox", "TextChanged")
		End Try
	End Sub

	Sub Aufzählung()
		Try
			If RichTextBox.SelectionBullet Then
				RichTextBox.SelectionBullet = False
			Else
				RichTextBox.SelectionBullet = True
				' New bullets start at indent 0 with a 12-pixel hanging indent, so wrapped lines
				' line up under the text rather than the bullet.
				RichTextBox.SelectionIndent = 0
				RichTextBox.SelectionHangingIndent = 12
			End If
			' Wert is updated after either branch, so the format change is kept.
			Wert = RichTextBox.Rtf
		Catch ex As Exception
			Fehlermeldung(ex, "DBRichTextBox", "Aufzählung")

		End Try
	End Sub

	Private Sub RichTextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox.Leave
		_FeldWirdVerlassen = True
	End Sub

	Private Sub RichTextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox.Enter
		_FeldWirdVerlassen = False
	End Sub

	Private Sub KontextMenü_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles KontextMenü.ItemClicked
		Dim cMenüPunkt As String
		cMenüPunkt = e.ClickedItem.Text
		' Items are matched by their displayed text, and any other text does nothing.
		If cMenüPunkt = "Ausschneiden" Then
			RichTextBox.Cut()
		ElseIf cMenüPunkt = "Einfügen" Then
			RichTextBox.Paste()
		ElseIf cMenüPunkt = "Kopieren" Then
			RichTextBox.Copy()
		End If
	End Sub
End Class
