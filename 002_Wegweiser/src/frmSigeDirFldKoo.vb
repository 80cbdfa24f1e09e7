' A dialog for building a comma-separated list of coordinator categories and trades in a rich text
' editor. On load, MyDat is filled with the "HilfeFldKoo" data. The parameterless SetGewerke then
' lists each distinct category that is not yet in the text, and it refills that list every time
' the list opens. Committing one of the first four listed entries fills TradeCombo with titles
' from a second query, keyed by that category's HilfeFldKooID; any other entry is appended
' straight to the text. Toolbar buttons restyle the current selection, and the ButtonPanel events
' close the form with OK or Cancel.
Imports lorreVel
Imports C1.Win.C1List

Public Class frmSigeDirFldKoo
    ''' <summary>
    ''' When True, SetGewerke leaves out the category "Neue Gefahrenquelle noch nicht vorhanden", so
    ''' it has to be set before the form loads.
    ''' </summary>
    Public Sigeneu As Boolean
    Private mWidth As Integer = 2 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' This is computed once, from the width the form has when the object is created, and later
    ''' resizing does not change it. For example, a width of 900 gives 300.
    ''' </summary>
    Private mLeft As Integer = CInt(Me.Width / 3)
    ''' <summary>
    ''' Both SetGewerke overloads read the category table held here.
    ''' </summary>
    Private MyDat As DBDaten = New DBDaten(AppGlobals.SecondaryConnection)

    Private Sub frmStartGewerke_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
        AddHandler ButtonPanel.AlteWerteSetzen, AddressOf raus

        Me.KeyPreview = True

        Me.AcceptButton = Me.ButtonPanel.btnOK
        Me.CancelButton = Me.ButtonPanel.btnClose

        Me.Icon = My.Resources.vzk

        ' This has to run before SetGewerke, which walks MyDat.Tabelle.
        MyDat.HoleDaten("HilfeFldKoo", False, False)

        Me.ButtonPanel.HasChanged = False
        SetGewerke()
        ' The editor height follows the form height; for example, 780 / 2.6 gives 300.
        Me.TextEditor.Height = CInt(Me.Height / 2.6)
        Me.TextEditor.SelectionFont = modShared.gFntStd
        Me.TextEditor.Focus()
    End Sub

    Private Sub C1CmbGewerke_FetchRowStyle(sender As Object, e As C1.Win.C1List.FetchRowStyleEventArgs) Handles CoordCombo.FetchRowStyle
        Try
            ' The first four listed rows (indices 0 to 3) stay regular and every later row is
            ' drawn bold. Indices 0 to 3 are also the entries that open the trade list in
            ' SelectionChangeCommitted.
            If e.Row > 3 Then e.CellStyle.Font = New Font(e.CellStyle.Font, FontStyle.Bold)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub SetGewerke()
        'Koordinator Einlesen
        Try
            Dim cmbHeight As Integer = Me.TextEditor.Height
            Dim Wert As String
            Me.CoordCombo.ClearItems()
            Me.CoordCombo.DataMode = DataModeEnum.AddItem
            For Each r As DataRow In MyDat.Tabelle.Rows
                Wert = r.Item("Kategorie").ToString
                ' Both operands of And are evaluated, so the comparison runs even when Sigeneu is
                ' False; only the combined result decides the skip.
                If Sigeneu = True And Wert = "Neue Gefahrenquelle noch nicht vorhanden" Then
                    Continue For
                End If
                ' FindStringExact returns -1 when the category is not yet listed, so duplicate table
                ' rows appear once. Categories already contained in the editor text are left out
                ' as well.
                If CoordCombo.FindStringExact(Wert) <= -1 Then
                    If Not Me.TextEditor.Text.Contains(Wert) Then
                        Me.CoordCombo.AddItem(Wert)
                    End If
                Else
                    Continue For
                End If
            Next
            ' The single column is made 5 pixels narrower than the combo.
            Me.CoordCombo.ColumnWidth = Me.CoordCombo.Width - 5

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub SetGewerke(sKoord As String)
        'Gewerke einlesen
        Dim Wert As String, MyID As String
        Try
            Me.TradeCombo.DataMode = DataModeEnum.AddItem
            Me.TradeCombo.ClearItems()
            Dim NeuDat As New DBDaten(AppGlobals.SecondaryConnection)
            Dim sWhere As String = ""
            Dim ss As String = sWhere
            For Sp = 0 To MyDat.Tabelle.Columns.Count - 1
                ss = MyDat.Tabelle.Columns.Item(Sp).ColumnName
            Next
            ' Single quotes are doubled so that the DataTable filter expression still parses; for
            ' example, O'Brien becomes O''Brien. Only the first matching row is used.
            Dim Row() As DataRow = MyDat.Tabelle.Select("Kategorie ='" & Replace(sKoord, "'", "''") & "'")
            If Row.Length > 0 Then
                'Alle Gewerke zuordnen
                MyID = Row(0).Item("HilfeFldKooID").ToString
                ' The trades are loaded with a filter built from the category's ID, read from the
                ' first matching row.
                NeuDat.HoleDaten("HilfeFldGewFldKoo = " & MyID, True, False)
                For Each rr As DataRow In NeuDat.Tabelle.Rows
                    Wert = rr.Item("Titel").ToString
                    ' Titles that already appear anywhere in the editor text are not offered
                    ' again.
                    If Not Me.TextEditor.Text.Contains(Wert) Then TradeCombo.AddItem(Wert)
                Next
            End If
            Me.TradeCombo.ColumnWidth = Me.TradeCombo.Width - 20
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub btnFett_Click(sender As Object, e As EventArgs) Handles BoldButton.Click
        Try
            ' SelectionFont is rebuilt with only the Bold flag toggled, so any other style bits
            ' are kept. For example, Bold|Italic becomes Italic. If the selection mixes fonts and
            ' SelectionFont is Nothing, the resulting exception goes to jvErr.
            If TextEditor.SelectionFont.Bold = True Then
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style And Not FontStyle.Bold)
            Else
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style Or FontStyle.Bold)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub btnKursiv_Click(sender As Object, e As EventArgs) Handles ItalicButton.Click
        Try
            If TextEditor.SelectionFont.Italic = True Then
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style And Not FontStyle.Italic)
            Else
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style Or FontStyle.Italic)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub btnUnterstrichen_Click(sender As Object, e As EventArgs) Handles UnderlineButton.Click
        Try
            If TextEditor.SelectionFont.Underline = True Then
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style And Not FontStyle.Underline)
            Else
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style Or FontStyle.Underline)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub btnZeichen_Click(sender As Object, e As EventArgs) Handles SymbolButton.Click
        Try
            ' The dialog opens preset to the font of the current selection.
            Dim FontDialog As New FontDialog
            FontDialog.Font = TextEditor.SelectionFont
            If FontDialog.ShowDialog() = DialogResult.OK Then
                TextEditor.SelectionFont = FontDialog.Font
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub frmPlaene_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' mWidth and mLeft are handed to the shared background painter on each repaint.
        modShared.sbBckCol(Me, e, mWidth, mLeft, 0, 0)
    End Sub


    Private Sub frmStartGewerke_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' KeyPreview is set during Load, so F1 reaches the form even while a child control has
        ' focus. Help is opened at a destination named after the form.
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
            Exit Sub
        End If
    End Sub

    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles PreviewPicture.Click
        Dim s As String = Me.Name
        lorreVel.Hilfe.pdfNamedDest(s)
        s = ""
    End Sub

    Private Sub RTFAktuell_TextChanged(sender As Object, e As EventArgs) Handles TextEditor.TextChanged
        ' Programmatic inserts from the combos also trigger this handler, so they mark the dialog
        ' as changed too.
        Me.ButtonPanel.HasChanged = True
    End Sub
    Public Sub Schliessen()
        ' Schliessen is wired to ButtonPanel.SchliessenClick during Load and closes the form with
        ' OK.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Public Sub raus()
        ' raus is wired to ButtonPanel.AlteWerteSetzen during Load and closes the form with
        ' Cancel.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnFarbe_Click(sender As Object, e As EventArgs) Handles ColorButton.Click
        Try
            Dim DRes As DialogResult = Me.ColorChooser.ShowDialog()
            ' Any result other than Cancel applies the chosen color to the selection.
            If Not DRes = DialogResult.Cancel Then
                Dim Farbe As Color
                Farbe = Me.ColorChooser.Color
                TextEditor.SelectionColor = Farbe
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub C1CmbKoord_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles CoordCombo.SelectionChangeCommitted
        Try
            Dim bControlVisible_Gewerk As Boolean = False
            Me.HintLabel.Visible = bControlVisible_Gewerk
            Me.TradeCombo.Visible = bControlVisible_Gewerk
            Dim bControlVisible_HuptGew As Boolean = False

            ' Index 0 to 3 means the category has trades, so the trade list is filled and shown.
            ' Any higher index appends the category text directly.
            bControlVisible_HuptGew = (Me.CoordCombo.SelectedIndex <= 3)
            If bControlVisible_HuptGew Then
                SetGewerke(CoordCombo.GetItemText(CoordCombo.SelectedIndex, 0))
                Me.HintLabel.Visible = True
                Me.TradeCombo.Visible = True
            Else
                ' The caret is moved to the end so that assigning SelectedText inserts there
                ' instead of replacing a selection.
                Me.TextEditor.SelectionStart = Me.TextEditor.TextLength
                If Me.TextEditor.Text.Length > 0 Then
                    ' The ", " separator is only added when text already exists; for example, "A"
                    ' becomes "A, B".
                    TextEditor.SelectedText = ", " & CoordCombo.SelectedText
                Else
                    TextEditor.SelectedText = CoordCombo.SelectedText
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub C1CmbKoord_BeforeOpen(sender As Object, e As ComponentModel.CancelEventArgs) Handles CoordCombo.BeforeOpen
        ' The list is rebuilt before it opens, so categories added to the text since the last
        ' opening disappear from it.
        SetGewerke()
    End Sub

    Private Sub C1CmbGewerke_BeforeOpen(sender As Object, e As ComponentModel.CancelEventArgs) Handles TradeCombo.BeforeOpen
    End Sub

    Private Sub C1CmbKoord_Enter(sender As Object, e As EventArgs) Handles CoordCombo.Enter
        ' While a combo has focus, AcceptButton is cleared so that Enter reaches the combo's KeyUp
        ' handler instead of clicking OK. Leave restores it.
        AcceptButton = Nothing
    End Sub

    Private Sub C1CmbKoord_Leave(sender As Object, e As EventArgs) Handles CoordCombo.Leave
        AcceptButton = Me.ButtonPanel.btnOK
    End Sub

    Private Sub C1CmbGewerke_Enter(sender As Object, e As EventArgs) Handles TradeCombo.Enter
        AcceptButton = Nothing
    End Sub

    Private Sub C1CmbGewerke_Leave(sender As Object, e As EventArgs) Handles TradeCombo.Leave
        AcceptButton = Me.ButtonPanel.btnOK
    End Sub
    Private Sub C1CmbGewerke_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TradeCombo.KeyUp
        ' Enter only commits when an item is selected; SelectedIndex -1 means nothing is chosen.
        If Me.TradeCombo.SelectedIndex <> -1 Then
            If e.KeyCode = Keys.Enter Then
                C1CmbGewerke_Close()
            End If
        End If
    End Sub
    Private Sub C1CmbKoord_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CoordCombo.KeyUp
        If Me.CoordCombo.SelectedIndex <> -1 Then
            If e.KeyCode = Keys.Enter Then
                C1CmbKoord_Close()
            End If
        End If
    End Sub

    Private Sub C1CmbKoord_Close()
        Try
            ' The combo's current text is appended once to the end of the editor text, and the
            ' combo is then cleared.
            Dim sFremderName As String = Me.CoordCombo.Text
            If sFremderName <> "" Then
                Me.TextEditor.SelectionStart = Me.TextEditor.TextLength
                ' Bold is removed at the insertion point so that the appended name is plain,
                ' whatever formatting preceded it.
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style And Not FontStyle.Bold)
                ' A name already contained in the text is not appended a second time.
                If Not Me.TextEditor.Text.Contains(sFremderName) Then
                    If Me.TextEditor.Text.Length > 0 Then
                        Me.TextEditor.SelectedText = ", " & sFremderName
                    Else
                        ' Assigning Text replaces the whole content and uses the control's Font,
                        ' so bold is cleared on the control font first.
                        Me.TextEditor.Font = New Font(Me.TextEditor.Font, Me.TextEditor.Font.Style And Not FontStyle.Bold)
                        Me.TextEditor.Text = sFremderName
                    End If
                End If
                Me.TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style And Not FontStyle.Bold)
                ' The combo is emptied so that the next Enter or Close does not append the same
                ' name again.
                Me.CoordCombo.Text = ""
                Me.CoordCombo.SelectedText = ""
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub C1CmbGewerke_Close()
        Try
            ' This mirrors C1CmbKoord_Close for the trade combo: the name is appended once,
            ' without bold, and the combo is then cleared.
            Dim sFremderName As String = Me.TradeCombo.Text
            If sFremderName <> "" Then
                Me.TextEditor.SelectionStart = Me.TextEditor.TextLength
                TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style And Not FontStyle.Bold)
                If Not Me.TextEditor.Text.Contains(sFremderName) Then
                    If Me.TextEditor.Text.Length > 0 Then
                        Me.TextEditor.SelectedText = ", " & sFremderName
                    Else
                        Me.TextEditor.Font = New Font(Me.TextEditor.Font, Me.TextEditor.Font.Style And Not FontStyle.Bold)
                        Me.TextEditor.Text = sFremderName
                    End If
                End If
                Me.TextEditor.SelectionFont = New Font(TextEditor.SelectionFont, TextEditor.SelectionFont.Style And Not FontStyle.Bold)
                Me.TradeCombo.Text = ""
                Me.TradeCombo.SelectedText = ""
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
        End Try
    End Sub

    Private Sub C1CmbGewerke_Close(sender As Object, e As EventArgs) Handles TradeCombo.Close
        ' Closing the drop-down list commits the trade in the same way as pressing Enter.
        C1CmbGewerke_Close()
    End Sub

    Private Sub RTFAktuell_KeyUp(sender As Object, e As KeyEventArgs) Handles TextEditor.KeyUp
        ' Alt+Enter adds a line break. AppendText always writes at the end of the text, whatever
        ' the caret position.
        If e.Alt = True And e.KeyCode = Keys.Enter Then
            Me.TextEditor.AppendText(Environment.NewLine)
            Exit Sub
        End If
    End Sub

End Class
