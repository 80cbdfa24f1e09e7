' Edits a single row of the Termin table. The row is either an existing entry loaded by TerminID
' or a new one tied to ArbeitsmittelID or PersMittelID. Load sets up spellchecking, the header
' image and the interval choices, then calls SetReadonly to fill the controls from the database.
' Any edit sets ActionButtons.HasChanged. Schliessen then saves through NameAusTabelleAufsteller,
' whose outcome in ProtokollHasChanged decides whether the dialog closes with OK. Spellchecker
' menu clicks reach the text boxes along two paths, and mIstKontextMenüClick keeps one click from
' being handled by both.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports lorreVel

Public Class frmPruefgNu
    ''' <summary>
    ''' Width passed to sbBckCol when painting, scaled by UiScale; with UiScale 1.5 it is 60.
    ''' </summary>
    Dim NamePruefintervall As Int16 = 40 * DatabaseUpdater.UiScale
    ''' <summary>
    ''' Taken once at instance creation, before InitializeComponent runs, so later resizing of the
    ''' form does not change it.
    ''' </summary>
    Dim NamePruefer As Int16 = Me.Width / 3
    ''' <summary>
    ''' Result of the last save attempt. It starts True, so closing without edits still ends with
    ''' DialogResult.OK.
    ''' </summary>
    Dim ProtokollHasChanged As Boolean = True
    Public PersMittelID As String = Nothing
    Public ArbeitsmittelID As String = Nothing
    ''' <summary>
    ''' Set by the caller before showing. Nothing or an empty string means a new entry is created on
    ''' save.
    ''' </summary>
    Public TerminID As String
    Public IsPsa As Boolean = False
    ''' <summary>
    ''' The value 1 disables every control after loading, giving a view-only dialog.
    ''' </summary>
    Public TestMode As Integer
    ''' <summary>
    ''' Set when KontextMenüAnpassen has already applied a spellchecker menu choice, so Formularen
    ''' skips it once.
    ''' </summary>
    Dim mIstKontextMenüClick As Boolean = False
    ''' <summary>
    ''' Holds the Termin table whose Rows(0) is read into and written from the controls.
    ''' </summary>
    Private mDBDaten As DBDaten = New DBDaten(AppGlobals.FDB)

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub frmPruefg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The user dictionary file comes from DatabaseUpdater, the main dictionary sits beside
            ' the executable, and both are switched on or off by the Rechtschreib setting.
            With Spellcheck.UserDictionary
                .FileName = DatabaseUpdater.ResultFilePath
            End With

            With Spellcheck.MainDictionary
                .FileName = System.Windows.Forms.Application.StartupPath & "\msgr3gr.clx"
            End With

            With Spellcheck.UserDictionary
                .Enabled = My.Settings.Rechtschreib
            End With
            ' Hauptdictionary
            Spellcheck.MainDictionary.Enabled = My.Settings.Rechtschreib

            If DatabaseUpdater.DebugMode Then Call DatabaseUpdater.IncrementEntryCount(Me.Name)

            ' Falls back to centering on the parent when pfcCenterFrm returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                Me.CenterToParent()
            End If
            Me.Icon = My.Resources.MainIcon

            ' PSA entries get their own header image, scaled to half the scaled offsets.
            If Not IsPsa Then
                Me.HeaderPanel.BackgroundImage = My.Resources.order.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
            Else
                Me.HeaderPanel.BackgroundImage = My.Resources.Order_PSA.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, System.IntPtr.Zero)
            End If

            ' Routes the shared button bar's close and reset actions to this form's save and
            ' reload logic.
            AddHandler Me.ActionButtons.SchliessenClick, AddressOf Schliessen
            AddHandler Me.ActionButtons.AlteWerteSetzen, AddressOf AlteWerteSetzen
            Me.AcceptButton = ActionButtons.btnOK
            Me.CancelButton = ActionButtons.btnClose
            Dim item01 As String

            Me.IntervalComboBox.Text = Nothing
            With Me.IntervalComboBox.Items
                item01 = "Monats"
                .Add(item01)
                item01 = "Quartals"
                .Add(item01)
                item01 = "Halbjahr"
                .Add(item01)
                item01 = "Jahres"
                .Add(item01)
                item01 = "Zweijahrespr."
                .Add(item01)
                item01 = "Fläg. B2c"
                .Add(item01)
            End With
            SetReadonly()

            ' Must follow SetReadonly, which fills mDBDaten.Tabelle, because the length limits are
            ' read from that table.
            DatabaseUpdater.ApplyMaxLengths(mDBDaten.Tabelle, Me.Controls)

            TitleLabel.ForeColor = AppGlobals.ButtonColor

            TitleLabel.Font = modShared.gFntTtl2
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub
    Private Sub FormSchliessen()
        Me.Close()
    End Sub
    Private Sub FormulPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        modShared.sbBckCol(Me, e, NamePruefintervall, NamePruefer, 0, 0)
    End Sub

    ''' <summary>
    ''' Loads the controls from the entry despite its name. Controls are disabled only when TestMode
    ''' is 1.
    ''' </summary>
    Private Sub SetReadonly()
        ' A string compared with Nothing in VB is also equal for "", so an empty TerminID takes
        ' the new-entry branch.
        If TerminID <> Nothing Then
            Try
                ' A non-numeric TerminID makes CLng throw, and a missing row makes Rows(0) throw;
                ' both end in the message and Close.
                mDBDaten.HoleDaten("Select * From Termin where TerminID=" & CLng(Me.TerminID), True, True)
                DatabaseUpdater.LoadControlsFromRow(mDBDaten.Tabelle.Rows(0), Me.Controls)
            Catch exppp As Exception
                MsgBox("Zum gewünschten Ereignis(unregelmäßige Unterweisung) wurde kein Eintrag in der Terminliste gefunden." & Global.Microsoft.VisualBasic.ChrW(10) & "Das Fenster kann nicht geöffnet werden.", MsgBoxStyle.Critical, "Ereignis nicht gefunden.")
                Me.Close()
            End Try
        Else
            ' Loads the Termin table with a null-ID filter so Tabelle has the columns that
            ' ApplyMaxLengths and the save need.
            mDBDaten.HoleDaten("Select * From Termin where TerminID is null", True, False)
        End If
        ' Filling the controls raises their TextChanged handlers, which set HasChanged, so it is
        ' reset after loading.
        Me.ActionButtons.HasChanged = False
        If TestMode <> 1 Then Exit Sub
        AppGlobals.SetControlsEnabled(Me.Controls, False)

    End Sub

    Public Sub Schliessen()
        ' Saves only when something was edited. A failed save leaves ProtokollHasChanged False, so
        ' the dialog stays open.
        If Me.ActionButtons.HasChanged Then
            NameAusTabelleAufsteller()
        End If
        If Not ProtokollHasChanged Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads from the database, discarding unsaved edits, and clears HasChanged through
    ''' SetReadonly.
    ''' </summary>
    Public Sub AlteWerteSetzen()
        Call SetReadonly()
    End Sub

    Private Sub NameAusTabelleAufsteller()
        Try
            ' A True result from the special-character check on the content aborts the save and
            ' keeps the form open.
            If modShared.NamemitSonderzeichen(ContentTextBox, False, True) Then
                ProtokollHasChanged = False
                Exit Sub
            End If

            If TerminID = Nothing Then
                ' A new entry must belong to either an Arbeitsmittel or a PersMittel; otherwise
                ' the save is refused.
                If ArbeitsmittelID = Nothing And PersMittelID = Nothing Then
                    MsgBox("", MsgBoxStyle.Critical, "")
                    ProtokollHasChanged = False
                    Exit Sub
                End If
                ' Reloads the empty table and appends a fresh row for the new entry.
                mDBDaten.HoleDaten("Select * From Termin where TerminID is null", True, False)
                Dim neueZeile As DataRow = mDBDaten.Tabelle.NewRow
                mDBDaten.Tabelle.Rows.Add(neueZeile)
            End If

            DatabaseUpdater.SaveControlsToRow(mDBDaten.Tabelle.Rows(0), Me.Controls)

            ' An empty or Nothing ID is stored as DBNull, and any other value is stored as given.
            If ArbeitsmittelID = Nothing Then
                mDBDaten.Tabelle.Rows(0).Item("ArbeitsmittelID") = System.DBNull.Value
            Else
                mDBDaten.Tabelle.Rows(0).Item("ArbeitsmittelID") = ArbeitsmittelID
            End If
            If PersMittelID = Nothing Then
                mDBDaten.Tabelle.Rows(0).Item("PersMittelID") = System.DBNull.Value
            Else
                mDBDaten.Tabelle.Rows(0).Item("PersMittelID") = PersMittelID
            End If

            mDBDaten.Speichern(Me.Name, Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            ProtokollHasChanged = False
            Exit Sub
        End Try
        ' The stored row's TerminID is kept, so the next save skips the new-row branch and updates
        ' the same entry.
        TerminID = mDBDaten.Tabelle.Rows(0).Item("TerminID").ToString
        ProtokollHasChanged = True

    End Sub

    Private Sub Form_Close(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub btnPrüferAuswählen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectExaminerButton.Click
        FadeEffect.BeginFadeIn(Me, False)
        Call Button_Add()
        FadeEffect.BeginFadeOut(Me)
    End Sub
    ''' <summary>
    ''' The selection dialog returns tab-separated fields with the employee's MAID first; for "17"
    ''' followed by a tab and more fields, 17 is looked up.
    ''' </summary>
    Public Sub Button_Add()
        Dim SelectedNam As String

        SelectedNam = PrintHelpers.ShowSelectionDialogWithUnit(AppGlobals.SelectedTabNames.Mitarbeiter, False, 0, False, False, True, Nothing, "", "", Nothing)
        Dim splitt() As String = Split(SelectedNam, Global.Microsoft.VisualBasic.ChrW(9))
        If splitt(0) = Nothing Then
            Exit Sub
        End If
        Try

            Dim DbD As DBDaten = New DBDaten(AppGlobals.FDB)
            DbD.HoleDaten("Select * from tblMitarbeiter where MAID=" & CLng(splitt(0)), True, False)
            If DbD.AnzahlZeilen > 0 Then
                Dim rowMitarbeiter As DataRow = DbD.Tabelle.Rows(0)
                Dim sPruefer As String = Nothing
                ' Builds the examiner's name as "Vorname Nachname", or just the first name when
                ' Nachname is DBNull.
                sPruefer = rowMitarbeiter("Vorname").ToString
                If Not rowMitarbeiter("Nachname") Is System.DBNull.Value Then
                    sPruefer = sPruefer & " " & rowMitarbeiter("Nachname").ToString
                End If
                Me.ExaminerTextBox.Text = sPruefer
                Me.ActionButtons.HasChanged = True
            End If
        Catch es As Exception
        End Try
    End Sub


    Private Sub pruefer_change() Handles ExaminerTextBox.TextChanged
        Me.ActionButtons.HasChanged = True
    End Sub

    Private Sub AfterChangePruefer(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.ActionButtons.HasChanged = True
    End Sub

    Private Sub btnUPcboAMPruefturnu_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles IntervalComboBox.Leave, IntervalComboBox.Leave

    End Sub
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The window position is stored on every close attempt, even when the close is then
        ' cancelled.
        My.Settings.frmPruefgNu = Me.Location
        My.Settings.Save()
        ' CloseNachricht returning False cancels the close.
        If Not Me.ActionButtons.CloseNachricht() Then
            e.Cancel = True
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub ÜberschriftModul_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' F1 opens the help document at the destination named after this form.
        If e.KeyCode = Windows.Forms.Keys.F1 Then
            If IsPsa Then
                Hilfe.pdfNamedDest(Me.Name & "", "")

            Else
                Hilfe.pdfNamedDest(Me.Name, "")

            End If
            Return
        End If

    End Sub

    Private Sub AfterChangeAM(ByVal sender As Object, ByVal e As System.EventArgs) Handles IntervalComboBox.TextChanged, IntervalComboBox.TextChanged
        Me.ActionButtons.HasChanged = True
    End Sub

    ''' <summary>
    ''' Clicking the header picture opens the same help destination as F1.
    ''' </summary>
    Private Sub frmKenn_Paint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeaderPicture.Click
        Call lorreVel.Hilfe.pdfNamedDest(Me.Name)
    End Sub

    ''' <summary>
    ''' Puts the cursor in the interval box once the form is first shown.
    ''' </summary>
    Private Sub Formular_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        IntervalComboBox.Focus()
    End Sub

    ''' <summary>
    ''' Runs the shared special-character check on the examiner name when the field loses focus.
    ''' </summary>
    Private Sub PrüferKontr(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExaminerTextBox.Leave
        modShared.NamemitSonderzeichen(ExaminerTextBox, False, True)
    End Sub

    Private Sub txtAMIPruefInhalt_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentTextBox.TextChanged
        Me.ActionButtons.HasChanged = True
    End Sub

    Private Sub txtAMIPruefInhalt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentTextBox.Leave
        modShared.NamemitSonderzeichen(ContentTextBox, False, True)
    End Sub

    ''' <summary>
    ''' Removes the two menu items with the listed names and routes every remaining item's Click to
    ''' KontextMenüAnpassen.
    ''' </summary>
    Private Sub Spellcheck_ContextMenuCreated(ByVal sender As System.Object, ByVal e As C1.Win.C1SpellChecker.ContextMenuEventArgs) Handles Spellcheck.ContextMenuCreated
        Dim removeItems As New List(Of ToolStripMenuItem)

        For Each item As Object In e.Menu.Items

            If item.GetType() Is GetType(ToolStripMenuItem) Then
                Dim fremdschluesselItem = DirectCast(item, ToolStripMenuItem)

                If fremdschluesselItem.Name = "danstStripMenuItem_custom" Or fremdschluesselItem.Name = "tsmiEigenesWort" Then
                    removeItems.Add(fremdschluesselItem)

                End If

                ' Removing the handler before adding it keeps a single subscription if the same
                ' item instance is passed in again.
                RemoveHandler fremdschluesselItem.Click, AddressOf KontextMenüAnpassen

                AddHandler fremdschluesselItem.Click, AddressOf KontextMenüAnpassen

            End If
        Next item

        ' Items are removed after the loop because changing e.Menu.Items while enumerating it
        ' throws.
        For Each itm As ToolStripMenuItem In removeItems
            e.Menu.Items.Remove(itm)
        Next itm

    End Sub
    Private Sub KontextMenüAnpassen(sender As Object, e As EventArgs)
        Dim ItemMenue As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' Applies the chosen item's text to ContentTextBox and records the click as handled when
        ' the shared routine reports success.
        If modShared.KontextmenüBehandlung(ContentTextBox, ItemMenue.Text) = True Then
            mIstKontextMenüClick = True
        End If

    End Sub
    ''' <summary>
    ''' Handles clicks on SpellContextMenu itself, applying the choice to whichever text box opened
    ''' the menu.
    ''' </summary>
    Private Sub Formularen(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles SpellContextMenu.ItemClicked
        If Not mIstKontextMenüClick Then
            Dim ctr As String = CType(sender, System.Windows.Forms.ContextMenuStrip).SourceControl.Name
            Dim myMatches As Control() = Controls.Find(ctr, True)
            Dim oText As TextBox = CType(myMatches(0), TextBox)
            modShared.KontextmenüBehandlung(oText, e.ClickedItem.Text)
        End If
        ' The flag is cleared after every menu click, so it suppresses at most one pass.
        mIstKontextMenüClick = False
    End Sub

End Class
