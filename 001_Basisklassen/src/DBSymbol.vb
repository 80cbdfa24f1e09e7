''' <summary>
''' Shows a symbol image for the text in its TextBox. Each text change refreshes the tooltips and
''' calls SymbolAnzeigen. SymbolAnzeigen looks the text up as "Bezeichnung" in the lookup table,
''' reads the "Datei" value of the matching row, and loads that file from the wmf subfolder of the
''' symbols directory into pbSymbol. The picture is cleared first, so the text "Nicht zugeordnet" or
''' a text with no matching row leaves it empty. Derived classes call NeuZugeordnet to raise
''' SymbolWurdeNeuZugeordnet with the instance itself. Errors are passed to Fehlermeldung with class
''' and method name instead of being thrown on.
''' </summary>
Public MustInherit Class DBSymbol
#Region "Variablendeklaration"
	''' <summary>
	''' WithEvents lets derived classes handle this table's events with Handles clauses. It must be
	''' set before SymbolAnzeigen looks up any text other than "Nicht zugeordnet", or that call
	''' fails and is reported through Fehlermeldung.
	''' </summary>
	Protected WithEvents _LookupTabelle As LookupTable
	Protected _InitialeSymbolGruppe As String
	Protected _InitialeSymbolGruppeMussEingehaltenWerden As Boolean
#End Region

#Region "Eigenschaften"

	Public Property LookupTabelle() As LookupTable
		Get
			Return Me._LookupTabelle
		End Get
		Set(ByVal Wert As LookupTable)
			Me._LookupTabelle = Wert
		End Set
	End Property

	Public ReadOnly Property KeySpalte() As String
		Get
			' Returns element 0 of the lookup table through its default indexer.
			Return Me._LookupTabelle(0)
		End Get
	End Property

	Public Property InitialeSymbolGruppe() As String
		Get
			Return _InitialeSymbolGruppe
		End Get
		Set(ByVal Value As String)
			_InitialeSymbolGruppe = Value
		End Set
	End Property

	Public Property InitialeSymbolGruppeMussEingehaltenWerden() As Boolean
		Get
			Return _InitialeSymbolGruppeMussEingehaltenWerden
		End Get
		Set(ByVal Value As Boolean)
			_InitialeSymbolGruppeMussEingehaltenWerden = Value
		End Set
	End Property
#End Region

#Region "Ereignisse einbinden"

	Public Event SymbolWurdeNeuZugeordnet(ByVal Symbol As DBSymbol)
#End Region


	Protected Overloads Sub NeuZugeordnet()

		RaiseEvent SymbolWurdeNeuZugeordnet(Me)
	End Sub

#Region "Textbox-Text geändert (neue Auswahl)"

	Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged

		Try
            ' Exact, case-sensitive comparison; any other text, including an empty one, becomes
            ' the tooltip as it stands.
            If TextBox.Text = "Nicht zugeordnet" Then
				ToolTip1.SetToolTip(pbSymbol, "<Nicht zugeordnet>. Bitte hier klicken, um Wert zu ändern.")
				ToolTip1.SetToolTip(TextBox, "<Nicht zugeordnet>. Bitte auf das weiße Quadrat klicken, um den Wert zu ändern.")
			Else
                ToolTip1.SetToolTip(pbSymbol, TextBox.Text)
                ToolTip1.SetToolTip(TextBox, TextBox.Text)
			End If

			Me.SymbolAnzeigen()

		Catch ex As Exception
			Fehlermeldung(ex, "DBSymbol", "TextBox_TextChanged")
		End Try

	End Sub
#End Region

#Region "SymbolAnzeigen"

	Public Sub SymbolAnzeigen()
		Try
			Dim DatenSpalte As New DatenbankSpalte("Bezeichnung", Me.TextBox.Text, DbType.String, "")
            If DatenSpalte.Wert = "Nicht zugeordnet" Then
				Me.pbSymbol.Image = Nothing

				Return

			End If
			' Cleared before the lookup, so the previous image never stays when the new text has
			' no matching row.
			Me.pbSymbol.Image = Nothing
			' Datei zur Bezeichnung aus Lookup-Tabelle anfügen
            If Me._LookupTabelle.DatenZeileVorhanden(DatenSpalte) Then
                ' Reached only when a row matches. Otherwise no image is shown.
                Dim DateiName As String = _
                  Me.LookupTabelle.DatenWert2(DatenSpalte, "Datei")

                ' Checks the bracketed lower-case spelling "<nicht zugeordnet>", which differs
                ' from the "Nicht zugeordnet" handled above.
                If DatenSpalte.Wert <> "<nicht zugeordnet>" Then
                    ' The path is plain concatenation, so SymboleVerzeichnis needs a trailing
                    ' backslash: "Sym\" with file "a.wmf" gives "Sym\wmf\a.wmf".
                    Bild.Anzeigen(Me.pbSymbol, Einstellungen.SymboleVerzeichnis & "wmf\" & DateiName, True)
                End If

            End If


		Catch ex As Exception
			Fehlermeldung(ex, "DBSymbol", "SymbolAnzeigen")
		End Try
	End Sub

#End Region

End Class
