' Edits the risk rating of hazard rows in a risk assessment and keeps each row's type code
' consistent with that rating and with whether the row has measures. All methods are Shared and
' share state: the last chosen risk, and the inherited _TypNr and _ZeileNr fields that select and
' retype the current row. EditRisk, ApplyRowType and RemoveMeasures first work out a new _TypNr.
' ApplyRowType and RemoveMeasures then call UpdateRowType to write it back. The hazard table is
' loaded lazily and filtered by the row types present in the hierarchy.
Imports Basisklassen

Friend Class RiskRowEditor
    Inherits GefBUZeile
    ''' <summary>
    ''' Last risk chosen in the dialog; set to Risiko.Leer when the dialog is cancelled.
    ''' </summary>
    Private Shared _Risiko As Risiko
    Private Shared _ZeilenTabelleGefährdungen As DatenbankDaten

    Friend Shared ReadOnly Property CurrentRisk As Risiko
        Get
            Return _Risiko
        End Get
    End Property

    Public Shared ReadOnly Property RiskDatabase As DatenbankDaten
        Get
            ' Lazy load on first access. A failed load leaves the object created but without
            ' loaded data, so later reads do not retry.
            If IsNothing(_ZeilenTabelleGefährdungen) = True Then LoadDatabase()
            Return _ZeilenTabelleGefährdungen
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the data reports it is loaded. Exit Try skips the Return True, so a
    ''' not-loaded table falls through to End Function and yields False. With
    ''' AktualisierungVonServerErzwingen = True no filter is set.
    ''' </summary>
    Friend Shared Function LoadDatabase(Optional AktualisierungVonServerErzwingen As Boolean = False) As Boolean
        Try
            _ZeilenTabelleGefährdungen = New DatenbankDaten(GefBUTabelle.Gefährdungen)

            ' The loop runs at most once and serves as a conditional block: Exit Do always leaves
            ' it after the filter is set.
            Do Until AktualisierungVonServerErzwingen = True

                Dim whereBedingungen = Gefährdungsbeurteilung.Hierarchy.WerteListe(GefBUSp.ZeilenTyp)

                Dim wo As String
                ' An empty value list is replaced by a fixed literal so the IN clause never has
                ' empty parentheses.
                Select Case whereBedingungen
                    Case ""
                        wo = "'00000000-0000-0000-0000-000000000000'"
                    Case Else
                        wo = whereBedingungen
                End Select

                _ZeilenTabelleGefährdungen.SetWhereBedingung(" [TypNr] In (" & wo & ")", "")

                Exit Do

            Loop


            If _ZeilenTabelleGefährdungen.DatenSindGeladen = False Then
                Exit Try

            End If

            Return True

        Catch ex As Exception
            Fehlermeldung(ex, "RiskRowEditor", NameOf(LoadDatabase))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows the risk dialog. On OK it maps the current row type to the variant for the chosen
    ''' risk, then saves.
    ''' </summary>
    Friend Shared Sub EditRisk()
        Try
            Dim r As New RisikoFenster
            Select Case r.ShowDialog
                Case DialogResult.OK
                    _Risiko = r.Risiko
                    ' The rating is only applied within a family. Rows with measures stay with
                    ' measures and rows without stay without. Any other row type keeps its _TypNr.
                    Select Case GefBUZeile._TypNr
                        Case ZeilenTyp.Gefährdung, ZeilenTyp.GefährdungGroß, ZeilenTyp.GefährdungMittel, ZeilenTyp.GefährdungGering, ZeilenTyp.GefährdungNochNichtBewertet
                            If _Risiko = Risiko.Gering Then
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungGering
                            ElseIf _Risiko = Risiko.Mittel Then
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungMittel
                            ElseIf _Risiko = Risiko.Hoch Then
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungGroß
                            Else
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungNochNichtBewertet
                            End If
                        Case ZeilenTyp.GefährdungMitMaßnahmen, ZeilenTyp.GefährdungGroßMitMaßnahmen, ZeilenTyp.GefährdungMittelMitMaßnahmen, ZeilenTyp.GefährdungGeringMitMaßnahmen, ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
                            If _Risiko = Risiko.Gering Then
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungGeringMitMaßnahmen
                            ElseIf _Risiko = Risiko.Mittel Then
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungMittelMitMaßnahmen
                            ElseIf _Risiko = Risiko.Hoch Then
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungGroßMitMaßnahmen
                            Else
                                GefBUZeile._TypNr = ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
                            End If
                    End Select
                    ' SaveCurrent runs only if SaveAssignment succeeds. Its result is not checked.
                    If Gefährdungsbeurteilung.SaveAssignment = True Then
                        If Gefährdungsbeurteilung.SaveCurrent() = True Then
                        End If
                    End If
                Case Else
                    _Risiko = Risiko.Leer
            End Select
        Catch ex As Exception
            Fehlermeldung(ex, "RiskRowEditor", NameOf(EditRisk))
        End Try
    End Sub

    ''' <summary>
    ''' Converts the stored type of row ZeilenNr into its "with measures" variant. For example, a
    ''' stored 9 or 13 both become GefährdungMittelMitMaßnahmen.
    ''' </summary>
    Friend Shared Function ApplyRowType(ZeilenNr As Integer) As Boolean
        GefBUZeile._ZeileNr = ZeilenNr
        ' Has no Try block, so a missing row or a non-numeric type raises to the caller.
        Select Case Integer.Parse(Gefährdungsbeurteilung.Hierarchy.DatenZeile(GefBUZeile._ZeileNr.ToString)(GefBUSp.ZeilenTyp).ToString)
            Case 10, 14
                GefBUZeile._TypNr = ZeilenTyp.GefährdungGeringMitMaßnahmen
            Case 9, 13
                GefBUZeile._TypNr = ZeilenTyp.GefährdungMittelMitMaßnahmen
            Case 8, 12
                GefBUZeile._TypNr = ZeilenTyp.GefährdungGroßMitMaßnahmen
            Case 11, 15
                GefBUZeile._TypNr = ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
            Case 6, 7
                GefBUZeile._TypNr = ZeilenTyp.GefährdungMitMaßnahmen
            ' Only a message is shown. _TypNr keeps its previous value, UpdateRowType still runs
            ' and True is returned.
            Case Else
                Fehlermeldung("Wert nicht erwartet")
        End Select
        UpdateRowType()
        Return True
    End Function

    ''' <summary>
    ''' Inverse of ApplyRowType: each "with measures" type is mapped back to its plain variant.
    ''' </summary>
    Friend Shared Function RemoveMeasures() As Boolean
        Try
            ' Starts from the type stored in the data row, not from the cached _TypNr.
            Dim ZeilenTypNr As Integer = Integer.Parse(GefBUZeile._DatenZeile(GefBUSp.ZeilenTyp).ToString)
            GefBUZeile._TypNr = CType(ZeilenTypNr, ZeilenTyp)
            Select Case GefBUZeile._TypNr
                Case ZeilenTyp.GefährdungGeringMitMaßnahmen
                    GefBUZeile._TypNr = ZeilenTyp.GefährdungGering
                Case ZeilenTyp.GefährdungGroßMitMaßnahmen
                    GefBUZeile._TypNr = ZeilenTyp.GefährdungGroß
                Case ZeilenTyp.GefährdungMittelMitMaßnahmen
                    GefBUZeile._TypNr = ZeilenTyp.GefährdungMittel
                Case ZeilenTyp.GefährdungNochNichtBewertetMitMaßnahmen
                    GefBUZeile._TypNr = ZeilenTyp.GefährdungNochNichtBewertet
                Case ZeilenTyp.GefährdungMitMaßnahmen
                    GefBUZeile._TypNr = ZeilenTyp.Gefährdung
                ' Any unmatched type, including plain variants that already have a risk, falls
                ' back to the generic Gefährdung.
                Case Else
                    GefBUZeile._TypNr = ZeilenTyp.Gefährdung
            End Select
            UpdateRowType()

            Return True
        Catch ex As Exception
            Fehlermeldung(ex, "RiskRowEditor", NameOf(RemoveMeasures))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks only direct child nodes. Returns False as soon as one child's row has type 17, and
    ''' True when none do or there are no children.
    ''' </summary>
    Friend Shared Function ValidateNodes(Knoten As TreeNode) As Boolean
        Try
            For Each UnterKnoten As TreeNode In Knoten.Nodes
                ' Each child's Tag must hold a row number. _ZeileNr is left at the last child
                ' examined.
                GefBUZeile._ZeileNr = CInt(UnterKnoten.Tag)
                If Integer.Parse(GefBUZeile._DatenZeile(GefBUSp.ZeilenTyp).ToString) = 17 Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            ' No Return follows, so after an exception the function returns the Boolean default,
            ' False.
            Fehlermeldung(ex, "RiskRowEditor", NameOf(ValidateNodes))
        End Try
    End Function

End Class
