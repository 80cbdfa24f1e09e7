' Configures the form on load for the tab named by PrintHelpers.CurrentTab. It first sets fonts,
' checks the access level, centers the window and assigns button icons. A Select Case then picks a
' description text, a footer thumbnail, and which filter combo boxes are shown and what they
' contain for that tab. A second branch on OverViewProcess sets the window title, the header label
' text and its font, and outside overview mode it may look up a record for OrgUnit. The header
' label is then sized by text length, any earlier filter choice in maFktFilter is restored, and
' RefreshTabData fills PagesGrid, after which a row is selected and its id recorded. _expandedFlag
' is True from early in the load until its last step, and it stays True if the load exits early or
' throws.
Imports lorreVel
Imports lorreVel.modShared

Partial Public Class frmUeber
    Inherits Form

    ''' <summary>
    ''' Runs once on the form's Load event. The order matters: ResolveTabRecordCount and
    ''' ResetOverviewControls run before the tab switch, and RefreshTabData runs only after every
    ''' filter combo has received its items and initial selection. Any exception anywhere in the
    ''' body goes to the single outer Catch, which skips every remaining step.
    ''' </summary>
    Private Sub InitializeTabs(e As Object, g As EventArgs) Handles MyBase.Load
        Try
            Me.Font = gFntStd
            DescriptionLabel.Font = gFntStdBld

            ' A new list on every load. At the end of a successful load it holds at most one id,
            ' taken from the first grid row.
            _selectedRowIds = New List(Of Integer)

            ' Set here and cleared only on the last line of the Try block. An early Exit Sub or an
            ' exception leaves it True.
            _expandedFlag = True
            Call ResolveTabRecordCount()

            ' Both branches check RadioButton1, so only the group's visibility depends on
            ' showGrpBxCopy. Near the end, a visible GroupBox1 also hides cmbBxFunktion and
            ' GrpBxFunktionZusatz, whatever the tab setup chose.
            If Not showGrpBxCopy Then
                GroupBox1.Visible = False
                RadioButton1.Checked = True
            Else
                GroupBox1.Visible = True
                RadioButton1.Checked = True
            End If
            ' Keeps the checkbox in step with the same flag that decides GroupBox1's visibility.
            ExtendedModeCheckBox.Checked = showGrpBxCopy


            ' An access level of zero stops the load. A message box is shown, Close is requested,
            ' and the rest of the setup, including filling the grid, is skipped.
            If _accessLevel = 0 Then
                MsgBox(ResourceStrings.LookupString(109606), MsgBoxStyle.OkOnly, ResourceStrings.LookupString(109981))
                Call Me.Close()
                Exit Sub
            End If
            ' Only in debug mode is one more opening of this form counted under its Name.
            If DatabaseUpdater.DebugMode Then
                DatabaseUpdater.IncrementEntryCount(Me.Name)
            End If
            ' pfcCenterFrm is tried first. Only if it returns False does the form fall back to
            ' centering over its parent.
            If Not ModGlobal.pfcCenterFrm(Me, "") Then
                Call Me.CenterToParent()
            End If
            ' NextButton is visible only while a debugger is attached to the process.
            NextButton.Visible = Debugger.IsAttached
            ' Sets the button images and initialises PagesGrid through ControlHighlighter, well
            ' before RefreshTabData fills the grid further down.
            AssignTabIcons()

            ' Runs before the tab switch, so whatever the switch sets on the same controls
            ' overrides what this call leaves.
            Call ResetOverviewControls()

            ' Only the interval is set here, taken from DatabaseUpdater.ActionInterval. This
            ' method does not start the timer.
            RefreshTimer.Interval = DatabaseUpdater.ActionInterval
            ' Each case sets DescriptionLabel.Text, which is reused later in the window title and
            ' header. Most cases also set a footer thumbnail of ScaledOffsetX by ScaledOffsetY. A
            ' tab not listed here changes none of these controls.
            Select Case PrintHelpers.CurrentTab
                Case AppGlobals.SelectedTabNames.Mitarbeiter
                    ' Mitarbeiter shows the filter group whatever OverViewProcess is. It rebuilds
                    ' cmbBxFunktion from scratch with all four DatabaseUpdater.Zustand values.
                    GrpBxFunktionZusatz.Visible = True
                    cmbBxFunktion.Items.Clear()
                    cmbBxFunktion.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Keine, ResourceStrings.LookupString(116990)))
                    cmbBxFunktion.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Vorhandene, ResourceStrings.LookupString(101314)))
                    cmbBxFunktion.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Abgelaufene, ResourceStrings.LookupString(101324)))
                    cmbBxFunktion.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Alle, ResourceStrings.LookupString(49503)))
                    ' Index 1 preselects the second entry added, the Zustand.Vorhandene item.
                    cmbBxFunktion.SelectedIndex = 1
                    cmbBxFunktion.Visible = True

                    DescriptionLabel.Text = ResourceStrings.LookupString(143157)
                    ' GetThumbnailImage returns a new Image at the requested width and height. The
                    ' callback and IntPtr.Zero are arguments the method signature requires.
                    FooterPanel.BackgroundImage = My.Resources.vwo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)

                    ' For this tab, filling SelectionComboBox and TitleLabel is handed to
                    ' DatabaseUpdater.FillTypeCombo.
                    Call DatabaseUpdater.FillTypeCombo(SelectionComboBox, TitleLabel)
                Case AppGlobals.SelectedTabNames.Arbeitsmittel
                    ' Unlike Mitarbeiter, this tab shows the filter group only in overview mode.
                    ' cmbBxFunktion is not cleared or refilled here, so it keeps whatever items it
                    ' already holds.
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True

                        cmbBxFunktion.Visible = True
                    End If

                    DescriptionLabel.Text = ResourceStrings.LookupString(3309)
                    FooterPanel.BackgroundImage = My.Resources.vwh.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)

                    ' Reads a table through DBDaten.HoleDaten, using a query text from the
                    ' resource table. SelectionComboBox is built from its rows.
                    Dim StFunktion As New lorreVel.DBDaten(AppGlobals.FDB)
                    ' z numbers the added entries from 1, because id 0 belongs to the fixed entry
                    ' added before the loop.
                    Dim z As Integer = 1
                    StFunktion.HoleDaten(ResourceStrings.LookupString(556060), True, False)
                    SelectionComboBox.Items.Add(New AppGlobals.ComboItem(0, ResourceStrings.LookupString(556464)))
                    For Each DRFunktion As DataRow In StFunktion.Tabelle.Rows
                        ' Rows whose column is empty are skipped without using up a number, so the
                        ' ids have no gaps. Rows with the values A, empty, B give the items 0
                        ' (fixed), 1 A and 2 B.
                        If DRFunktion(ResourceStrings.LookupString(268270)).ToString <> "" Then
                            SelectionComboBox.Items.Add(New AppGlobals.ComboItem(z, DRFunktion(ResourceStrings.LookupString(268270)).ToString))
                            z += 1
                        End If
                    Next
                    ' Index 0 is the fixed entry added before the loop, which exists even when the
                    ' query returns no rows.
                    SelectionComboBox.SelectedIndex = 0
                    SelectionComboBox.Visible = True
                    TitleLabel.Visible = True
                    TitleLabel.Text = ResourceStrings.LookupString(556448)

                ' PSA, and most tabs that follow, show GrpBxFunktionZusatz and cmbBxFunktion only
                ' in overview mode and leave the combo's items untouched.
                Case AppGlobals.SelectedTabNames.PSA
                    DescriptionLabel.Text = ResourceStrings.LookupString(281152)
                    FooterPanel.BackgroundImage = My.Resources.vwq.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                ' Shares its footer image with PSA and differs only in the description text.
                Case AppGlobals.SelectedTabNames.PSAPruefung
                    DescriptionLabel.Text = ResourceStrings.LookupString(256059)
                    FooterPanel.BackgroundImage = My.Resources.vwq.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                ' Sets only the description and footer image. No filter controls are changed for
                ' this tab in either mode.
                Case AppGlobals.SelectedTabNames.Unterlagen
                    DescriptionLabel.Text = ResourceStrings.LookupString(290798)
                    FooterPanel.BackgroundImage = My.Resources.vwl.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                ' Like Unterlagen, it changes no filter controls here. In overview mode its header
                ' text is chosen by the ElseIf chain below.
                Case AppGlobals.SelectedTabNames.Personaleinsatz
                    DescriptionLabel.Text = ResourceStrings.LookupString(556440)
                    FooterPanel.BackgroundImage = My.Resources.vwo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)

                Case AppGlobals.SelectedTabNames.DokumenteFirma
                    DescriptionLabel.Text = ResourceStrings.LookupString(556530)
                    FooterPanel.BackgroundImage = My.Resources.vwl.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)

                Case AppGlobals.SelectedTabNames.Gefahrstoff
                    DescriptionLabel.Text = ResourceStrings.LookupString(289740)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                    ' This is the only tab whose footer thumbnail is made smaller: 30 narrower and
                    ' 17 lower than the scaled size. For example, 200 by 100 becomes 170 by 83.
                    FooterPanel.BackgroundImage = My.Resources.vwm.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX - 30, DatabaseUpdater.ScaledOffsetY - 17, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Case AppGlobals.SelectedTabNames.Nachunternehmer
                    DescriptionLabel.Text = ResourceStrings.LookupString(556501)
                    FooterPanel.BackgroundImage = My.Resources.vwj.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                Case AppGlobals.SelectedTabNames.Unfaelle
                    DescriptionLabel.Text = ResourceStrings.LookupString(289548)
                    FooterPanel.BackgroundImage = My.Resources.vwi.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    ' In overview mode this tab explicitly hides the filter group and combo, the
                    ' opposite of its neighbours.
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = False
                        cmbBxFunktion.Visible = False
                    End If
                Case AppGlobals.SelectedTabNames.Qualifikationen
                    DescriptionLabel.Text = ResourceStrings.LookupString(254346)
                    FooterPanel.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                Case AppGlobals.SelectedTabNames.Arbeitsmittelpruefung
                    DescriptionLabel.Text = ResourceStrings.LookupString(3022)
                    FooterPanel.BackgroundImage = My.Resources.vwh.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                Case AppGlobals.SelectedTabNames.Schulungen
                    DescriptionLabel.Text = ResourceStrings.LookupString(253968)
                    FooterPanel.BackgroundImage = My.Resources.vwu.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                Case AppGlobals.SelectedTabNames.Schulungsorte
                    DescriptionLabel.Text = ResourceStrings.LookupString(244264)
                    FooterPanel.BackgroundImage = My.Resources.vwv.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If
                Case AppGlobals.SelectedTabNames.Unterweisungen
                    DescriptionLabel.Text = ResourceStrings.LookupString(556337)
                    FooterPanel.BackgroundImage = My.Resources.vwx.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    ' Only in overview mode does this tab append three fixed SelectionComboBox
                    ' entries with ids 0 to 2 and select index 0. The list is not cleared first.
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True

                        SelectionComboBox.Items.Add(New AppGlobals.ComboItem(0, ResourceStrings.LookupString(116990)))
                        SelectionComboBox.Items.Add(New AppGlobals.ComboItem(1, ResourceStrings.LookupString(254164)))
                        SelectionComboBox.Items.Add(New AppGlobals.ComboItem(2, ResourceStrings.LookupString(556309)))
                        SelectionComboBox.SelectedIndex = 0
                        SelectionComboBox.Visible = True

                        TitleLabel.Visible = True
                        TitleLabel.Text = ResourceStrings.LookupString(556312)
                    End If
                ' Unlike Unterweisungen, this tab shows the filter group and its three-entry
                ' SelectionComboBox whether or not OverViewProcess is set. TitleLabel gets the
                ' same resource text as in Unterweisungen.
                Case AppGlobals.SelectedTabNames.UnterwNachweis
                    DescriptionLabel.Text = ResourceStrings.LookupString(288912)
                    FooterPanel.BackgroundImage = My.Resources.vwr.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    GrpBxFunktionZusatz.Visible = True
                    cmbBxFunktion.Visible = True
                    SelectionComboBox.Items.Add(New AppGlobals.ComboItem(0, ResourceStrings.LookupString(116990)))
                    SelectionComboBox.Items.Add(New AppGlobals.ComboItem(1, ResourceStrings.LookupString(254041)))
                    SelectionComboBox.Items.Add(New AppGlobals.ComboItem(2, ResourceStrings.LookupString(310099)))
                    SelectionComboBox.SelectedIndex = 0
                    SelectionComboBox.Visible = True

                    TitleLabel.Visible = True
                    TitleLabel.Text = ResourceStrings.LookupString(556312)
                ' Both tabs share the footer image and the overview filter logic. A second test of
                ' CurrentTab chooses only the description text.
                Case AppGlobals.SelectedTabNames.AMVUntersuchung, AppGlobals.SelectedTabNames.Eignungsuntersuchung
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                        DescriptionLabel.Text = ResourceStrings.LookupString(556414)
                    Else
                        DescriptionLabel.Text = ResourceStrings.LookupString(255522)
                    End If
                    FooterPanel.BackgroundImage = My.Resources.vwi.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If

                ' Same structure as the case above: a shared footer image and overview handling,
                ' with the description chosen by the exact tab.
                Case AppGlobals.SelectedTabNames.Untersuchgruppe, AppGlobals.SelectedTabNames.Eiguntersgruppe
                    If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                        DescriptionLabel.Text = ResourceStrings.LookupString(288859)
                    Else
                        DescriptionLabel.Text = ResourceStrings.LookupString(244332)
                    End If
                    FooterPanel.BackgroundImage = My.Resources.vwi.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    End If

                ' Baustellen uses cmbBxMaFunktionFilter instead of cmbBxFunktion. It has four
                ' entries with ids 0 to 3 and is shown in every mode. In overview mode the combo
                ' is later shifted right and the group caption is set.
                Case AppGlobals.SelectedTabNames.Baustellen
                    DescriptionLabel.Text = ResourceStrings.LookupString(78720)
                    FooterPanel.BackgroundImage = My.Resources.vwk.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    GrpBxFunktionZusatz.Visible = True
                    cmbBxMaFunktionFilter.Visible = True
                    cmbBxMaFunktionFilter.Items.Add(New AppGlobals.ComboItem(0, ResourceStrings.LookupString(116990)))
                    cmbBxMaFunktionFilter.Items.Add(New AppGlobals.ComboItem(1, ResourceStrings.LookupString(556368)))
                    cmbBxMaFunktionFilter.Items.Add(New AppGlobals.ComboItem(2, ResourceStrings.LookupString(556376)))
                    cmbBxMaFunktionFilter.Items.Add(New AppGlobals.ComboItem(3, ResourceStrings.LookupString(556352)))
                    cmbBxMaFunktionFilter.SelectedIndex = 0

                Case AppGlobals.SelectedTabNames.Objekte
                    DescriptionLabel.Text = ResourceStrings.LookupString(78810)
                    FooterPanel.BackgroundImage = My.Resources.vwp.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Case AppGlobals.SelectedTabNames.Gefaehrdungsbeurteilung
                    DescriptionLabel.Text = ResourceStrings.LookupString(285550)
                    FooterPanel.BackgroundImage = My.Resources.vwm.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Case AppGlobals.SelectedTabNames.GefBuWk
                    DescriptionLabel.Text = ResourceStrings.LookupString(549554)
                    FooterPanel.BackgroundImage = My.Resources.vwm.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                ' Classic and Alternative share one description. All four SiGePlan cases use the
                ' same footer image and differ only in their description text.
                Case AppGlobals.SelectedTabNames.SiGePlanClassic, AppGlobals.SelectedTabNames.SiGePlanAlternative
                    DescriptionLabel.Text = ResourceStrings.LookupString(284856)
                    FooterPanel.BackgroundImage = My.Resources.vwt.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Case AppGlobals.SelectedTabNames.SiGePlanNeu
                    DescriptionLabel.Text = ResourceStrings.LookupString(549547)
                    FooterPanel.BackgroundImage = My.Resources.vwt.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Case AppGlobals.SelectedTabNames.SiGePlanDirekt
                    DescriptionLabel.Text = ResourceStrings.LookupString(549508)
                    FooterPanel.BackgroundImage = My.Resources.vwt.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Case AppGlobals.SelectedTabNames.Begehungsprotokoll
                    ' A positive selectedObjID selects a different description here. In overview
                    ' mode it also triggers a lookup further down that puts a column of that
                    ' record into the GrpBxFunktionZusatz caption.
                    If CInt(selectedObjID) > 0 Then
                        DescriptionLabel.Text = ResourceStrings.LookupString(549618)
                    Else
                        DescriptionLabel.Text = ResourceStrings.LookupString(549594)
                    End If
                    FooterPanel.BackgroundImage = My.Resources.vwt.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    ' Only with an object id of zero in overview mode is cmbBxFunktion rebuilt,
                    ' with three Zustand entries and no Alle, and with Vorhandene preselected at
                    ' index 1. A negative id matches neither this test nor the positive-id lookup
                    ' below.
                    If OverViewProcess And CInt(selectedObjID) = 0 Then
                        cmbBxFunktion.Items.Clear()
                        cmbBxFunktion.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Keine, ResourceStrings.LookupString(116990)))
                        cmbBxFunktion.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Vorhandene, ResourceStrings.LookupString(549426)))
                        cmbBxFunktion.Items.Add(New AppGlobals.ComboItem(DatabaseUpdater.Zustand.Abgelaufene, ResourceStrings.LookupString(549435)))
                        cmbBxFunktion.SelectedIndex = 1
                        cmbBxFunktion.Visible = True

                        GrpBxFunktionZusatz.Visible = True
                    End If
                Case AppGlobals.SelectedTabNames.Vorank
                    DescriptionLabel.Text = ResourceStrings.LookupString(323294)
                    FooterPanel.BackgroundImage = My.Resources.vwl.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    ' Hides the filter group in overview mode but leaves cmbBxFunktion's own
                    ' visibility as it was.
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = False
                    End If
                Case AppGlobals.SelectedTabNames.Aushang
                    DescriptionLabel.Text = ResourceStrings.LookupString(323276)
                    FooterPanel.BackgroundImage = My.Resources.vwl.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = False
                    End If
                Case AppGlobals.SelectedTabNames.Benutzer
                    DescriptionLabel.Text = ResourceStrings.LookupString(289983)
                    FooterPanel.BackgroundImage = My.Resources.vwy.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    Else
                        cmbBxFunktion.Visible = False
                        CopyrightLabel.Text = ResourceStrings.LookupString(549420)
                    End If
                Case AppGlobals.SelectedTabNames.Benutzergruppe
                    DescriptionLabel.Text = ResourceStrings.LookupString(549389)
                    FooterPanel.BackgroundImage = My.Resources.vwo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                    If OverViewProcess Then
                        GrpBxFunktionZusatz.Visible = True
                        cmbBxFunktion.Visible = True
                    Else
                        cmbBxFunktion.Visible = False
                        CopyrightLabel.Text = ResourceStrings.LookupString(549501)
                    End If
                Case AppGlobals.SelectedTabNames.MobileGeraete
                    DescriptionLabel.Text = ResourceStrings.LookupString(549446)
                    FooterPanel.BackgroundImage = My.Resources.vwo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)
                Case AppGlobals.SelectedTabNames.MobileVorgaenge
                    DescriptionLabel.Text = ResourceStrings.LookupString(254906)
                    FooterPanel.BackgroundImage = My.Resources.vwo.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX, DatabaseUpdater.ScaledOffsetY, AppGlobals.ThumbnailCallback, IntPtr.Zero)

                    ' Shows SelectionComboBox with three entries, ids 0 to 2, in every mode, and
                    ' selects the first.
                    SelectionComboBox.Items.Add(New AppGlobals.ComboItem(0, ResourceStrings.LookupString(556368)))
                    SelectionComboBox.Items.Add(New AppGlobals.ComboItem(1, ResourceStrings.LookupString(556352)))
                    SelectionComboBox.Items.Add(New AppGlobals.ComboItem(2, ResourceStrings.LookupString(549821)))
                    SelectionComboBox.SelectedIndex = 0
                    SelectionComboBox.Visible = True
                    TitleLabel.Visible = True
                    TitleLabel.Text = ResourceStrings.LookupString(549793)

                ' Sets only the description. Neither the footer image nor any filter control is
                ' changed for this tab.
                Case AppGlobals.SelectedTabNames.Betriebsanweisung
                    DescriptionLabel.Text = ResourceStrings.LookupString(215220)
            End Select


            ' In overview mode the window title is a resource prefix plus the tab description,
            ' Save is hidden, and Help gets a different text and tooltip. The If/ElseIf chain then
            ' picks a header text per tab. Tabs not named in the chain fall to the final Else,
            ' which builds a generic header.
            If OverViewProcess Then
                Me.Text = ResourceStrings.LookupString(54122) & DescriptionLabel.Text
                CopyrightLabel.Font = gFntTtl
                SaveButton.Visible = False
                HelpButton.Text = ResourceStrings.LookupString(12539)
                HintToolTip.SetToolTip(HelpButton, ResourceStrings.LookupString(11186))

                If PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.DokumenteFirma Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549764)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Personaleinsatz Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549866)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Nachunternehmer Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549676)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.PSA Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549755)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.PSAPruefung Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549709)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.AMVUntersuchung Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549026)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Eignungsuntersuchung Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549111)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Untersuchgruppe Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549076)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Eiguntersgruppe Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(548899)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Unfaelle Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(548874)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.MobileGeraete Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(548973)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.MobileVorgaenge Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549300)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549270)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanNeu Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549367)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanAlternative Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549332)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Mitarbeiter Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549169)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Begehungsprotokoll Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549161)
                    ' With a positive object id, the record is fetched by appending the integer id
                    ' to a query text. If the query returns no row, Rows(0) throws and control
                    ' passes to the outer Catch, which skips the rest of the load.
                    If CInt(selectedObjID) > 0 Then
                        Dim StObjekt As New lorreVel.DBDaten(AppGlobals.FDB)
                        StObjekt.HoleDaten(ResourceStrings.LookupString(84433) & CInt(selectedObjID), True, False)
                        GrpBxFunktionZusatz.Visible = True
                        ' The caption is a resource prefix plus one column of the first returned
                        ' row, read as a string.
                        GrpBxFunktionZusatz.Text = ResourceStrings.LookupString(549129) & StObjekt.Tabelle.Rows(0).Item(ResourceStrings.LookupString(58040)).ToString
                    End If
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanDirekt Then
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549246)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.GefBuWk Then
                    ' GefBuWk, and Betriebsanweisung below, hide PrintButton in overview mode.
                    PrintButton.Visible = False
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(549200)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Betriebsanweisung Then
                    PrintButton.Visible = False
                    Me.CopyrightLabel.Text = ResourceStrings.LookupString(550589)
                ElseIf PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Baustellen Then
                    ' Moves cmbBxMaFunktionFilter right by 10 scaled by UiScale. With UiScale 1.5
                    ' the shift is 15. With 1.25, CInt(12.5) rounds to the even value, giving 12.
                    GrpBxFunktionZusatz.Text = ResourceStrings.LookupString(550557)
                    Dim locCmbBx As Point = cmbBxMaFunktionFilter.Location
                    locCmbBx.X += CInt(10 * DatabaseUpdater.UiScale)
                    cmbBxMaFunktionFilter.Location = locCmbBx
                Else
                    ' Fallback for tabs not named in the chain: a resource prefix plus the
                    ' description text.
                    CopyrightLabel.Text = ResourceStrings.LookupString(550645) & DescriptionLabel.Text
                End If
            Else
                ' Outside overview mode the title and header are built from the plain description.
                ' DescriptionLabel itself is extended only at the end of this branch, so the
                ' suffix appears exactly once in each label.
                Me.Text = ResourceStrings.LookupString(550648) & DescriptionLabel.Text
                Me.CopyrightLabel.Text = DescriptionLabel.Text & ResourceStrings.LookupString(550608)
                CopyrightLabel.Font = gFntTtl2

                ' adrtext is filled only inside the Try below. A failed lookup, such as no row or
                ' a database error, is swallowed by the inner Catch and leaves it Nothing.
                Dim adrtext As String = Nothing
                ' If OrgUnit is a String, as its Replace call suggests, VB's = treats Nothing and
                ' the empty string as equal. The lookup then runs only for a non-empty value.
                If Not OrgUnit = Nothing Then
                    Try
                        Dim StFNAME As New lorreVel.DBDaten(AppGlobals.FDB)
                        ' Single quotes are doubled before the value is appended to the query
                        ' text, so ab'c becomes ab''c inside a quoted literal.
                        StFNAME.HoleDaten(ResourceStrings.LookupString(171073) & OrgUnit.Replace("'", "''"), True, False)
                        ' Only the first returned row is used. A query with no rows throws here
                        ' and lands in the inner Catch, not the outer one.
                        adrtext = StFNAME.Tabelle.Rows(0).Item(ResourceStrings.LookupString(1783)).ToString
                    Catch ex As Exception
                    End Try
                End If

                ' When listForForms is set and bZuordnenausAllen is not, the header text set above
                ' is replaced by one with a different suffix.
                If listForForms And Not bZuordnenausAllen Then
                    Me.CopyrightLabel.Text = DescriptionLabel.Text & ResourceStrings.LookupString(550598)
                End If

                ' Appended after the title and header were built, so those earlier concatenations
                ' used the plain description.
                Me.DescriptionLabel.Text = DescriptionLabel.Text & ResourceStrings.LookupString(550608)
            End If

            ' The header is laid out by text length. Over 180 characters gets a fixed 700 by 66
            ' box moved up 10. From 71 to 180 gets the same box without moving. Up to 70 autosizes
            ' at height 22. For example, a 120-character text lands in the middle case.
            If CopyrightLabel.Text.Length > 180 Then
                CopyrightLabel.AutoSize = False
                CopyrightLabel.Height = 66
                CopyrightLabel.Width = 700
                Dim locLbl As Point = CopyrightLabel.Location
                locLbl.Y -= 10
                CopyrightLabel.Location = locLbl
            Else
                If CopyrightLabel.Text.Length > 70 Then
                    CopyrightLabel.AutoSize = False
                    CopyrightLabel.Height = 66
                    CopyrightLabel.Width = 700
                Else
                    CopyrightLabel.AutoSize = True
                    CopyrightLabel.Height = 22
                End If
            End If
            ' Restores an earlier choice: the first SelectionComboBox item whose ToString equals
            ' maFktFilter becomes selected. With no match, the selection made above stays. index
            ' starts at 0 by VB default and counts every item inspected.
            If maFktFilter <> "" Then
                Dim index As Integer
                For Each item As Object In SelectionComboBox.Items
                    If item.ToString = maFktFilter Then
                        SelectionComboBox.SelectedIndex = index
                        Exit For
                    End If
                    index += 1
                Next
            End If

            ' The grid is filled only now, after every filter combo has its items and initial
            ' selection.
            Call RefreshTabData()
            ' If the refresh left nothing selected but the grid has rows, the first row is
            ' selected. An empty grid is left as it is.
            If PagesGrid.SelectedRows.Count = 0 And PagesGrid.RowCount <> 0 Then
                PagesGrid.Rows(0).Selected = True
            End If

            ' Header colour is applied after its text, size and position are final.
            CopyrightLabel.ForeColor = AppGlobals.HeaderColor
            Call UpdateSelectionLabel()

            ' When NurListe holds entries, every grid row is selected. A Nothing or empty NurListe
            ' keeps the selection from above.
            If NurListe IsNot Nothing Then
                If NurListe.Count > 0 Then
                    PagesGrid.SelectAll()
                End If
            End If
            ' Runs after the tab switch, so a visible GroupBox1 overrides any tab that showed the
            ' filter group.
            If GroupBox1.Visible Then
                cmbBxFunktion.Visible = False
                GrpBxFunktionZusatz.Visible = False
            End If
            ' Whenever any row is selected, stores the first cell of Rows(0), converted through
            ' its string form with CInt. The value is read from row 0 directly, not from the
            ' SelectedRows collection.
            If PagesGrid.SelectedRows.Count > 0 Then
                _selectedRowIds.Add(CInt(PagesGrid.Rows(0).Cells(0).Value.ToString))
            End If
            _expandedFlag = False
        Catch ex As Exception
            ' Reports any exception from the load through clsJvErr.jvErr with a resource text.
            ' This method does not close the form afterwards.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
    ''' <summary>
    ''' Sets the form icon and gives each button a square thumbnail of ThumbnailSize, tagging each
    ''' image with a resource text. Because GetThumbnailImage returns a new Image each time, every
    ''' button owns its own image and tag, even where OkButton and DetailsButton use the same source
    ''' resource and tag text. The method ends by passing PagesGrid to
    ''' ControlHighlighter.InitializeGrid, and it is called during the load before RefreshTabData
    ''' fills the grid.
    ''' </summary>
    Private Sub AssignTabIcons()
        Me.Icon = My.Resources.vzk
        ApplyButton.Image = My.Resources.vuo.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        ApplyButton.Image.Tag = ResourceStrings.LookupString(29815)

        OkButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        OkButton.Image.Tag = ResourceStrings.LookupString(30562)
        CancelButton.Image = My.Resources.vue.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        CancelButton.Image.Tag = ResourceStrings.LookupString(29935)
        ExitButton.Image = My.Resources.vua.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        ExitButton.Image.Tag = ResourceStrings.LookupString(29829)
        CopyButton.Image = My.Resources.vub.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        CopyButton.Image.Tag = ResourceStrings.LookupString(29836)

        BackButton.Image = My.Resources.vtz.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        BackButton.Image.Tag = ResourceStrings.LookupString(29854)

        PrintButton.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        PrintButton.Image.Tag = ResourceStrings.LookupString(30587)

        SaveButton.Image = My.Resources.vvc.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        SaveButton.Image.Tag = ResourceStrings.LookupString(30207)

        HelpButton.Image = My.Resources.vug.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        HelpButton.Image.Tag = ResourceStrings.LookupString(29917)
        DetailsButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        DetailsButton.Image.Tag = ResourceStrings.LookupString(30562)
        btn_btnWeiter.Image = My.Resources.vup.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        btn_btnWeiter.Image.Tag = ResourceStrings.LookupString(29822)

        Call DatabaseUpdater.ControlHighlighter.InitializeGrid(PagesGrid)

    End Sub

End Class
