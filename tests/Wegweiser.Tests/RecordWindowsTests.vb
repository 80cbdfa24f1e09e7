Imports Wegweiser

''' <summary>
''' The record windows (sites, objects, subcontractors, notices, accidents, documents, users), each opened the way its caller opens it (editors modal with ObjID Nothing
''' and ObjAction 1 as frmUeber.NewEntry creates them, frmDokuVerwaltung as frmBaustelle does, frmTermine
''' and frmTermineHeuteKonfig with New and ShowDialog as the main window's menu items do), checked
''' for its controls, then closed. No company database is here: loading ends at that host and the
''' window shows its own message, which the driver closes. Then the rules the document and
''' appointment windows rest on.
''' </summary>
Public Class RecordWindowsTests

    ''' <summary>The program sets its screen scale at start (the splash); the windows size their pictures by it.</summary>
    Public Sub New()
        SetStartScale()
    End Sub

    ''' <summary>
    ''' Notes every modal window, runs the check on the first one of type T once it is visible, and
    ''' closes every other modal window (message boxes) and then T itself.
    ''' </summary>
    Private NotInheritable Class WindowDriver16(Of T As Form)
        Inherits ModalTimer
        Private ReadOnly _check As Action(Of T)
        Public Checked As Boolean
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(check As Action(Of T))
            MyBase.New(40)
            _check = check
        End Sub
        Protected Overrides Sub Tick()
            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not frm.Modal OrElse frm.IsDisposed Then Continue For
                Dim name As String = frm.GetType().Name & ": " & frm.Text
                If Not Seen.Contains(name) Then Seen.Add(name)
                If TypeOf frm Is T Then
                    ' Message boxes of the load come first; T is checked once nothing is above it.
                    If Application.OpenForms.Cast(Of Form).Any(Function(o) o IsNot frm AndAlso o.Modal AndAlso o.Visible AndAlso Not TypeOf o Is T) Then Continue For
                    If frm.Visible AndAlso Not Checked Then
                        Checked = True
                        _check(DirectCast(frm, T))
                    End If
                    If Checked Then CloseLater(frm)
                ElseIf frm.Visible Then
                    CloseLater(frm)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Closes after the tick: a window that asks something while closing (a message box in
        ''' FormClosing) is then closed by the next tick.
        ''' </summary>
        Private Shared Sub CloseLater(frm As Form)
            frm.BeginInvoke(New MethodInvoker(AddressOf frm.Close))
        End Sub
    End Class

    ''' <summary>The window's control field of that name is set and placed on the window.</summary>
    Private Shared Function Has(frm As Form, field As String) As Boolean
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly
        Dim t As Type = frm.GetType()
        While t IsNot Nothing
            Dim f = If(t.GetField(field, flags), t.GetField("_" & field, flags))
            If f IsNot Nothing Then
                Dim c = TryCast(f.GetValue(frm), Control)
                Return c IsNot Nothing AndAlso frm.Contains(c)
            End If
            t = t.BaseType
        End While
        Return False
    End Function

    ''' <summary>Shows frm modally as its caller does and checks that it shows with the named controls.</summary>
    Private Shared Sub OpensWith(Of T As Form)(frm As T, ParamArray controls() As String)
        PlaceBesidePointer(frm)
        Dim missing As New List(Of String)
        Dim visible As Boolean
        Using driver As New WindowDriver16(Of T)(Sub(f)
                                                     visible = f.Visible
                                                     missing.AddRange(controls.Where(Function(c) Not Has(f, c)))
                                                 End Sub)
            frm.ShowDialog()
            Assert.True(driver.Checked, "never shown; seen: " & String.Join(" | ", driver.Seen))
        End Using
        Assert.True(visible)
        Assert.Empty(missing)
        frm.Dispose()
    End Sub

    ' --- windows -------------------------------------------------------------------------------

    <Fact>
    Public Sub DokuVerwaltung_opens_as_the_site_window_opens_it_read_only()
        Dim frm As New frmDokuVerwaltung With {.Tabelle = "tblBaustelle", .ExtNr = "7", .Aufruftext = "Speicherort Baustellen, Baustelle: Test.", .PrmSt = 1}
        Dim neuAktiv As Boolean = True
        Using driver As New WindowDriver16(Of frmDokuVerwaltung)(Sub(f) neuAktiv = f.btnNeu.Enabled)
            frm.ShowDialog()
            Assert.True(driver.Checked)
        End Using
        Assert.Equal("Speicherort Baustellen, Baustelle: Test.", frm.lblTitel.Text)
        Assert.False(neuAktiv)
        Assert.Equal(0, frm.anzahlDokumente)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Dokumente_opens_for_a_new_document()
        OpensWith(New frmDokumente With {.ObjAction = 1, .Tabelle = "tblBaustelle", .ExtNr = 7}, "titleTextBox", "FileNameTextBox", "FolderTextBox", "ctlDreiButtons")
    End Sub

    <Fact>
    Public Sub Baustelle_opens_new_from_the_overview()
        OpensWith(New frmBaustelle With {.ObjID = Nothing, .ObjAction = 1}, "SiteStreetBox", "SitePostalCodeBox", "SiteCityBox")
    End Sub

    ''' <summary>Files dropped on a new site are refused when the save the user agreed to gives it no ID (here
    ''' its name is only a blank), since the documents would belong to no record.</summary>
    <Fact>
    Public Sub Baustelle_refuses_dropped_files_when_saving_the_new_site_fails()
        Using answerer As New YesAnswerer, frm As New frmBaustelle With {.ObjID = Nothing, .ObjAction = 1}
            ShowAndSettle(frm)
            frm.SiteNameBox.Text = " "
            Dim drag As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {"/tmp/Lageplan.pdf"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)

            GetType(Control).GetMethod("OnDragEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.DocumentsButton, New Object() {drag})

            Assert.Null(frm.ObjID)
            Assert.Equal(DragDropEffects.None, drag.Effect)
        End Using
    End Sub

    <Fact>
    Public Sub Nachunternehmer_opens_new_for_an_org_unit()
        OpensWith(New frmNachunternehmer("12") With {.ObjID = Nothing, .ObjAction = 1}, "DesignationBox", "ZipBox", "CityBox")
    End Sub

    <Fact>
    Public Sub Unfallstatistik_opens_new_from_the_overview()
        OpensWith(New frmUnfallstatistik With {.ObjID = Nothing, .ObjAction = 1}, "YearTextBox", "MonthTextBox", "CountTextBox")
    End Sub

    <Fact>
    Public Sub Unterlage_opens_new_from_the_overview()
        OpensWith(New frmUnterlage With {.ObjID = Nothing, .ObjAction = 1}, "NameTextBox", "dgvUnterlagen", "CatalogComboBox")
    End Sub

    <Fact>
    Public Sub UsrGrpMngr_opens_new()
        OpensWith(New frmUsrGrpMngr With {.ObjID = Nothing, .ObjAction = 1}, "NameBox", "DescriptionBox")
    End Sub

    <Fact>
    Public Sub UsrMngr_opens_with_the_user_list()
        OpensWith(New frmUsrMngr With {.ObjID = Nothing, .ObjAction = 1}, "dgvBenutzer", "UserNameBox")
    End Sub

    <Fact>
    Public Sub Aushang_opens_new()
        OpensWith(New frmAushang With {.ObjID = Nothing}, "NameTextBox01", "PhoneTextBox01")
    End Sub

    <Fact>
    Public Sub Vorank_opens_as_the_form_output_opens_it()
        ' clsFormularausgabe.showVorankuendigung. Once the start (StartTests, same host) has read the
        ' rights with no company database, Load refuses with its access message and closes.
        Dim missing As New List(Of String)
        Using frm As New frmVorank, driver As New WindowDriver16(Of frmVorank)(Sub(f) missing.AddRange({"PhoneBox", "EmailBox"}.Where(Function(c) Not Has(f, c))))
            frm.ShowDialog()
            Assert.True(driver.Checked OrElse driver.Seen.Contains("MessageBoxForm: Zugriff"), String.Join(" | ", driver.Seen))
        End Using
        Assert.Empty(missing)
    End Sub

    <Fact>
    Public Sub Objekt_opens_new()
        OpensWith(New frmObjekt With {.ObjID = Nothing, .ObjAction = 1}, "TxtBauherrName", "TxtBauherrOrt")
    End Sub

    <Fact>
    Public Sub Termine_opens_as_the_main_menu_creates_it()
        OpensWith(New frmTermine, "EntriesGrid", "StartDate", "EndDate")
    End Sub

    <Fact>
    Public Sub Ueber_opens_as_the_selection_dialog()
        ' Without the company database the right of the tab can't be read: the overview then says so
        ' and closes during Load, as it does for a user without the right.
        Dim frm As New frmUeber
        frm.OrgUnit = Nothing
        frm.PagesGrid.MultiSelect = True
        frm.listForForms = False
        frm.showBtnNew = True
        Dim missing As New List(Of String)
        Using driver As New WindowDriver16(Of frmUeber)(Sub(f) missing.AddRange({"PagesGrid", "SearchTextBox"}.Where(Function(c) Not Has(f, c))))
            frm.ShowDialog()
            Assert.Contains(driver.Seen, Function(s) s.StartsWith("frmUeber"))
            Assert.True(driver.Checked OrElse driver.Seen.Any(Function(s) s.StartsWith("MessageBoxForm")))
        End Using
        Assert.Empty(missing)
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Outside the overview, Neu on the SiGe plan tab opens the start window that the main window's
    ''' plan tabs show (the first: classic), and the overview reloads that tab's list afterwards.
    ''' </summary>
    <Fact>
    Public Sub Ueber_new_plan_from_the_first_plan_tab_reloads_the_classic_list()
        Dim tab As AppGlobals.SelectedTabNames = PrintHelpers.CurrentTab
        PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.SiGePlanClassic
        Using driver As New WindowDriver16(Of frmSigePlanStart)(Sub(f) Return), frm As New frmUeber With {.OverViewProcess = False}
            Wegweiser.My.MyProject.Forms.frmMain.SafetyTabControl.SelectedIndex = 0
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.ApplyButton, {EventArgs.Empty})
            Assert.True(driver.Checked, String.Join(" | ", driver.Seen))
            Assert.Equal(AppGlobals.SelectedTabNames.SiGePlanClassic, PrintHelpers.CurrentTab)
        End Using
        Wegweiser.My.MyProject.Forms.frmMain = Nothing
        PrintHelpers.CurrentTab = tab
    End Sub

    <Fact>
    Public Sub UserGroupRightsForm_opens_as_the_group_window_opens_it()
        Dim frm As New UserGroupRightsForm
        frm._navigationCombo.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(3, "Bauleitung"))
        frm.ID = 3
        frm.bPerson = False
        frm.txtSubject = "Bauleitung"
        OpensWith(frm, "_navigationCombo", "_employeeNoneRadio")
    End Sub

    <Fact>
    Public Sub Firma_opens_for_editing_as_the_main_window_opens_it()
        OpensWith(New frmFirma With {.ObjID = "1", .ObjAction = 2, .bShowInfo = True}, "txtFirmenname", "txtInhaber")
    End Sub

    <Fact>
    Public Sub UnterlageTitel_opens_for_a_saved_document_list()
        OpensWith(New frmUnterlageTitel With {.usaKey = 5, .strName = "Unterlage"}, "Column1Box", "Column5Box")
    End Sub

    <Fact>
    Public Sub Druckbaum_opens_as_the_hazard_assessment_opens_it()
        OpensWith(New frmDruckbaum With {.Element = 7, .FuerTitel = "GB 7", .Unterart = 4}, "DocTree", "PrintButton")
    End Sub

    <Fact>
    Public Sub TermineHeuteKonfig_opens_as_the_main_menu_creates_it()
        OpensWith(New frmTermineHeuteKonfig, "PeriodSelector", "ReminderOptionOne")
    End Sub

    <Fact>
    Public Sub OrgaEinheit_opens()
        OpensWith(New frmOrgaEinheit, "CommentBox", "DocumentsButton")
    End Sub

    ''' <summary>
    ''' Closing a changed unit saves it first. Here the save cannot reach the company database: the
    ''' error is reported and the window stays open with the edits; it does not try to close with OK.
    ''' </summary>
    <Fact>
    Public Sub OrgaEinheit_stays_open_when_its_save_fails()
        Using closer As New ModalCloser, frm As New frmOrgaEinheit
            ShowAndSettle(frm)
            Dim closing As Boolean
            AddHandler frm.FormClosing, Sub() closing = True
            frm.NameBox.Text = "Lager"
            frm.TwoButtons.HasChanged = True

            frm.Schliessen()
            Settle()

            Assert.NotEmpty(closer.Seen)
            Assert.False(closing, String.Join(" | ", closer.Seen))
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub BaumOERechte_opens()
        OpensWith(New frmBaumOERechte, "dgvOERechte", "rbGruppe", "rbUser")
    End Sub

    <Fact>
    Public Sub SqlPwNeu_opens_as_the_user_window_opens_it()
        OpensWith(New frmSqlPwNeu With {.AltPW = "", .Anwender = "test"}, "OldPwBox", "NewPwBox2")
    End Sub

    <Fact>
    Public Sub SqlPwNeu_closes_unchanged_when_the_user_confirms_after_a_wrong_old_password()
        Using frm As New frmSqlPwNeu With {.AltPW = "alt", .Anwender = "test"}
            PlaceBesidePointer(frm)
            frm.Show()
            frm.OldPwBox.Text = "falsch"
            Using answerer As New YesAnswerer
                frm.Schliessen()
                Assert.Equal(2, answerer.Seen.Count)
            End Using
            Assert.Equal(DialogResult.Cancel, frm.DialogResult)
            Assert.False(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UsrGuiMain_opens_as_the_main_menu_opens_it()
        OpensWith(New frmUsrGuiMain, "StdCheck", "AllVisibleButton")
    End Sub

    <Fact>
    Public Sub UsrGuiExpert_opens_as_the_view_settings_open_it()
        OpensWith(New frmUsrGuiExpert, "WizardTabs", "ButtonPanel")
    End Sub

    ' --- rules ---------------------------------------------------------------------------------

    <Theory>
    <InlineData(1, False)>
    <InlineData(2, True)>
    Public Sub SetViewMode_locks_the_save_button_of_the_button_bar_for_viewing(mode As Integer, enabled As Boolean)
        ' The user window (frmUsrMngr) sets its mode so; the button bar's save button is "BAche".
        Using frm As New Form, bar As New jvZweiButtons With {.Name = "ButtonPanel"}, watch As New DialogWatch
            frm.Controls.Add(bar)
            AppGlobals.SetViewMode(mode, frm)
            Assert.Empty(watch.Seen)
            Assert.Equal(enabled, DirectCast(bar.AcceptControl, Button).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DokumentAbfrage_selects_the_records_documents_with_parameters()
        Dim werte As New List(Of Object)
        Dim sql As String = frmDokuVerwaltung.DokumentAbfrage("tblBaustelle", "7", "Plan", True, 4, werte)
        Assert.Contains("WHERE Tabelle = @p0 AND ExtNr = @p1 AND DokTyp = @p2 AND ModID = @p3", sql)
        Assert.Equal(New Object() {"tblBaustelle", "7", "Plan", 4}, werte.ToArray())
        sql = frmDokuVerwaltung.DokumentAbfrage("tblBaustelle", "7", "", False, 0, werte)
        Assert.EndsWith("WHERE Tabelle = @p0 AND ExtNr = @p1 ORDER BY DokBez", sql)
        Assert.Equal(2, werte.Count)
    End Sub

    <Theory>
    <InlineData("C:\Doku", "a.pdf", "C:\Doku\a.pdf")>
    <InlineData("C:\Doku\", "a.pdf", "C:\Doku\a.pdf")>
    <InlineData("", "a.pdf", "a.pdf")>
    Public Sub DateiPfad_joins_folder_and_file(pfad As String, datei As String, expected As String)
        Assert.Equal(expected, frmDokuVerwaltung.DateiPfad(pfad, datei))
    End Sub

    <Fact>
    Public Sub WirksamesRecht_is_the_lower_right_and_read_only_for_listed_ids()
        Assert.Equal(1, frmDokumente.WirksamesRecht(2, 1, Nothing, Nothing))
        Assert.Equal(2, frmDokumente.WirksamesRecht(2, 3, "5", New List(Of Integer) From {4}))
        Assert.Equal(1, frmDokumente.WirksamesRecht(2, 3, "5", New List(Of Integer) From {5}))
    End Sub

    <Fact>
    Public Sub Dokumente_needs_a_designation_and_a_file()
        Assert.Equal("Keine Bezeichnung angegeben", frmDokumente.Pruefen(" ", "a.pdf"))
        Assert.Equal("Keine Datei angegeben", frmDokumente.Pruefen("Plan", ""))
        Assert.Equal("", frmDokumente.Pruefen("Plan", "a.pdf"))
    End Sub

    <Fact>
    Public Sub PeriodenEnde_follows_the_chosen_period()
        Dim start As New Date(2024, 1, 31)
        Assert.Equal(New Date(2024, 1, 31), frmTermine.PeriodenEnde(start, SettingsStore.TimeSpanUnit.einTag).Value)
        Assert.Equal(New Date(2024, 2, 6), frmTermine.PeriodenEnde(start, SettingsStore.TimeSpanUnit.eineWoche).Value)
        Assert.Equal(New Date(2024, 2, 28), frmTermine.PeriodenEnde(start, SettingsStore.TimeSpanUnit.einMonat).Value)
        Assert.Equal(New Date(2024, 4, 29), frmTermine.PeriodenEnde(start, SettingsStore.TimeSpanUnit.einQuartal).Value)
        Assert.Equal(New Date(2025, 1, 30), frmTermine.PeriodenEnde(start, SettingsStore.TimeSpanUnit.einJahr).Value)
    End Sub

    <Fact>
    Public Sub Druckbaum_prints_the_checked_documents_in_tree_order()
        Using tree As New TreeView
            Dim root = tree.Nodes.Add("Baustelle")
            root.Nodes.Add(New TreeNode("a") With {.Tag = "C:\a.pdf", .Checked = True})
            root.Nodes.Add(New TreeNode("b") With {.Tag = "C:\b.pdf", .Checked = False})
            root.Nodes.Add(New TreeNode("c") With {.Tag = "C:\c.pdf", .Checked = True})
            Assert.Equal(New String() {"C:\a.pdf", "C:\c.pdf"}, frmDruckbaum.GewaehlteDateien(tree.Nodes).ToArray())
        End Using
    End Sub

End Class
