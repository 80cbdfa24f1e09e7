' Drives a combo box whose lookup button edits the underlying lookup table. A click first checks
' master-data permission, remembers the current value and raises LookupClicked. It then either
' re-binds the data source or shows the remembered value again. Re-binding happens only when the
' table has reported an update, insert or delete since the last re-bind, and only if re-binding
' has not been switched off. Entering an empty box over an empty lookup table runs the button
' click at once.
Option Explicit On
Option Strict On

Public Class DBComboboxLookup

    Public Event LookupClicked(ByVal sender As Object)


    ''' <summary>
    ''' Shared, so a single assignment through StammdatenBerechtigung applies to every instance; it
    ''' defaults to True.
    ''' </summary>
    Protected Shared _StammdatenBerechtigung As Boolean = True

    Public Shared WriteOnly Property StammdatenBerechtigung() As Boolean
        Set(ByVal value As Boolean)
            _StammdatenBerechtigung = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the click never re-binds, even after table changes, and always restores the
    ''' earlier value instead.
    ''' </summary>
    Protected _DatenQuelleNieNeuZuordnen As Boolean = False            'normalerweise false

    Public WriteOnly Property DatenQuelleNieNeuZuordnen() As Boolean
        Set(ByVal value As Boolean)
            _DatenQuelleNieNeuZuordnen = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the table-change handler below and cleared only after a re-bind in btnLookup_Click.
    ''' </summary>
    Private _DatenQuelleMussNeuZugeordnetWerden As Boolean            'wenn sich in der Combobox selber etwas ändert


    Private Sub ComboBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox.Enter
        Try
            If IsNothing(LookupTabelle) Then
                FehlermeldungFalscheÜbergabeParameter("DBComboboxLookup", "Enter")
                Exit Sub
            End If

            ' With no text and no records there is nothing to pick, so the lookup is opened
            ' directly and the drop-down is closed again.
            If ComboBox.Text = "" And LookupTabelle.AnzahlDatensätze = 0 Then
                btnLookup_Click(sender, e)
                ComboBox.DroppedDown = False
            End If

        Catch ex As Exception

        End Try
    End Sub


    Private Sub btnLookup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLookup.Click
        Try
            Cursor = Cursors.WaitCursor

            'stehen entsprechende Stammdatenberechtigungen?
            If BerechtigungVorhanden() = False Then Exit Sub

            ' Taken before the event is raised, so the value shown before the click is the one
            ' handed to BisherigenWertAnzeigen.
            Dim _AktWert As String = Wert

            'Ereignis auswerten
            RaiseEvent LookupClicked(Me)

            If _DatenQuelleMussNeuZugeordnetWerden And _DatenQuelleNieNeuZuordnen = False Then
                'Tabelle neu zuordnen
                If DatenquelleNeuZuordnen() = Windows.Forms.DialogResult.No Then
                End If
                ' Cleared whatever DatenquelleNeuZuordnen returns, so the next click re-binds only
                ' after a new table change.
                _DatenQuelleMussNeuZugeordnetWerden = False
            Else
                'keine neue Tabelle zuordnen
                BisherigenWertAnzeigen(_AktWert)
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "DBComboBoxLookup", "LookupClick")
        Finally
            ' Runs also after the early Exit Sub on missing permission, so the wait cursor is
            ' always reset.
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub _LookupTabelle_DatenwurdenGeändert() Handles _LookupTabelle.DatenSatzWurdeAktualisiert, _LookupTabelle.DatenSatzWurdeEingefügt, _LookupTabelle.DatenSatzWurdeGelöscht
        _DatenQuelleMussNeuZugeordnetWerden = True
    End Sub

    ''' <summary>
    ''' Returns False only in the network version without permission, or on an error; otherwise
    ''' True.
    ''' </summary>
    Public Function BerechtigungVorhanden() As Boolean
        Try
            'Sind wir in Netzwerkversion, und hat der User keine entsprechenden Stammdatenberechtigungen?
            If Datenbank.IstNetwerkVersion AndAlso _StammdatenBerechtigung = False Then
                MsgBox("Sie haben nicht die Berechtigung, Stammdaten zu bearbeiten.", MsgBoxStyle.Exclamation, "Hinweis")
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DBComboBoxLookup", "BerechtigungVorhanden")
            Return False
        End Try
    End Function
End Class
