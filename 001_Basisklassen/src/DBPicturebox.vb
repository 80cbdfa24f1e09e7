''' <summary>
''' A combo box over a lookup table that also shows a picture for the chosen entry. On every text
''' change it clears the picture, skips unassigned entries, looks up the row for KeyWert and loads
''' the file named in its "Datei" column from the "wmf" subfolder of the symbol directory.
''' Bildzeigen picks an entry by key value.
''' </summary>
Public Class DBPicturebox
	Inherits DBCombobox
	Private _OriginalWidth As Int32

	Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox.TextChanged
		Dim cName As String = Me.Name
		Try
			' The picture is cleared first, so every early exit below leaves the box empty.
			pictureBox.Image = Nothing
			If ComboBox.Text = "<nicht zugeordnet>" Or KeyWert = "-1" Then Exit Sub
			If ComboBox.Text.ToLower.Contains("nicht zugeordnet") Or ComboBox.SelectedIndex = -1 Then Exit Sub
			Dim DR As DataRow
			' Lookup or load errors are swallowed here, leaving no picture and no message; only
			' errors outside this block are reported.
			Try
				DR = LookupTabelle.DatenZeile(KeyWert)
				If IsDBNull(DR.Item("Datei")) Then Exit Sub
				If DR.Item("Datei") = "" Then Exit Sub

				Bild.Anzeigen(pictureBox, Einstellungen.SymboleVerzeichnis & "wmf\" & DR.Item("Datei"), True)
				ToolTip1.SetToolTip(pictureBox, ComboBox.Text)
			Catch ex As Exception
			End Try
		Catch ex As Exception
			Fehlermeldung(ex, ToString, "FileAnzeigen")
		End Try
	End Sub

	Public Sub Bildzeigen(Wert As String)
		Try
			For Each Zeile As DataRowView In ComboBox.Items
				' Only the first primary-key column is compared, and the first match wins; with no
				' match the selection stays as it was.
				If Zeile.Item(LookupTabelle.Primärschlüssel(0)) = Wert Then
					ComboBox.SelectedItem = Zeile
					Exit Sub
				End If
			Next
		Catch ex As Exception
			Fehlermeldung(ex, "DBPicturebox", "Bildzeigen")
		End Try
	End Sub
End Class
