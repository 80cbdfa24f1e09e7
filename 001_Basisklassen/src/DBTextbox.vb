' Wraps an inner TextBox: every text change is copied into Wert and raises WertWurdeGeändert. User
' edits by cut, paste, undo or Delete also tell the hosting DatenfensterMitDetail form that the
' record changed. For Ctrl+X and Ctrl+V, KeyDown stores the current text and queues
' ButtonsNachTastendruck with BeginInvoke. That check runs after the key has been processed and
' notifies the form only if the text actually differs. Context-menu actions notify the form
' without such a check, except Kopieren, which never does.
Imports ADODB
Public Class DBTextbox

	Public Event WertWurdeGeändert(ByVal sender As Object, ByVal e As EventArgs)


	Private _Text As String

	''' <summary>
	''' Snapshot taken on Ctrl+X or Ctrl+V, compared against the new text in ButtonsNachTastendruck.
	''' </summary>
	Private _TextVorTastendruck As String


#Region "TextBox.KeyDown"

	Private Sub TextBox_KeyDown(ByVal sender As Object, _
	 ByVal e As System.Windows.Forms.KeyEventArgs) _
	 Handles TextBox.KeyDown

		Try


			' This fires on key down, before the cut or paste is applied. TextChanged raises the
			' event once the text changes; the buttons are adjusted afterwards if the text changed.
			If e.Control AndAlso (e.KeyCode = Keys.X Or e.KeyCode = Keys.V) Then
                '  Strg+X, Strg+V
                _TextVorTastendruck = TextBox.Text
                ' BeginInvoke posts the call to the message queue, so it runs after the TextBox
                ' has applied the cut or paste; a direct call would still see the old text.
                Me.BeginInvoke(New MethodInvoker(AddressOf ButtonsNachTastendruck))
            End If

			' Delete notifies the form at once, even when nothing is deleted.
			If e.KeyCode = Keys.Delete Then
				ButtonsAnpassen()
			End If


		Catch ex As Exception
			Fehlermeldung(ex, "DBTextbox", "KeyDown")
		End Try

	End Sub

#End Region

#Region "ButtonsAnpassen"

	Private Sub ButtonsNachTastendruck()
		If TextBox.Text <> _TextVorTastendruck Then
			ButtonsAnpassen()
		End If
	End Sub

	Private Sub ButtonsAnpassen()

		Try

			' If the control sits on no form or on another form type, the conversion or call
			' throws, and the empty Catch ignores it.
			Dim F As DatenfensterMitDetail = Me.FindForm
			F.ButtonsAnpassen(ButtonsStatus.DatenSatzGeändert)

		Catch

		End Try

	End Sub

#End Region


#Region "TextChanged"
	Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged

		Try


            ' Wert is assigned before the event is raised, so handlers already read the new text.
            Wert = TextBox.Text
            RaiseEvent WertWurdeGeändert(Me, e)
		Catch ex As Exception

			Fehlermeldung(ex, Me.ToString, "TextChanged")


		End Try

	End Sub
#End Region


#Region "Kontextmenü"

    Private Sub KontextMenü_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles KontextMenü.ItemClicked
        Dim EintragText As String = e.ClickedItem.Text
        ' Dispatches on the entry's display text, so a renamed menu entry no longer triggers any
        ' action.
        Select Case EintragText
            Case "Ausschneiden"
                TextBox.Cut()
                Me.ButtonsAnpassen()
            Case "Einfügen"
                TextBox.Paste()
                Me.ButtonsAnpassen()
            Case "Kopieren"
                TextBox.Copy()
            Case "Rückgängig"
                TextBox.Undo()
                Me.ButtonsAnpassen()
        End Select
    End Sub

#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        TextBox.MaxLength = 255

    End Sub

    Private Sub DBTextbox_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        ' Copies the control's font to the inner TextBox, so setting Font on this control restyles
        ' the text.
        TextBox.Font = New Font(Me.Font, Me.Font.Style)
    End Sub

End Class
