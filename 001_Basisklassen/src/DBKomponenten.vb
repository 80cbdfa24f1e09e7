' Extends the DBTextbox base with three input variants: a path field that is filled only through
' folder or file dialogs, a mail-address field that hands its text to the default mail handler,
' and a time field that normalises and checks HH:MM input when focus leaves it. In the path field
' the browse button opens either a folder dialog or a multi-select file dialog, depending on
' VerzeichnisWählen. It then stores the chosen directory and file name in shared fields, writes
' the text box, raises FileWurdeAusgewählt and shows the clear button. The clear button empties
' the text box and Wert, hides itself and raises FileZuordnungWurdeGelöscht.
Partial Public Class DBTextboxFileName
    Inherits DBTextbox


    Public Event FileWurdeAusgewählt(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Event FalscherDateiName(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FileZuordnungWurdeGelöscht(ByVal sender As Object, ByVal e As EventArgs)

    Private _VerzeichnisWählen As Boolean                       ' gibt an, ob bei Klick auf btnDateiDialog ein Verzeichnisauswahl- oder Dateiauswahl-Dialog geöffnet werden soll
    Private _DateiTypen As String                               ' gibt an, welche Dateitypen zur Auswahl stehen sollen
    Private _Verzeichnis As String                              ' eingegebenes Verzeichnis
    Private _DateiName As String                                ' Eingaben betreffend den Dialog
    ''' <summary>
    ''' Full paths of every file picked in the file dialog; each confirmed selection is appended to
    ''' this list.
    ''' </summary>
    Private _DateiNamen As New List(Of String)
    Private _DateiNameWurdeGeändert As Boolean                  ' gibt an, ob eine Verzeichnis- oder Dateiangabe so verändert wurde, dass ein neuer Datei- oder Verzeichnischeck eingeleitet werden muss

    Public WriteOnly Property VerzeichnisWählen() As Boolean
        Set(ByVal value As Boolean)
            _VerzeichnisWählen = value
        End Set
    End Property
    Public Property DateiTypen() As String
        Get
            Return _DateiTypen
        End Get
        Set(ByVal Value As String)
            _DateiTypen = Value
        End Set
    End Property
    Public Property Verzeichnis() As String
        Get
            Return _Verzeichnis
        End Get
        Set(ByVal Value As String)
            _Verzeichnis = Value
        End Set
    End Property
    Public Property DateiName() As String
        Get
            Return _DateiName
        End Get
        Set(ByVal Value As String)
            _DateiName = Value
        End Set
    End Property
    Public ReadOnly Property DateiNamen() As List(Of String)
        Get
            Return _DateiNamen
        End Get
    End Property

    Private Sub btnDateiDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnDateiDialog.Click
        Try
            ' Handlers of FileWurdeAusgewählt receive Nothing as their KeyPressEventArgs, in both
            ' dialog branches.
            Dim evScan As System.Windows.Forms.KeyPressEventArgs = Nothing

            If _VerzeichnisWählen Then
                Using fbdDir As New FolderBrowserDialog
                If fbdDir.ShowDialog = DialogResult.OK Then
                    With fbdDir
                        ' In folder mode the selected path goes unchanged into the text box and
                        ' _Verzeichnis; _DateiName keeps its previous value.
                        TextBox.Text = .SelectedPath
                        _Verzeichnis = .SelectedPath
                        RaiseEvent FileWurdeAusgewählt(TextBox, evScan)
                        btnZuordnungLöschen.Visible = True
                        _DateiNameWurdeGeändert = False
                    End With
                End If
                End Using
            Else

                Using ofdFile As New OpenFileDialog
                ofdFile.Multiselect = True
                ofdFile.Filter = _DateiTypen
                ' A stored directory takes precedence; only without one is the current Wert split
                ' into start folder and preselected file name.
                If _Verzeichnis <> "" Then
                    ofdFile.InitialDirectory = _Verzeichnis
                Else
                    If Wert <> "" Then
                        ' FileInfo throws on a malformed path; the empty catch lets the dialog
                        ' open without presets in that case.
                        Try
                            Dim fiTest As New System.IO.FileInfo(Wert)
                            ofdFile.InitialDirectory = fiTest.DirectoryName
                            ofdFile.FileName = fiTest.Name
                        Catch ex As Exception

                        End Try
                    End If
                End If
                While True
                    ' Cancelling at any round leaves the text box, fields and list exactly as they
                    ' were.
                    If ofdFile.ShowDialog <> DialogResult.OK Then Exit Sub
                    ' Only when the filter mentions jpg is the size limit checked; after the error
                    ' message the loop reopens the dialog so the user can choose again.
                    If ofdFile.Filter.Contains("jpg") Then
                        Dim fi As New System.IO.FileInfo(ofdFile.FileName)
                        For Each strDatei As String In ofdFile.FileNames
                            Dim fiNext As New System.IO.FileInfo(strDatei)
                            ' Keeps the largest selected file, so one check at 500000 bytes covers
                            ' the whole multi-selection.
                            If fiNext.Length > fi.Length Then fi = fiNext
                        Next
                        If fi.Length > 500000 Then
                            Globales.Fehlermeldung("Es können nur Bilder mit maximal 500 KB zugeordnet werden.")
                        Else
                            Exit While
                        End If
                    Else
                        Exit While
                    End If
                End While
                TextBox.Text = ofdFile.FileName
                ' Splits at the last backslash, e.g. "C:\Bilder\a.jpg" gives directory "C:\Bilder"
                ' and file name "a.jpg".
                _Verzeichnis = ofdFile.FileName.Substring(0, ofdFile.FileName.LastIndexOf("\"))
                _DateiName = ofdFile.FileName.Substring(ofdFile.FileName.LastIndexOf("\") + 1)

                For Each strDateiName As String In ofdFile.FileNames
                    DateiNamen.Add(strDateiName)
                Next
                RaiseEvent FileWurdeAusgewählt(TextBox, evScan)

                btnZuordnungLöschen.Visible = True
                End Using

            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DBTextboxFileName", "btnDateiDialog_Click")
        End Try
    End Sub
    Public Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox.KeyDown

        ' Every keystroke is swallowed, so the path can change only through the dialogs or the
        ' clear button.
        e.SuppressKeyPress = True
    End Sub

    Public Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Leave

    End Sub
    Public Sub FileDialogÖffnen()
        ' PerformClick runs the same Click handler, so callers get the identical dialog flow and
        ' events.
        btnDateiDialog.PerformClick()
    End Sub

    Private Sub btnZuordnungLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZuordnungLöschen.Click
        TextBox.Text = ""
        ' Clearing Wert as well as the visible text removes the stored value, not just the
        ' display.
        Wert = ""
        RaiseEvent FileZuordnungWurdeGelöscht(Me, EventArgs.Empty)
        btnZuordnungLöschen.Visible = False
    End Sub

    Private Sub DBTextboxFileName_WertWurdeGeändert(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.WertWurdeGeändert
        ' Shows the clear button when a value arrives by assignment rather than through a dialog;
        ' an empty value leaves the button's visibility unchanged.
        If Wert <> "" Then btnZuordnungLöschen.Visible = True
    End Sub
End Class


Partial Public Class DBTextboxMailAn
    Inherits DBTextbox

    Private Sub btnMailAn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMailAn.Click
        Try
            Dim strAdr As String = TextBox.Text
            If strAdr <> "" Then
                ' The mailto URI is opened by the shell's registered mail handler; a missing
                ' handler surfaces as an exception caught below.
                System.Diagnostics.Process.Start("mailto:" & strAdr)
            Else
                MsgBox("Es ist (noch) keine Mailadresse eingetragen.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DBTextboxMailAn", "btnMailAn_click")
        End Try

    End Sub


End Class

Partial Public Class DBTextboxUhrzeit
    Inherits DBTextbox

    ''' <summary>
    ''' Runs on Leave: an empty field is accepted, "9:30" becomes "09:30", "12.30" becomes "12:30",
    ''' and "930" is rejected as too short.
    ''' </summary>
    Private Sub EingabePrüfen(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Leave
        Try
            If Wert.Length = 0 Then Exit Sub
            If Wert.Length < 4 Then GoTo Falsch

            If Wert.Length = 4 Then Wert = "0" & Wert
            If Wert.Substring(2, 1) = "." Then Wert = Wert.Substring(0, 2) & ":" & Wert.Substring(3, 2)
            If Wert.Substring(2, 1) <> ":" Then GoTo Falsch
            Dim h, m
            h = Wert.Substring(0, 2)
            m = Wert.Substring(3, 2)
            Try
                ' CSByte throws for non-digits or values outside -128 to 127, which sends such
                ' input to the error label.
                h = CSByte(h)
                m = CSByte(m)
            Catch ex As Exception
                GoTo Falsch
            End Try
            ' Times from 00:00 to 24:00 are accepted.
            If h > 24 OrElse m > 59 OrElse (h = 24 AndAlso m > 0) Then GoTo Falsch

            TextBox.Text = Wert
            Exit Sub
Falsch:
            Fehlermeldung("Die Eingabe ist keine gültige Uhrzeit.  Bitte geben Sie die Zeit im Format HH:MM ein.")
            ' Focus goes back to the field so the user corrects the entry before moving on.
            Focus()
        Catch ex As Exception
            Fehlermeldung(ex, "DBTextBoxUhrzeit", "EingabePrüfen")
        End Try
    End Sub

    ''' <summary>
    ''' A maximum length of 5 matches the HH:MM pattern that EingabePrüfen expects.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist erforderlich. Dieser Designer benötigt.
        InitializeComponent()

        ' Fügen Sie Initialisierungen an.
        TextBox.MaxLength = 5

    End Sub




End Class
