' Lets the user choose the layout, row height, width orientation, time scale, optional date range
' and extra flags for an Excel export of one plan record, then runs the export through
' clsBauzeitenExcel. On load the form reads the plan's Tabelle value and fills the editor combo
' from Sicherheitssymbole rows. It then restores the last choices from My.Settings with WerteHolen
' and reshapes the controls for _reportMode. Callers must set _reportMode, and ideally Start and
' Ende, before the form loads, because Load and the validation in ExcelButton_Click read them.
' Every way of closing the form runs WerteSchreiben, so the current choices are saved back to
' My.Settings.
Imports lorreVel

''' <summary>
''' A dialog that chooses the Excel export options for the plan type in _reportMode. It saves them
''' to My.Settings and starts clsBauzeitenExcel.
''' </summary>
Public Class frmExcelAuswahl
    Inherits System.Windows.Forms.Form

    Public Enum sgTyp
        scBpExcelAuswahl = 1
        scSpExcelAuswahl = 2
        saSpExcelAuswahl = 3
    End Enum
    'Definition für Balkenplan-, Sonderplan- oder Abzeichnungs-Planauswahl
    Friend _reportMode As AppGlobals.LogLevel
    ''' <summary>
    ''' Only the public constructor sets this. Every Balkenplan query in this form uses it as the
    ''' row ID, so with the parameterless constructor it stays 0.
    ''' </summary>
    Private idLfdNr As Integer

    ''' <summary>
    ''' Passed to clsBauzeitenExcel only in Sonderplan mode.
    ''' </summary>
    Public bPunkteAnzeigen As Boolean
    ''' <summary>
    ''' Passed unchanged as the second argument of SeldarioZeitenStart in every mode.
    ''' </summary>
    Public sgpName As String = ""
    Public bFuerSige20 As Boolean = False
    ''' <summary>
    ''' Holds the stored inclusive setting as WerteHolen found it. WerteSchreiben uses it to undo
    ''' the value that Load forces onto a hidden InclusiveCheck.
    ''' </summary>
    Private bVorhandeneAusw As Boolean
    Private auswahlTyp As AppGlobals.LogLevel
    ''' <summary>
    ''' Plan start and end, set through Start and Ende. Both constructors assign the same fixed
    ''' initial value, and PartialCheck_CheckedChanged, ItKann and ExcelButton_Click treat that
    ''' value as "not set".
    ''' </summary>
    Private dateBeginn As Date
    Private dateEnde As Date
    Public Property Start() As Date
        Get
            Return dateBeginn
        End Get
        Set(value As Date)
            dateBeginn = value
        End Set
    End Property
    Public Property Ende() As Date
        Get
            Return dateEnde
        End Get
        Set(value As Date)
            dateEnde = value
        End Set
    End Property
    Private Sub frmSeldarioAuswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Name)

            ' Falls back to standard centering when the shared helper returns False.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then CenterToParent()

            Icon = My.Resources.iconJV
            ' The background is a thumbnail at half the scaled offsets, so it grows with the UI
            ' scale.
            ContentPanel.BackgroundImage = My.Resources.HgrFenriZa.GetThumbnailImage(CInt(DatabaseUpdater.ScaledOffsetX / 2), CInt(DatabaseUpdater.ScaledOffsetY / 2), AppGlobals.ThumbnailCallback, IntPtr.Zero)

            CameraPictureBox.Visible = DatabaseUpdater.show4WegweiserFilm
            ToolTips.SetToolTip(CameraPictureBox, "Arbeitsschutz Wegweiser-Film zu 'Excel Auswahl'...")
            ' The control is only hidden here. WerteHolen still sets its Checked value, and
            ' WerteSchreiben still saves it.
            If _reportMode = AppGlobals.LogLevel.Abzeichnungsliste Then PlusTextCheck.Visible = False

            'Schriftzug formatieren
            HinweisLabel.ForeColor = AppGlobals.ButtonColor
            HinweisLabel.Font = modShared.gFntTtl2
            StartDatePicker.Davor = True
            StartDatePicker.jvFormat = DatabaseUpdater.GetShortDatePattern()

            EndDatePicker.Davor = False
            EndDatePicker.jvFormat = DatabaseUpdater.GetShortDatePattern()
            'Combobox für Reiter füllen
            Dim adrg As New DBDaten(AppGlobals.FDB)
            Dim tabName As String
            tabName = ""

            ' If no Balkenplan row has this ID, Rows(0) throws. The Catch below reports the error,
            ' and the rest of Load is skipped, including WerteHolen and the per-mode layout.
            adrg.HoleDaten("SELECT Tabelle FROM Balkenplan WHERE ID = " & idLfdNr, True, False)
            ' A DBNull Tabelle leaves tabName empty, so the combo shows blank text, which matches
            ' the blank first item.
            If adrg.Tabelle.Rows(0)("Tabelle") IsNot DBNull.Value Then
                tabName = adrg.Tabelle.Rows(0)("Tabelle").ToString
            End If

            adrg.HoleDaten("SELECT * FROM Sicherheitssymbole WHERE Art = 'R' ORDER BY Art, IDNr", True, False)
            If adrg.AnzahlZeilen > 0 Then
                ' The leading empty entry lets the user clear the choice. AbortButton_Click then
                ' stores DBNull for an empty selection.
                Me.EditorComboBox.Items.Add("")
                For Each row As DataRow In adrg.Tabelle.Rows
                    Dim wert As String = Nothing
                    Dim seitenformat As String = Nothing

                    ' Each column is read in its own Try, so a missing column leaves only that
                    ' part Nothing instead of aborting the whole list.
                    Try
                        wert = row("Enthaltene Freie Eingabe").ToString
                    Catch

                    End Try
                    Try
                        seitenformat = row("Seitenformatmethode").ToString
                    Catch

                    End Try

                    ' In VB a string compared with Nothing is compared with the empty string, so
                    ' an empty format adds no suffix. For example, values "X" and "A4" give "X -
                    ' A4", while "X" and "" give "X".
                    If seitenformat <> Nothing Then wert = wert & " - " & seitenformat

                    Me.EditorComboBox.Items.Add(wert)
                Next

            End If
            ' The text is set after the list is filled and does not have to match one of the
            ' items.
            EditorComboBox.Text = tabName

            ' Settings are restored before the mode switch, so the forced InclusiveCheck values
            ' below override the stored ones.
            WerteHolen()

            ' Modes that hide VisuGroup shrink the form by 80. Abzeichnungsliste keeps the group
            ' but trims 45 from both the group and the form.
            Select Case _reportMode
                Case AppGlobals.LogLevel.Balkenplan

                    Me.VisuGroup.Visible = False

                    Me.InclusiveCheck.Checked = False
                    Me.Height = Me.Height - 80

                ' Kreuzplan forces inclusive on and hides the box. WerteSchreiben then writes the
                ' remembered value back, so this forced value is never saved.
                Case AppGlobals.LogLevel.Kreuzplan
                    Me.VisuGroup.Visible = False
                    Me.Height = Me.Height - 80
                    ' Abzeichnungskreuz immer anzeigen
                    Me.VisuGroup.Visible = False
                    Me.InclusiveCheck.Checked = True
                    Me.InclusiveCheck.Visible = False

                Case AppGlobals.LogLevel.Abzeichnungsplan
                    Me.VisuGroup.Visible = True
                    Me.VisuGroup.Enabled = True

                    Me.HinweisLabel.Text = "Abzeichnungsplan Auswahl."
                    Me.Dina2LandscapeRadio.Text = "A2 quer Excel Diagramm Zeitstrahl 38," & vbCrLf & "45 & 61cm LxT"
                    Me.Dina3LandscapeRadio.Text = "A3 quer Excel Diagramm Zeitstrahl 17," & vbCrLf & "35 & 49cm LxT"
                    Me.Dina4PortraitRadio.Text = "A3 Excel Diagramm Zeitstrahl 26, 42, 43 & 25cm LxB"
                    Me.Dina4LandscapeRadio.Text = "A4 Hochformat Excel Diagramm Zeitstrahl Breite 22cm"

                Case AppGlobals.LogLevel.Sonderplan
                    Me.VisuGroup.Visible = False
                    Me.Height = Me.Height - 80
                    Me.InclusiveCheck.Checked = False

                Case AppGlobals.LogLevel.Abzeichnungsliste
                    Me.VisuGroup.Visible = True
                    Me.VisuGroup.Enabled = True

                    Me.HinweisLabel.Text = ResourceStrings.LookupString(245821)
                    Me.Dina2LandscapeRadio.Text = "A2 quer Excel Diagramm Zeitstrahl 38," & vbCrLf & "45 & 61cm LxT"
                    Me.Dina3LandscapeRadio.Text = "A3 quer Excel Diagramm Zeitstrahl 17," & vbCrLf & "35 & 49cm LxT"
                    Me.Dina4PortraitRadio.Text = "A3 Excel Diagramm Zeitstrahl 26, 42, 43 & 25cm LxB"
                    Me.Dina4LandscapeRadio.Text = "A4 Hochformat Excel Diagramm Zeitstrahl Breite 22cm"
                    Me.VisuGroup.Height = Me.VisuGroup.Height - 45
                    Me.Height = Me.Height - 45
                    Me.InclusiveCheck.Checked = True
                    InclusiveCheck.Visible = False

            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Maps stored integers to radio buttons: format 1 to 4 and height 1 to 3. Any other stored
    ''' value leaves the designer's defaults. Checking a radio here fires its CheckedChanged
    ''' handler, so captions and the partial-range controls update as a side effect.
    ''' </summary>
    Private Sub WerteHolen()

        Try

            Select Case My.Settings.SgpExFormat
                Case 1

                    Dina2LandscapeRadio.Checked = True
                Case 2

                    Dina3LandscapeRadio.Checked = True
                Case 3

                    Dina4PortraitRadio.Checked = True
                Case 4

                    Dina4LandscapeRadio.Checked = True

            End Select

            Select Case My.Settings.SgpExHoehe
                Case 1

                    SingleLineRadio.Checked = True
                Case 2

                    TwoLineRadio.Checked = True
                Case 3

                    AutoHeightRadio.Checked = True

            End Select
            ' When WidthOneRadio becomes checked, its handler unchecks and disables PartialCheck.
            ' The SgpExTeil block below runs later, so a stored True checks PartialCheck again
            ' while it stays disabled.
            If My.Settings.SgpExBreite = True Then
                WidthOneRadio.Checked = True
            Else
                WidthTwoRadio.Checked = True
            End If

            ' Choosing the time scale fires the caption swap in DaysRadio_CheckedChanged or
            ' WeeksRadio_CheckedChanged.
            If My.Settings.SgpExZeit = True Then
                WeeksRadio.Checked = True
            Else
                DaysRadio.Checked = True
            End If
            ' With a stored partial range, the pickers show the saved dates in short format.
            ' Otherwise a custom format of a single space makes them look empty, and
            ' ExcelButton_Click tests for exactly that format to detect a missing date.
            If My.Settings.SgpExTeil = True Then
                PartialCheck.Checked = True
                StartDatePicker.Datum.Format = DateTimePickerFormat.Short
                StartDatePicker.jvFormat = DatabaseUpdater.GetShortDatePattern()
                StartDatePicker.Datum.Value = My.Settings.SgpExAnfang
                EndDatePicker.Datum.Format = DateTimePickerFormat.Short
                EndDatePicker.jvFormat = DatabaseUpdater.GetShortDatePattern()
                EndDatePicker.Datum.Value = My.Settings.SgpExEnde
            Else
                PartialCheck.Checked = False
                StartDatePicker.Datum.Format = DateTimePickerFormat.Custom
                StartDatePicker.Datum.CustomFormat = " "

                EndDatePicker.Datum.Format = DateTimePickerFormat.Custom
                EndDatePicker.Datum.CustomFormat = " "
            End If

            If My.Settings.SgpExAusschr = True Then PlusTextCheck.Checked = True Else PlusTextCheck.Checked = False

            If My.Settings.SgpExKomm = True Then CommentCheck.Checked = True Else CommentCheck.Checked = False

            If My.Settings.SgpExinkl = True Then

                InclusiveCheck.Checked = True
                bVorhandeneAusw = True
            Else
                InclusiveCheck.Checked = False
                bVorhandeneAusw = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Called only from FormClosing, so the choices are saved after an export, after Abort and
    ''' after closing by any other means.
    ''' </summary>
    Private Sub WerteSchreiben()
        Try
            ' A hidden InclusiveCheck was set by Load, not by the user. The value remembered by
            ' WerteHolen is restored first, so the stored setting is kept unchanged.
            If InclusiveCheck.Visible = False Then
                If bVorhandeneAusw = True Then
                    InclusiveCheck.Checked = True
                Else
                    InclusiveCheck.Checked = False
                End If
            End If

            ' If no radio in a group is checked, the previous stored value stays.
            If Dina2LandscapeRadio.Checked Then My.Settings.SgpExFormat = 1
            If Dina3LandscapeRadio.Checked Then My.Settings.SgpExFormat = 2
            If Dina4PortraitRadio.Checked Then My.Settings.SgpExFormat = 3
            If Dina4LandscapeRadio.Checked Then My.Settings.SgpExFormat = 4

            If SingleLineRadio.Checked Then My.Settings.SgpExHoehe = 1
            If TwoLineRadio.Checked Then My.Settings.SgpExHoehe = 2
            If AutoHeightRadio.Checked Then My.Settings.SgpExHoehe = 3

            If WidthOneRadio.Checked = True Then
                My.Settings.SgpExBreite = True
            Else : My.Settings.SgpExBreite = False
            End If

            If WeeksRadio.Checked = True Then
                My.Settings.SgpExZeit = True
            Else : My.Settings.SgpExZeit = False
            End If
            ' Dates are stored only while the partial range is on. Otherwise the older SgpExAnfang
            ' and SgpExEnde stay for the next session.
            If PartialCheck.Checked Then
                My.Settings.SgpExTeil = True
                My.Settings.SgpExAnfang = StartDatePicker.Datum.Value
                My.Settings.SgpExEnde = EndDatePicker.Datum.Value
            Else
                My.Settings.SgpExTeil = False

            End If

            If PlusTextCheck.Checked Then My.Settings.SgpExAusschr = True Else My.Settings.SgpExAusschr = False

            If InclusiveCheck.Checked Then My.Settings.SgpExinkl = True Else My.Settings.SgpExinkl = False

            '26.06.2019 Ergänzung: Excel Auswahl mit Einzelkommentaren zusätzlich einfügen!
            If CommentCheck.Checked = True Then
                My.Settings.SgpExKomm = True
            Else : My.Settings.SgpExKomm = False
            End If

            ' Without this call the changes would hold only for the current run.
            My.Settings.Save()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Shows a picker blank (custom format of a single space) when the partial range is off or that
    ''' plan date is unset. Otherwise it uses the short date pattern. Example: partial on, plan
    ''' start set, plan end unset gives a visible start and a blank end. With WidthTwoRadio checked,
    ''' ExcelButton_Click then refuses to export.
    ''' </summary>
    Private Sub ItKann()

        If PartialCheck.Checked = False Or dateBeginn = "30.12.1899" Then
            Dim ypyText As DateTimePicker = StartDatePicker.Datum
            ypyText.CustomFormat = " "
            StartDatePicker.Datum.Format = DateTimePickerFormat.Custom
        Else
            StartDatePicker.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            StartDatePicker.Datum.Format = DateTimePickerFormat.Short
        End If

        If PartialCheck.Checked = False Or dateEnde = "30.12.1899" Then
            EndDatePicker.Datum.CustomFormat = " "
            EndDatePicker.Datum.Format = DateTimePickerFormat.Custom
        Else
            EndDatePicker.Datum.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            EndDatePicker.Datum.Format = DateTimePickerFormat.Short
        End If

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the radio losing the check and the one gaining it, so only the
    ''' newly checked radio relabels the width options.
    ''' </summary>
    Private Sub DaysRadio_CheckedChanged(sender As Object, e As EventArgs) Handles DaysRadio.CheckedChanged
        If DaysRadio.Checked = True Then
            WidthOneRadio.Text = "Seite Breite"
            WidthTwoRadio.Text = "Seite Höhe (nur Anwendung)"
        End If
    End Sub
    Private Sub WeeksRadio_CheckedChanged(sender As Object, e As EventArgs) Handles WeeksRadio.CheckedChanged
        If WeeksRadio.Checked = True Then
            WidthOneRadio.Text = "Seite Höhe (Anwendung)"
            WidthTwoRadio.Text = "Seite Breite"
        End If
    End Sub

    Private Sub frmExcelAuswahl_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        modShared.sbBckCol(Me, e, CShort(40 * DatabaseUpdater.UiScale), CShort(Me.Width / 3), 0, 0.0)
    End Sub

    ''' <summary>
    ''' Each mode opens the PDF help at a named destination built from the form name plus a mode
    ''' suffix. Setting e.Handled stops further handling of F1.
    ''' </summary>
    Private Sub frmExcelAuswahl_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then

            Select Case _reportMode
                Case AppGlobals.LogLevel.Balkenplan
                    Hilfe.pdfNamedDest(Me.Name & "_F1Bp", "")
                Case AppGlobals.LogLevel.Abzeichnungsplan
                    Hilfe.pdfNamedDest(Me.Name & "_F1Abp", "")
                Case AppGlobals.LogLevel.Sonderplan
                    Hilfe.pdfNamedDest(Me.Name & ResourceStrings.LookupString(246996), "")
                Case AppGlobals.LogLevel.Kreuzplan
                    Hilfe.pdfNamedDest(Me.Name & ResourceStrings.LookupString(247006), "")
                Case AppGlobals.LogLevel.Abzeichnungsliste
                    Hilfe.pdfNamedDest(Me.Name & ResourceStrings.LookupString(246983), "")
            End Select

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses the same destinations as the F1 key, but through the single-argument call.
    ''' </summary>
    Private Sub Film1_Click(sender As Object, e As EventArgs) Handles HelpIconPictureBox.Click
        Select Case _reportMode
            Case AppGlobals.LogLevel.Balkenplan
                Dim rück As String = Me.Name & "_F1Bp"
                lorreVel.Hilfe.pdfNamedDest(rück)
            Case AppGlobals.LogLevel.Abzeichnungsplan
                lorreVel.Hilfe.pdfNamedDest(Me.Name & "_F1Abp")
            Case AppGlobals.LogLevel.Sonderplan
                lorreVel.Hilfe.pdfNamedDest(Me.Name & ResourceStrings.LookupString(246996))
            Case AppGlobals.LogLevel.Kreuzplan
                lorreVel.Hilfe.pdfNamedDest(Me.Name & ResourceStrings.LookupString(247006))
            Case AppGlobals.LogLevel.Abzeichnungsliste
                lorreVel.Hilfe.pdfNamedDest(Me.Name & ResourceStrings.LookupString(246983))
        End Select
    End Sub

    ''' <summary>
    ''' Only three modes have a film. In Kreuzplan and Abzeichnungsliste a click does nothing.
    ''' </summary>
    Private Sub CameraPictureBox_Click(sender As Object, e As EventArgs) Handles CameraPictureBox.Click
        Select Case _reportMode
            Case AppGlobals.LogLevel.Balkenplan
                Hilfe.showFilm(Me.Name & "_F1Bp")
            Case AppGlobals.LogLevel.Abzeichnungsplan
                Hilfe.showFilm(Me.Name & "_F1Abp")
            Case AppGlobals.LogLevel.Sonderplan
                Hilfe.showFilm(Me.Name & ResourceStrings.LookupString(246996))
        End Select
    End Sub

    Private Sub Film1_MouseEnter(sender As Object, e As EventArgs) Handles HelpIconPictureBox.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Film1_MouseLeave(sender As Object, e As EventArgs) Handles HelpIconPictureBox.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Turning the range on enables the pickers. If the plan start is unset, both pickers start at
    ''' the current time so they show a usable value. Turning it off disables the pickers and resets
    ''' them to the plan dates.
    ''' </summary>
    Private Sub PartialCheck_CheckedChanged(sender As Object, e As EventArgs) Handles PartialCheck.CheckedChanged
        If PartialCheck.Checked = True Then
            StartDatePicker.Datum.Enabled = True
            EndDatePicker.Datum.Enabled = True

            If dateBeginn = "30.12.1899" Then
                StartDatePicker.Datum.Value = Now
                EndDatePicker.Datum.Value = Now
            End If
        Else
            StartDatePicker.Datum.Enabled = False
            EndDatePicker.Datum.Enabled = False
            StartDatePicker.Datum.Value = dateBeginn
            EndDatePicker.Datum.Value = dateEnde
        End If

        ' Runs last so the blank-or-short format matches the new state of the check box.
        ItKann()

    End Sub

    ''' <summary>
    ''' Unchecking PartialCheck fires its own handler first. ItKann then blanks both pickers, and
    ''' the pickers are disabled afterwards so they stay locked.
    ''' </summary>
    Private Sub WidthOneRadio_CheckedChanged(sender As Object, e As EventArgs) Handles WidthOneRadio.CheckedChanged
        If WidthOneRadio.Checked = True Then
            PartialCheck.Checked = False
            PartialCheck.Enabled = False
            ItKann()
            StartDatePicker.Datum.Enabled = False

            EndDatePicker.Datum.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Makes the partial range available again but leaves the pickers disabled until PartialCheck
    ''' is checked. They are reset to the plan dates.
    ''' </summary>
    Private Sub WidthTwoRadio_CheckedChanged(sender As Object, e As EventArgs) Handles WidthTwoRadio.CheckedChanged
        If WidthTwoRadio.Checked = True Then
            Me.PartialCheck.Enabled = True

            StartDatePicker.Datum.Enabled = False
            EndDatePicker.Datum.Enabled = False
            StartDatePicker.Datum.Value = dateBeginn
            EndDatePicker.Datum.Value = dateEnde
            ItKann()
        End If

    End Sub

    Private Sub frmExcelAuswahl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The condition is always true, so the body runs exactly once. Pending messages are
        ' processed one time before the settings are written.
        Do
            Application.DoEvents()
        Loop Until True = True
        WerteSchreiben()

    End Sub

    ''' <summary>
    ''' Even on abort, the combo choice is written to the plan row, with an empty text stored as
    ''' DBNull. Me.Close then runs FormClosing, which saves the settings as well.
    ''' </summary>
    Private Sub AbortButton_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        Try

            Dim adrg As New DBDaten(AppGlobals.FDB)
            adrg.HoleDaten("SELECT Tabelle FROM Balkenplan WHERE ID = " & idLfdNr, True, False)
            If EditorComboBox.Text.Length = 0 Then
                adrg.Tabelle.Rows(0)("Tabelle") = DBNull.Value
            Else
                adrg.Tabelle.Rows(0)("Tabelle") = EditorComboBox.Text
            End If

            adrg.Speichern("", Nothing)
            Me.Close()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The export object is created before any check, with this form and the plan ID.
    ''' </summary>
    Private Sub ExcelButton_Click(sender As Object, e As EventArgs) Handles ExcelButton.Click
        Try
            Dim montageExcel As New clsBauzeitenExcel(Me, idLfdNr)
            Dim adrg As New DBDaten(AppGlobals.FDB)
            adrg.HoleDaten("SELECT Tabelle FROM Balkenplan WHERE ID = " & idLfdNr, True, False)

            ' Unlike AbortButton_Click, an empty combo text is stored here as an empty string, not
            ' DBNull.
            adrg.Tabelle.Rows(0)("Tabelle") = EditorComboBox.Text
            adrg.Speichern("", Nothing)

            ' Stops when the plan start is unset and the plan end is either unset or the other
            ' fixed value, because no usable plan range exists. Both sides of And are always
            ' evaluated.
            If dateBeginn = "30.12.1899" And (dateEnde = "01.01.2001" Or dateEnde = "30.12.1899") Then
                MsgBox("Die Sige wurden geändert und müssen neu erzeugt werden.", MsgBoxStyle.Information, "Falsche Zeiten")
                Exit Sub
            End If

            ' Only WidthTwoRadio uses the picker range. A picker whose custom format is a single
            ' space counts as empty and blocks the export, as does an end before the start.
            If WidthTwoRadio.Checked = True Then
                If EndDatePicker.Datum.CustomFormat = " " Or StartDatePicker.Datum.CustomFormat = " " Then
                    MsgBox("Bitte den Anfang und Ende der Arbeitszeiten nochmals prüfen.", MsgBoxStyle.Information, "Falsche Zeiten")
                    Exit Sub
                ElseIf EndDatePicker.Datum.CustomFormat <> " " And StartDatePicker.Datum.CustomFormat <> " " Then
                    If EndDatePicker.Datum.Value < StartDatePicker.Datum.Value Then
                        MsgBox("Bitte die Zeiten nochmals prüfen, das Enddatum liegt vor dem Beginndatum.", MsgBoxStyle.Information, "Falsche Zeiten")
                        Exit Sub
                    End If
                End If

                Dim myButtonT As MsgBoxResult

                ' These are warnings, not errors. For example, a plan end on the 10th and a chosen
                ' start on the 12th asks for confirmation, and only No stops the export. An unset
                ' plan date skips its check.
                If dateEnde <> "30.12.1899" And dateEnde < StartDatePicker.Datum.Value.Date Then
                    myButtonT = MsgBox("Das auszuwählende Arbeitsende liegt vor dem Balkenplan-Ende laut Arbeitsauftrag!" & vbCrLf & vbCrLf & "Trotzdem fortfahren?", MsgBoxStyle.YesNo, "Falsche Zeiten")
                    If myButtonT = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                If dateBeginn <> "30.12.1899" And dateBeginn > EndDatePicker.Datum.Value.Date Then
                    myButtonT = MsgBox("Das auszuwählende Arbeitsende liegt hinter dem Balkenplan-Beginn laut Arbeitsauftrag!" & vbCrLf & vbCrLf & "Trotzdem fortfahren?", MsgBoxStyle.YesNo, "Falsche Zeiten")
                    If myButtonT = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                ' The picker values are passed as they are, including any time of day. The
                ' comparisons above use only .Date.
                montageExcel.Anfangsdatum = StartDatePicker.Datum.Value
                montageExcel.Enddatum = EndDatePicker.Datum.Value

            Else
                ' With WidthOneRadio the plan's own dates go to the export unchanged.
                montageExcel.Anfangsdatum = dateBeginn
                montageExcel.Enddatum = dateEnde
            End If
            ' Maps the mode to the code passed to SeldarioZeitenStart: Balkenplan 0, Abzeichnungsplan
            ' 1, Sonderplan 2, Kreuzplan 3, Abzeichnungsliste 4. Any other mode exports nothing.
            Select Case _reportMode

                Case AppGlobals.LogLevel.Balkenplan
                    montageExcel.SeldarioZeitenStart(0, sgpName)
                Case AppGlobals.LogLevel.Kreuzplan
                    montageExcel.SeldarioZeitenStart(3, sgpName)
                Case AppGlobals.LogLevel.Sonderplan
                    montageExcel.bPunkteAnzeigen = bPunkteAnzeigen
                    montageExcel.SeldarioZeitenStart(2, sgpName)
                Case AppGlobals.LogLevel.Abzeichnungsplan
                    montageExcel.SeldarioZeitenStart(1, sgpName)
                Case AppGlobals.LogLevel.Abzeichnungsliste
                    montageExcel.SeldarioZeitenStart(4, sgpName)

            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub
    ''' <summary>
    ''' Both dates start at the fixed value that the rest of the form treats as unset. idLfdNr stays
    ''' 0.
    ''' </summary>
    Private Sub New()

        InitializeComponent()
        dateBeginn = "30.12.1899"
        dateEnde = "30.12.1899"

    End Sub
    ''' <summary>
    ''' SigeNummer becomes the Balkenplan row ID used by every query and by the export.
    ''' </summary>
    Public Sub New(ByVal SigeNummer As Integer)

        InitializeComponent()
        idLfdNr = SigeNummer
        dateBeginn = "30.12.1899"
        dateEnde = "30.12.1899"

    End Sub
End Class
