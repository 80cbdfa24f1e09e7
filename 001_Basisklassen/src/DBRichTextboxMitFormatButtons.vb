''' <summary>
''' A data-bound rich text control that keeps its RTF content in the inherited Wert and offers
''' buttons for a font dialog, bold, italic and underline toggles, bullets, numbering and a cut,
''' copy and paste menu. Each formatting action ends in WerteWurdenGeändert, which notifies the
''' parent Detailbereich and writes the current Rtf back to Wert. Typing normally flows from the box
''' into Wert, but the first change after focus leaves the box flows the other way, reloading it
''' from Wert. Exceptions in the handlers go to Fehlermeldung instead of propagating.
''' </summary>
Public Class DBRichTextboxMitFormatButtons
    Inherits DBSteuerelement
    ''' <summary>
    ''' Set on Leave and cleared on Enter; a TextChanged in between reloads the box from Wert instead of storing into it.
    ''' </summary>
    Private _FeldWirdVerlassen As Boolean = False

    Public Sub New()
        'Dieser Aufruf wird vom Windows Form-Designer benötigt.
        InitializeComponent()
        
    End Sub

    ''' <summary>
    ''' While the flag is clear, every edit copies Rtf into Wert. When it is set, the flag is
    ''' cleared before Rtf is reassigned, so any TextChanged raised by that assignment takes the
    ''' storing branch.
    ''' </summary>
    Private Sub RichTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox.TextChanged
        Try
            If _FeldWirdVerlassen = False Then
                Wert = RichTextBox.Rtf
            Else
                _FeldWirdVerlassen = False
                RichTextBox.Rtf = Wert
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "DBRichTextboxMitFormatButtons", "TextChanged")
        End Try
    End Sub

    Private Sub RichTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox.Leave
        _FeldWirdVerlassen = True
    End Sub

    Private Sub RichTextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox.Enter
        _FeldWirdVerlassen = False
    End Sub

    ''' <summary>
    ''' Items are matched by their displayed caption, so renaming a menu item silently disables it.
    ''' Any click, including an unmatched item, still reports a change.
    ''' </summary>
    Private Sub KontextMenü_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles CutCopynPaste.ItemClicked
        Select Case e.ClickedItem.Text
            Case "Ausschneiden"
                RichTextBox.Cut()
            Case "Einfügen"
                RichTextBox.Paste()
            Case "Kopieren"
                RichTextBox.Copy()
        End Select
        WerteWurdenGeändert()
    End Sub

    Private Sub ZeichenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeichen.Click
        Try
            Using dlg As New FontDialog()

            dlg.ShowColor = True
            ' Current selection formatting seeds the dialog so that cancelling leaves nothing to
            ' restore.
            dlg.Font = RichTextBox.SelectionFont
            dlg.Color = RichTextBox.SelectionColor

            If DialogResult.OK = dlg.ShowDialog() Then
                RichTextBox.SelectionFont = dlg.Font
                RichTextBox.SelectionColor = dlg.Color
            End If
            End Using
            ' Reached even when the dialog is cancelled, so a cancel still counts as a change.
            WerteWurdenGeändert()
        Catch ex As Exception
            Fehlermeldung(ex, "DBRichTextboxMitFormatButtons", "ZeichenToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub Fett(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFett.Click
        Try
            ' A selection with mixed fonts makes SelectionFont Nothing, and the resulting
            ' exception ends in the Catch.
            If RichTextBox.SelectionFont.Bold Then
                ' Clearing bold rebuilds the style from Regular plus the underline and italic
                ' flags. For example, Bold|Italic becomes Italic.
                RichTextBox.SelectionFont = New Font(RichTextBox.SelectionFont, FontStyle.Regular Or If(RichTextBox.SelectionFont.Underline, FontStyle.Underline, FontStyle.Regular) Or If(RichTextBox.SelectionFont.Italic, FontStyle.Italic, FontStyle.Regular))
            Else
                ' Setting bold ORs it onto the existing style, so other flags are kept.
                RichTextBox.SelectionFont = New Font(RichTextBox.SelectionFont, RichTextBox.SelectionFont.Style Or FontStyle.Bold)
            End If
            WerteWurdenGeändert()
        Catch ex As Exception
            Fehlermeldung(ex, "DBRichTextboxMitFormatButtons", "Fett")
        End Try
    End Sub

    Private Sub Kursiv(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKursiv.Click
        Try
            If RichTextBox.SelectionFont.Italic Then
                ' Same rebuild as for bold. Bold|Italic|Underline loses only Italic.
                RichTextBox.SelectionFont = New Font(RichTextBox.SelectionFont, FontStyle.Regular Or If(RichTextBox.SelectionFont.Bold, FontStyle.Bold, FontStyle.Regular) Or If(RichTextBox.SelectionFont.Underline, FontStyle.Underline, FontStyle.Regular))
            Else
                RichTextBox.SelectionFont = New Font(RichTextBox.SelectionFont, RichTextBox.SelectionFont.Style Or FontStyle.Italic)
            End If
            WerteWurdenGeändert()
        Catch ex As Exception
            Fehlermeldung(ex, "DBRichTextboxMitFormatButtons", "Kursiv")
        End Try
    End Sub

    Private Sub Unterstrichen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnterstrichen.Click
        Try
            If RichTextBox.SelectionFont.Underline Then
                RichTextBox.SelectionFont = New Font(RichTextBox.SelectionFont, FontStyle.Regular Or If(RichTextBox.SelectionFont.Bold, FontStyle.Bold, FontStyle.Regular) Or If(RichTextBox.SelectionFont.Italic, FontStyle.Italic, FontStyle.Regular))
            Else
                RichTextBox.SelectionFont = New Font(RichTextBox.SelectionFont, RichTextBox.SelectionFont.Style Or FontStyle.Underline)
            End If
            WerteWurdenGeändert()
        Catch ex As Exception
            Fehlermeldung(ex, "DBRichTextboxMitFormatButtons", "Unterstrichen")
        End Try
    End Sub

    Private Sub Aufzählung(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAufzählung.Click
        Try
            If (RichTextBox.SelectionBullet) Then
                RichTextBox.SelectionBullet = False
            Else
                RichTextBox.SelectionBullet = True
                ' A hanging indent of 12 lines wrapped text up after the bullet instead of under
                ' it.
                RichTextBox.SelectionIndent = 0
                RichTextBox.SelectionHangingIndent = 12
            End If
            WerteWurdenGeändert()
        Catch ex As Exception
            Fehlermeldung(ex, "DBRichTextboxMitFormatButtons", "Aufzählung")
        End Try
    End Sub

    Private Sub Numerierung(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNumerierung.Click
        Try
            Dim nCharPosition As Integer = 0
            Dim nCount As Integer = 0
            With RichTextBox
                'Keinen Text ausgewählt
                If .SelectedText = "" Then
                    MsgBox("Bitte zuerst die Textzeilen markieren, für die die Aufzählung hinzugefügt werden soll.", MsgBoxStyle.Information, "Hinweis")
                    Exit Sub
                End If

                Dim nStartLine As Integer = .Text.Substring(0, .SelectionStart).Split(ControlChars.Lf).Length - 1
                Dim nEndLine As Integer = .Text.Substring(0, .SelectionStart + .SelectionLength - 1).Split(ControlChars.Lf).Length - 1

                'Derzeit kein Einzug vorhanden
                nCount = 0
                ' The selection is collapsed so that inserting a prefix replaces no text.
                .SelectionLength = 0

                For I As Integer = 0 To .Lines.Length - 1
                    'Zeilen
                    If I >= nStartLine Then
                        If I > nEndLine Then Exit For
                        nCount = nCount + 1
                        .SelectionStart = nCharPosition
                        .SelectionBullet = False
                        ' The prefix uses the control's base font in regular style, regardless of
                        ' the line's own formatting.
                        .SelectionFont = New Font(.Font, FontStyle.Regular)
                        ' "##0" adds no padding, giving "1. " up to "10. ".
                        .SelectedText = String.Format("{0:##0}. ", nCount)
                    End If
                    ' Lines(I) is read after the insertion, so the offset includes the new prefix.
                    ' The +1 covers the LF that separates lines.
                    nCharPosition = nCharPosition + .Lines(I).Length + 1
                Next
            End With
            WerteWurdenGeändert()
        Catch ex As Exception
            Fehlermeldung(ex, "DBRichTextboxMitFormatButtons", "Numerierung")
        End Try
    End Sub

    Private Sub WerteWurdenGeändert()
        Try
            ' Any failure here, such as a parent that is not a Detailbereich, is swallowed so the
            ' value is still stored.
            CType(Parent, Detailbereich).WerteWurdenGeändert(Me)
        Catch ex As Exception
        End Try
        RichTextBox_TextChanged(Me, EventArgs.Empty)
        Wert = RichTextBox.Rtf
    End Sub

    ''' <summary>
    ''' Although the method is named KeyDown, it handles KeyUp. Resetting DialogResult to None after
    ''' Enter keeps a dialog from closing with a result that Enter may have set.
    ''' </summary>
    Private Sub RichTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RichTextBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            ParentForm.DialogResult = Windows.Forms.DialogResult.None
        End If
    End Sub
End Class
