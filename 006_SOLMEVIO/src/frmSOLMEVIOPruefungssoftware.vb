''' <summary>
''' Main window of the exam question software. On Shown it creates the Attendant, connects to the
''' catalogue and hands the subject areas to the booklet editor. The toolbar runs the part's
''' commands; any error they end in is reported in a message box and the window stays open.
''' </summary>
Public Class frmSOLMEVIOPruefungssoftware

    Private Sub frmSOLMEVIOPruefungssoftware_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            My.Application.Attendant = New Attendant
            Me.Text = My.Application.Attendant.AppTitle

            My.Application.Attendant.Connect()
            If My.Application.Attendant.DBFileNotFound Then
                MsgBox("Die Datenbank " & My.Application.Attendant.DBFile & " wurde nicht gefunden.", MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End If

            ' The subject areas are read through the Attendant's store; each area then reads its
            ' topics, learning goals and questions through the same store when the editor asks.
            Dim objSachgebiete As New ListSachgebiete
            objSachgebiete.Store = My.Application.Attendant.Store
            objSachgebiete.Load()
            EditorAufgabenheft1.Sachgebiete = objSachgebiete
        Catch ex As Exception
            MsgBox("Der Fragenkatalog konnte nicht geladen werden." & vbCrLf & ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub tsMain_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked
        Try
            If e.ClickedItem Is tsbGenerieren Then
                If My.Application.Attendant.Führungskräfte Then
                    EditorAufgabenheft1.AuswahlAlleZufallFK()
                Else
                    EditorAufgabenheft1.AuswahlAlleZufallMA()
                End If

            ElseIf e.ClickedItem Is tsbAuswahlAufheben Then
                EditorAufgabenheft1.AuswahlAufheben()

            ElseIf e.ClickedItem Is tsbLoesungenFreigeben Then
                Dim frm As New frmPasswort
                frm.ShowDialog(Me)
                ' Input stays Nothing when the dialog was cancelled or closed.
                If frm.Input IsNot Nothing Then
                    If My.Application.Attendant.PasswortPruefen(frm.Input) Then
                        My.Application.Attendant.Freigabe = My.Application.Attendant.FreigabeSchreiben(True)
                    Else
                        MsgBox("Das Passwort ist nicht gültig.", MsgBoxStyle.Exclamation, Me.Text)
                    End If
                End If

            ElseIf e.ClickedItem Is tsbGesamtkatalog Then
                Dim frm As New frmDruckenGesamtkatalog(My.Application.Attendant.Führungskräfte, Me.WindowState, Me.Height, Me.Width, Me.Top, Me.Left)
                If Not frm.Cancelled Then frm.ShowDialog(Me)

            ElseIf e.ClickedItem Is tsbAufgabenheftDrucken Then
                Dim frm As New frmDruckenAufgabenheft
                frm.Aufgabenheft = NeuesAufgabenheft()
                frm.ShowDialog(Me)

            ElseIf e.ClickedItem Is tsbAufgabenheftLL Then
                Dim frm As New frmDruckenAufgabenheftLL3(Me.WindowState, Me.Height, Me.Width, Me.Top, Me.Left)
                frm.Aufgabenheft = NeuesAufgabenheft()
                If Not frm.Cancelled Then frm.ShowDialog(Me)

            ElseIf e.ClickedItem Is tsbErgebnisseUebermitteln Then
                Dim frm As New frmUebermittlungErgebnisse(My.Application.Attendant.Führungskräfte, Me.WindowState, Me.Height, Me.Width, Me.Top, Me.Left)
                frm.ShowDialog(Me)

            ElseIf e.ClickedItem Is tsbInfo Then
                Dim frm As New frmAbout
                frm.ShowDialog(Me)

            ElseIf e.ClickedItem Is tsbBeenden Then
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' A booklet with the questions chosen in the editor, in the editor's order.
    ''' </summary>
    Private Function NeuesAufgabenheft() As IAufgabenheft
        Dim objAufgabenheft As New Aufgabenheft
        For Each objFrage As IFrage In EditorAufgabenheft1.AuswahlFragen
            objAufgabenheft.Fragen.Add(objFrage)
        Next
        Return objAufgabenheft
    End Function

End Class
