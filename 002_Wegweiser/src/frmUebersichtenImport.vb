' Shows counts of records to add, overwrite and delete, and lets the user choose which of these
' actions to apply. The caller sets the public counters and mode flags before showing the form.
' Load resets the shared clsImpEx flags, labels the form for import or overview mode, and
' SetControls derives the insert count and enables each action group. The CheckedChanged handlers
' rebuild the message labels from the counts whenever a box toggles, including toggles made by
' SetControls itself. On OK, import mode leaves its choices in the clsImpEx flags for the caller
' to read after closing, while overview mode calls clsImpEx.ImportRollback directly.
Option Explicit On
Option Strict On
Imports lorreVel

Public Class frmUebersichtenImport
#Region "Public Variablen"
    ''' <summary>
    ''' In import mode this total includes the overwritten records, and the insert count is this
    ''' minus UpdateRecordCount. In overview mode it is used as the insert count itself.
    ''' </summary>
    Public iAllorNewDs As Integer = 0
    ''' <summary>
    ''' Zero disables the overwrite group. In the messages, any value below 2 gets the singular
    ''' sentence.
    ''' </summary>
    Public UpdateRecordCount As Integer = 0
    ''' <summary>
    ''' Zero disables the delete group. In the delete messages, values below 2 get the singular
    ''' sentence.
    ''' </summary>
    Public iDelDs As Integer = 0
    ''' <summary>
    ''' Shown in the title label, which setText limits to 40, and inserted into several tooltip
    ''' texts.
    ''' </summary>
    Public TypeName As String = ""
    ''' <summary>
    ''' Must be set before the form loads, because Load, SetControls and every handler branch on it.
    ''' </summary>
    Public bImport As Boolean = True
    ''' <summary>
    ''' Read only in the delete handler in import mode, where it chooses between two tooltip texts.
    ''' </summary>
    Public bFullDel As Boolean = False
#End Region

#Region "Private Variablen"
    ''' <summary>
    ''' SetControls sets this before it checks AddCheckBox. AddCheckBox_CheckedChanged therefore
    ''' already sees the final value when that assignment raises it.
    ''' </summary>
    Private _iInsertDs As Integer = 0
    ''' <summary>
    ''' Scratch text shared by the three CheckedChanged handlers. Each handler overwrites it before
    ''' use.
    ''' </summary>
    Private _sMessage As String
#End Region

#Region "Load"
    Private Sub frmUebersichtenImport_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load

        ' The top offset scales with the UI factor. For example, a scale of 2 gives CShort(90) =
        ' 90.
        MyBase.offTop = CShort(DatabaseUpdater.UiScale * 45)

        JvLblTtl1.Visible = True
        With Me

            ' Both modes set the same title. Only overview mode relabels the groups and checkboxes
            ' with past-tense wording.
            If bImport Then
                .JvLblTtl1.setText(TypeName, 40)
                .Text = "Importieren"

            Else
                .JvLblTtl1.setText(TypeName, 40)
                .Text = "Übersicht"
                .AddGroupBox.Text = "Hinzugefügt"
                .UpdateGroupBox.Text = "Überschrieben"
                .DeleteGroupBox.Text = "Gelöscht"
                .AddCheckBox.Text = "Neue Datensätze der Übersichtsliste hinzufügen"
                .UpdateCheckBox.Text = "Vorhandene Datensätze in der Datenbank überschreiben"
                .DeleteCheckBox.Text = "Nicht mehr vorhandene Datensätze aus der Datenbank löschen"

            End If

            ' Enter clicks OkButton, which runs ApplySelection. Esc clicks DismissButton, which
            ' runs CancelImport.
            Me.AcceptButton = OkButton
            Me.CancelButton = DismissButton

            ' ApplySelection only ever sets these flags to True. Resetting them here keeps choices
            ' from an earlier use from carrying into this run.
            clsImpEx.bImpSncAdd = False
            clsImpEx.bImpSncDel = False
            clsImpEx.bImpSncOvrwrght = False

            ' Only the empty-selection path in ApplySelection and CancelImport set this flag
            ' again.
            clsImpEx.bImpSncQuitt = False

        End With

        With Me

            ' Runs after the flag reset. Each Checked assignment inside it can raise a
            ' CheckedChanged handler that fills the matching message label.
            SetControls()

        End With
    End Sub

    Private Sub SetControls()
        With Me
            If bImport Then
                ' Example: iAllorNewDs = 10 and UpdateRecordCount = 3 give 7. The label then reads
                ' "Es wurden 7 Datensätze ergänzt und 3 Datensätze überschrieben."
                _iInsertDs = iAllorNewDs - UpdateRecordCount
                ' The summary only appears when both counts are above zero. Otherwise the label
                ' keeps its designer text. The sentence counts only the records to insert.
                If iAllorNewDs > 0 And UpdateRecordCount > 0 Then
                    Dim msg1 As String = "Es wurden " & _iInsertDs &
                                         " Datensätze ergänzt"
                    Dim msg2 = " und " & UpdateRecordCount &
                               " Datensätze überschrieben."
                    ' Only exactly one insert gets the singular wording. If iAllorNewDs equals
                    ' UpdateRecordCount, the count 0 stays in the plural sentence.
                    If _iInsertDs = 1 Then
                        msg1 = "Es wurde ein Datensatz ergänzt"
                    End If
                    ' UpdateRecordCount is above zero here, so this branch means exactly one. The
                    ' inner check assigns the same text, so the result depends only on
                    ' UpdateRecordCount.
                    If UpdateRecordCount < 2 Then
                        msg2 = " und ein Datensatz überschrieben."
                        If iAllorNewDs < 2 Then
                            msg2 = " und ein Datensatz überschrieben."
                        End If
                    End If
                    UserMessageLabel.Text = msg1 & msg2
                End If
                ' With nothing to overwrite, the box is unchecked and its group disabled, so
                ' ApplySelection cannot raise the overwrite flag.
                If UpdateRecordCount = 0 Then
                    UpdateGroupBox.Enabled = False
                    UpdateCheckBox.Checked = False
                    UpdateMessageLabel.Text = "Die Datenbank enthält keine Datensätze" &
                                     " die durch diesen Bbuchname aktualisiert" &
                                     " wurden."

                Else
                    ' Checking the box raises UpdateCheckBox_CheckedChanged. That handler writes
                    ' the count message and shows the picture box.
                    UpdateGroupBox.Enabled = True
                    UpdateCheckBox.Checked = True
                End If
                ' In import mode a nonzero delete count neither enables the group nor checks the
                ' box here. Deletion stays unchecked until the user selects it.
                If iDelDs = 0 Then
                    DeleteGroupBox.Enabled = False
                    DeleteMessageLabel.Visible = True
                    DeleteMessageLabel.Text = "Die eingelesene Datei" &
                                  " enthält keine Datensätze" &
                                  " die aus der Datenbank gelöscht werden."
                End If
                ' Zero inserts disable the add group. Otherwise the box is checked, and its
                ' handler writes the insert message.
                If _iInsertDs = 0 Then
                    AddGroupBox.Enabled = False
                    AddMessageLabel.Visible = True
                    AddMessageLabel.Text = "Es gibt keine neuen Datensätze" &
                                     " die ergänzd werden können."
                Else
                    AddCheckBox.Checked = True

                End If
            Else
                ' In overview mode the count passed in is the number added, with no subtraction.
                _iInsertDs = iAllorNewDs
                UserMessageLabel.Text = "Datensätze, die in der Datenbank" &
                                 " bereits vorhanden sind:"
                ' In overview mode each group with a nonzero count is enabled and checked,
                ' including deletion. Every action is therefore preselected for the rollback call.
                If UpdateRecordCount = 0 Then
                    UpdateGroupBox.Enabled = False
                    UpdateCheckBox.Checked = False
                    UpdateMessageLabel.Text = "Es wurden keine Datensätze" &
                                      " in der Datenbank überschrieben."
                Else
                    UpdateGroupBox.Enabled = True
                    UpdateCheckBox.Checked = True
                End If
                If iDelDs = 0 Then
                    DeleteGroupBox.Enabled = False
                    DeleteMessageLabel.Visible = True
                    DeleteMessageLabel.Text = "Die Datenbank enthält" &
                                  " keine Datensätze die aus der Datenbank" &
                                  " gelöscht werden."
                Else
                    DeleteGroupBox.Enabled = True
                    DeleteCheckBox.Checked = True
                End If

                If _iInsertDs = 0 Then
                    AddGroupBox.Enabled = False
                    AddMessageLabel.Visible = True
                    AddMessageLabel.Text = "Es wurden keine neuen Datensätze" &
                                     " aus der eingelesenen Datei ergänzt."
                Else
                    AddGroupBox.Enabled = True
                    AddCheckBox.Checked = True
                End If
            End If
            Me.ToolTip1.SetToolTip(.OkButton,
                                       "Alle Änderungen in der Datenbank" &
                                       " durchführen")
        End With
        ' The OK and Dismiss tooltips are set in both modes.
        Me.ToolTip1.SetToolTip(Me.DismissButton, "Abbrechen")
    End Sub

#End Region

#Region "CheckedChanged"
    Private Sub UpdateCheckBox_CheckedChanged(sender As Object, e As EventArgs) _
        Handles UpdateCheckBox.CheckedChanged
        With Me
            ' Hidden first so that only the checked import case below shows it again.
            .UpdatePictureBox.Visible = False

            If .UpdateCheckBox.Checked Then
                .UpdateMessageLabel.Visible = True

                If Me.bImport Then
                    ' Under Option Strict, concatenating with "" turns the integer into text. For
                    ' example, 3 gives "3 Datensätze ... werden überschrieben.", while 0 or 1
                    ' gives the singular sentence.
                    _sMessage = "" & Me.UpdateRecordCount & " Datensätze in der Datenbank werden überschrieben."
                    If UpdateRecordCount < 2 Then _sMessage = "Ein Datensatz in der Datenbank wird überschrieben."

                    Me.UpdatePictureBox.Visible = True
                    Me.ToolTip1.SetToolTip(UpdatePictureBox,
                                           "Änderungen in der Datenbank werden" &
                                            " überschrieben")
                Else
                    ' The overview wording reports the overwrite in the past tense. The picture
                    ' box stays hidden.
                    _sMessage = "" & Me.UpdateRecordCount & " Datensätze in der Datenbank überschrieben."
                    If UpdateRecordCount < 2 Then _sMessage = "Ein Datensatz in der Datenbank überschrieben."
                End If

                .UpdateMessageLabel.Text = _sMessage
            Else
                .UpdateMessageLabel.Visible = False
            End If
        End With
    End Sub

    Private Sub DeleteCheckBox_CheckedChanged(sender As Object, e As EventArgs) _
        Handles DeleteCheckBox.CheckedChanged
        With Me

            ' Checking shows the label. In import mode it also shows DeleteButton and
            ' DeletePictureBox, and unchecking hides all three.
            If .DeleteCheckBox.Checked Then

                .DeleteMessageLabel.Visible = True
                If Me.bImport Then

                    ' For example, iDelDs = 4 puts "4" at the start of the sentence. Values 0 and
                    ' 1 fall back to the singular text.
                    _sMessage = "" & Me.iDelDs & " Datensätze, die in der Benutzerdatenbank nicht mehr benötigt werden, werden gelöscht."
                    If iDelDs < 2 Then _sMessage = "Ein Datensatz, das in der Datenbank nicht mehr benötigt wird, wird gelöscht."

                    .DeleteMessageLabel.Text = _sMessage
                    ' The text is assigned first, so the button width follows the label's width at
                    ' that moment plus 10.
                    .DeleteButton.Width = .DeleteMessageLabel.Width + 10
                    .DeleteButton.Visible = True
                    .DeletePictureBox.Visible = True

                    ' The same tooltip text goes on both the label and the picture box, so
                    ' hovering either one shows it.
                    If Me.bFullDel Then

                        Me.ToolTip1.SetToolTip(Me.DeleteMessageLabel,
                                           "In den ausgewählten Vorlagen wurden" &
                                           " die Hinweise und standardisierten" &
                                           " Aussagen gelöscht und nur die" &
                                           " Kopfdaten der Übersichst übertragen." &
                                           vbNewLine &
                                           Me.TypeName & "-Hinweise (Vorlagen)," &
                                           " die nicht mehr vorhanden sind" &
                                           " werden aus der Datenbank gelöscht")
                        Me.ToolTip1.SetToolTip(Me.DeletePictureBox,
                                           "In den ausgewählten Vorlagen wurden" &
                                           " die Hinweise und standardisierten" &
                                           " Aussagen gelöscht und nur die" &
                                           " Kopfdaten der Übersichst übertragen." &
                                           vbNewLine &
                                           Me.TypeName & "-Hinweise (Vorlagen)," &
                                           " die nicht mehr vorhanden sind" &
                                           " werden aus der Datenbank gelöscht")
                    Else

                        Me.ToolTip1.SetToolTip(Me.DeleteMessageLabel,
                                               "Standardisierten Aussagen, die" &
                                               " für das jeweilige Objekt " &
                                               Me.TypeName &
                                               " nicht mehr benötigt werden" &
                                               " werden aus der Datenbank" &
                                               " gelöscht")
                        Me.ToolTip1.SetToolTip(Me.DeletePictureBox,
                                               "Standardisierten Aussagen, die" &
                                               " für das jeweilige Objekt " &
                                               Me.TypeName &
                                               " nicht mehr benötigt werden" &
                                               " werden aus der Datenbank" &
                                               " gelöscht")

                    End If
                Else

                    ' Overview mode only changes the text and clears the label tooltip. It does
                    ' not change the visibility of the button or picture box.
                    _sMessage = "" & Me.iDelDs & " Datensätze, die in der Datenbank nicht mehr benötigt werden, gelöscht."
                    If iDelDs < 2 Then _sMessage = "Ein Datensatz, das in der Datenbank nicht mehr benötigt wird, gelöscht."

                    Me.ToolTip1.SetToolTip(Me.DeleteMessageLabel, "")

                End If
                ' In import mode this repeats the text already assigned above with the same
                ' _sMessage.
                .DeleteMessageLabel.Text = _sMessage
            Else
                .DeleteMessageLabel.Visible = False
                .DeleteButton.Visible = False
                .DeletePictureBox.Visible = False
            End If
        End With
    End Sub

    Private Sub AddCheckBox_CheckedChanged(sender As Object, e As EventArgs) _
        Handles AddCheckBox.CheckedChanged
        With Me

            ' Unlike the delete handler, the button and picture box are shown only in overview
            ' mode. Import mode shows just the message.
            If .AddCheckBox.Checked Then
                .AddMessageLabel.Visible = True
                If Me.bImport Then

                    ' Uses the derived _iInsertDs. For example, 7 gives "7 Datensätze der
                    ' Übersichtsliste werden der Datenbank hinzugefügt."
                    _sMessage = "" & _iInsertDs & " Datensätze der Übersichtsliste werden der Datenbank hinzugefügt."

                    If _iInsertDs < 2 Then _sMessage = "Ein Datensatz der Übersichtsliste wird der Datenbank hinzugefügt."

                    Me.ToolTip1.SetToolTip(Me.AddMessageLabel, "")
                Else

                    _sMessage = "" & _iInsertDs & " Datensätze, die in der Benutzerdatenbank nicht mehr benötigt werden, werden gelöscht."

                    If _iInsertDs < 2 Then _sMessage = "Ein Datensatz, das in der Datenbank nicht mehr benötigt wird, wird gelöscht."

                    ' The text is set before btnAdd is sized from the label width plus 10, so the
                    ' width reflects this message.
                    .AddMessageLabel.Text = _sMessage
                    .btnAdd.Width = .AddMessageLabel.Width + 10
                    .btnAdd.Visible = True
                    AddPictureBox.Visible = True
                    Me.ToolTip1.SetToolTip(Me.AddMessageLabel,
                                           "In den ausgewählten Vorlagen wurden" &
                                           " die Hinweise und standardisierten" &
                                           " Aussagen gelöscht und nur die" &
                                           " Kopfdaten der Übersichst übertragen." &
                                           vbNewLine &
                                           Me.TypeName & "-Hinweise (Vorlagen)," &
                                           " die nicht mehr vorhanden sind" &
                                           " werden aus der Datenbank gelöscht")
                    Me.ToolTip1.SetToolTip(Me.AddPictureBox,
                                           "In den ausgewählten Vorlagen wurden" &
                                           " die Hinweise und standardisierten" &
                                           " Aussagen gelöscht und nur die" &
                                           " Kopfdaten der Übersichst übertragen." &
                                           vbNewLine &
                                           Me.TypeName & "-Hinweise (Vorlagen)," &
                                           " die nicht mehr vorhanden sind" &
                                           " werden aus der Datenbank gelöscht")

                End If
                ' Both branches end here with the same assignment from _sMessage.
                .AddMessageLabel.Text = _sMessage
            Else
                .AddMessageLabel.Visible = False
                .btnAdd.Visible = False
                .AddPictureBox.Visible = False
            End If
        End With
    End Sub
#End Region

#Region "Click"
    Private Sub ApplySelection()
        If Me.bImport Then
            ' With no box checked, a message box appears and the quit flag is set. The form still
            ' closes at the end of this method.
            If Not AddCheckBox.Checked And
               Not UpdateCheckBox.Checked And
               Not DeleteCheckBox.Checked Then

                MsgBox("Bitte wählen Sie aus ob und" &
                       " wie Änderungen übernommen werden können", vbOKOnly)
                clsImpEx.bImpSncQuitt = True
            Else


                ' Each checked box raises its shared flag. Unchecked boxes keep the False value
                ' set in Load.
                If DeleteCheckBox.Checked Then clsImpEx.bImpSncDel = True
                If UpdateCheckBox.Checked Then clsImpEx.bImpSncOvrwrght = True
                If AddCheckBox.Checked Then clsImpEx.bImpSncAdd = True

            End If
        Else
            ' Overview mode does not touch the shared flags. It converts the current tab to the
            ' import tab type and passes it to ImportRollback with the three checkbox states,
            ' against AppGlobals.FDB.
            Dim wtab As clsImpEx.SelectedTabNamesImp =
                CType(PrintHelpers.CurrentTab, clsImpEx.SelectedTabNamesImp)
            clsImpEx.ImportRollback(AppGlobals.FDB,
                                    wtab,
                                    AddCheckBox.Checked,
                                    UpdateCheckBox.Checked,
                                    DeleteCheckBox.Checked)
        End If

        ' Every path closes the form, including the empty-selection path.
        Me.Close()
    End Sub

    Private Sub CancelImport()
        ' The caller can tell a cancel apart from a confirmed selection by this flag, since Load
        ' cleared it.
        clsImpEx.bImpSncQuitt = True
        Me.Close()
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        ApplySelection()
    End Sub

    Private Sub DismissButton_Click(sender As Object, e As EventArgs) _
        Handles DismissButton.Click
        CancelImport()
    End Sub

#End Region

    Private Sub Imp_RezData_KeyUp(sender As Object, e As KeyEventArgs) _
        Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 opens the help document at a destination named after this form. Other keys
                ' are ignored.
                Hilfe.pdfNamedDest(Me.Name, "")

        End Select
    End Sub

End Class
