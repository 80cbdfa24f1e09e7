' Dialog that fills an entry box either with a date or with one of several header titles from a
' combo box. It closes with OK or Cancel through the button panel, and Escape also cancels. The
' _Loading flag stays True during Load so that setup changes to the controls are not treated as
' user edits.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.SqlClient
Imports lorreVel
Imports Gefährdungsbeurteilungen
Imports System.Runtime.InteropServices.Marshal
Imports lorreVel.Formate
Imports Wegweiser.clsDatenbank

Public Class frmSgpClsBpTermin

    Dim intStdHoehe As Integer = CInt(2 * DatabaseUpdater.UiScale)
    Dim intBesch As Integer = CInt(Width / 3)
    ''' <summary>
    ''' Starts True so that change events raised before and during Load are ignored.
    ''' </summary>
    Dim _Loading As Boolean = True
    Public wertaktuell As String
    Public Sub Schliessen()
        DialogResult = DialogResult.OK
        Me.Close()

    End Sub
    Public Sub CloseCancelled()
        DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmSgpFiltern_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _Loading = True
        Me.KeyPreview = True
        Me.Icon = My.Resources.vzk
        ' Enter and Escape trigger the button panel's accept and cancel controls.
        AcceptButton = ButtonPanel.AcceptControl
        CancelButton = ButtonPanel.CancelControl

        AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
        AddHandler ButtonPanel.AlteWerteSetzen, AddressOf CloseCancelled

        SelectionCombo.ClearItems()
        SelectionCombo.AddItem(sqlHead.HeadTitel) 'Setzen einer Terminierung
        SelectionCombo.AddItem(sqlHead.HeadTitelMassn) 'Setzen eines Massnahmentyp Titel
        SelectionCombo.AddItem(sqlHead.HeadTitelArbMitt) 'Setzen eines Arbeitsmittripte Kopfdaten
        SelectionCombo.AddItem(sqlHead.HeadTitelGef) 'Setzen Gefährungen Titel
        SelectionCombo.AddItem(sqlHead.HeadTitelLV) 'Setzen Lernziele Titel
        SelectionCombo.AddItem(sqlHead.HeadTitelTtgk) 'Setzen von Tätigkeiten Titel
        SelectionCombo.AddItem(sqlHead.HeadTitelUnterw) 'Setzen eines Unterweisungstyps Titel
        SelectionCombo.AddItem(sqlHead.HeadTitelQualif) 'Setzen eines Mitarbeiterqualifikationstyp Titel

        ' Clearing the text leaves no title shown as chosen when the dialog opens.
        SelectionCombo.Text = ""
        SelectionCombo.SelectedText = ""
        SelectionCombo.ColumnWidth = SelectionCombo.Width

        ' In VB, Nothing compares equal to "", so an unset value also gives an empty box.
        If wertaktuell = "" Then EntryBox.Text = "" Else EntryBox.Text = wertaktuell
        ' These changes happen while _Loading is True, so the ValueChanged handler does not copy
        ' today's date into the entry box.
        DatePicker.Value = Now
        DatePicker.Format = DateTimePickerFormat.Custom
        DatePicker.CustomFormat = "dd.MM.yyyy"

        DatePicker.Focus()
        _Loading = False
    End Sub
    Private Sub frmSgpFiltern_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        sbBckCol(Me, e, intStdHoehe, intBesch, 0, 0)
    End Sub

    ''' <summary>
    ''' Picking a date clears the combo selection and writes the date in the short culture format.
    ''' For example, 05.03.2024 in a German culture.
    ''' </summary>
    Private Sub dtpDatum_ValueChanged(sender As Object, e As EventArgs) Handles DatePicker.ValueChanged
        If Not _Loading Then
            SelectionCombo.SelectedIndex = -1
            DatePicker.Format = DateTimePickerFormat.Short
            DatePicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            EntryBox.Text = DatePicker.Value.ToShortDateString
        End If
    End Sub


    ''' <summary>
    ''' This handler sees keys from child controls because Load sets KeyPreview to True.
    ''' </summary>
    Private Sub taste(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
            Me.Close()
        End If
        If e.KeyCode = Keys.F1 Then
            ' Opens the help document at a destination named after this form.
            Hilfe.pdfNamedDest(Me.Name, "")
            e.Handled = True
        End If
    End Sub

    Private Sub txtAuswahl_TextChanged(sender As Object, e As EventArgs) Handles EntryBox.TextChanged
        If Not _Loading Then
            ' Flags the button panel only for user edits after loading has finished.
            ButtonPanel.HasChanged = True
        End If
    End Sub


    Private Sub C1CmbWerte1_RowChange(sender As Object, e As EventArgs) Handles SelectionCombo.RowChange
        If Not _Loading Then
            EntryBox.Text = SelectionCombo.Text
            ' Selecting a title puts back the fixed dd.MM.yyyy format that a date pick had
            ' replaced with the short pattern.
            If SelectionCombo.SelectedIndex > -1 Then
                DatePicker.Format = DateTimePickerFormat.Custom
                DatePicker.CustomFormat = "dd.MM.yyyy"
            End If

        End If

    End Sub


End Class
