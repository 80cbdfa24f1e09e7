' Sets up and loads a hazard-assessment editing window and builds a text report of its measures.
' InitializeForm prepares fonts, dictionaries, button images, window size, lookup collections and
' database handles. It then either creates a new assessment or, after ConfirmWorkUpdate has let
' the user settle pending entries, loads the existing tree, closing with Abort if either check
' refuses. The report path runs from ConfirmWorkUpdate through BuildAndSaveReport and its table
' and text builders to BuildReportHeader and SaveReportFile, which writes a timestamped file and
' opens it. _suppressEvents stays true during loading, and _searchForm is created once and then
' reused.
Imports System.IO
Imports Microsoft.Win32
Imports lorreVel

Partial Public Class frmGefährdungsfenster
    Inherits Form

#Region "Declarations"
    ''' <summary>
    ''' Background colour given to txtName at the end of loading when the name is empty.
    ''' </summary>
    Public colMndFld As Color
    ''' <summary>
    ''' Starts as lblBeurteilung, highlighted yellow, during InitializeForm.
    ''' </summary>
    Public SelectedLabel As Label   ' angeklicktes Tool

    ''' <summary>
    ''' Chooses the branch in InitializeForm: EditMode.Neu creates a fresh assessment, any other
    ''' value loads the stored one.
    ''' </summary>
    Private _editMode As EditMode

    ''' <summary>
    ''' Created empty on every load, together with _completedMeasureIds.
    ''' </summary>
    Private _activeMeasureIds As List(Of Integer)
    Private _completedMeasureIds As List(Of Integer)

    Public liSelKnoten As List(Of TreeNode)  ' Liste der selektierten Knoten

    ''' <summary>
    ''' Reset to Nothing on each load so no previous selection anchor survives.
    ''' </summary>
    Private _anchorNode As TreeNode

    Private _mitarbeiterListe As List(Of String)
    Private _mitarbeiterListeAlle As List(Of String)
    Private _firstFieldCodes As Dictionary(Of String, Integer)
    Private _codeList As List(Of String)
    Private _labelList As List(Of String)
    Private _codeIndex As Dictionary(Of String, Integer)
    Private _indexNames As Dictionary(Of Integer, String)

    ''' <summary>
    ''' -1 means nothing is selected; InitializeForm sets both indexes to -1.
    ''' </summary>
    Private _selectedListIndex As Integer
    Private _selectedGroupIndex As Integer
    Private _rootNode As TreeNode
    ''' <summary>
    ''' Opened on GefVerbindung; _dbSecondary is a second, independent handle on the same
    ''' connection.
    ''' </summary>
    Private _assessmentData As lorreVel.DBDaten ' Arbeitsdatenbank
    Private _dbSecondary As lorreVel.DBDaten
    Private _measureValues As Massnahmenwerte
    ''' <summary>
    ''' UpdateSearchForm compares it with 2: values below 2 put the search window into the
    ''' restricted mode.
    ''' </summary>
    Private _accessLevel As Integer

    ''' <summary>
    ''' Cleared to Nothing at the end of loading.
    ''' </summary>
    Private _pendingNode As TreeNode

    ''' <summary>
    ''' Created lazily by ShowOldMassSelection and kept, so later calls only show it again instead
    ''' of creating another window.
    ''' </summary>
    Private _searchForm As frmGefMasSuche2

    Private _isLoading As Boolean
    ''' <summary>
    ''' Any value above 0 also forces the restricted search mode in UpdateSearchForm, whatever the
    ''' access level.
    ''' </summary>
    Private _searchHits As Integer
    Private _searchTerms As List(Of String)

    ''' <summary>
    ''' True for the whole of InitializeForm; the Finally block resets it even after an exception or
    ''' an early Exit Try.
    ''' </summary>
    Private _suppressEvents As Boolean
    ''' <summary>
    ''' Taken from the pixel width of a symbol image read from SymboleVerzeichnis during loading.
    ''' </summary>
    Private _hitTolerance As Integer

    Public WithEvents txtName As TextBox

#End Region

#Region "Laden"

    ''' <summary>
    ''' Order matters here: window size, collections, database handles and GefZeilen are set up
    ''' before the tree is created or loaded, and the combo boxes, selection and permissions only
    ''' afterwards. If the user declines in ConfirmWorkUpdate, or LoadRiskTree returns -1, the form
    ''' closes with Abort and all remaining setup is skipped.
    ''' </summary>
    Private Sub InitializeForm(sender As Object, e As EventArgs)
        Try
            Me._suppressEvents = True

            Me.Font = gFntStd
            lblUnternehmensname.Font = gFntStdBld  ' Überschrift fett

            chkAppAge("", True)
            Helper.EnableDoubleBuffering(HazardTree)

            Dim myCallback As Image.GetThumbnailImageAbort = Nothing
            Dim mandant As String = ""

            ' The user dictionary is a file in the gStrMisc folder; the main German dictionary is
            ' expected next to the executable.
            C1SpellChecker1.UserDictionary.FileName = gStrMisc & StringTable.aya(38677)
            C1SpellChecker1.MainDictionary.FileName = My.Application.Info.DirectoryPath & "\De-de.C1D"

            _searchTerms.Add(StringTable.aya(38693))
            _searchTerms.Add(StringTable.aya(38742))

            ' Schreibkorrektur an
            If Rechtschreibung Then
                C1SpellChecker1.UserDictionary.Enabled = True
                C1SpellChecker1.MainDictionary.Enabled = True
            Else
                C1SpellChecker1.UserDictionary.Enabled = False
                C1SpellChecker1.MainDictionary.Enabled = False
            End If

            InitializeDebugPaths(CloseButton.Width)

            ' The arrow icons are scaled to 70 % of gBtnSz; with gBtnSz 24 that is 24 / 10 * 7 =
            ' 16.8, rounded by CInt to 17 pixels.
            btnHöher.Image = My.Resources.arrow_up_24.GetThumbnailImage(CInt(gBtnSz / 10 * 7), CInt(gBtnSz / 10 * 7), myCallback, IntPtr.Zero)
            btnTiefer.Image = My.Resources.arrow_down_24.GetThumbnailImage(CInt(gBtnSz / 10 * 7), CInt(gBtnSz / 10 * 7), myCallback, IntPtr.Zero)

            ' Baustein neu
            btnNeu.Image = My.Resources.NewBaustein16.GetThumbnailImage(gBtnSz, gBtnSz, myCallback, IntPtr.Zero)
            btnNeu.Image.Tag = "bmp"

            ' Baustein neu oberes Menü
            btnNeuosichtiger.Image = My.Resources.NewBaustein16.GetThumbnailImage(gBtnSz, gBtnSz, myCallback, IntPtr.Zero)
            btnNeuosichtiger.Image.Tag = "bmp"

            ' Gruppierungsbaustein neu
            btnNeues_Gruppieren_element.Image = My.Resources.new_grouping_element.GetThumbnailImage(gBtnSz, gBtnSz, myCallback, IntPtr.Zero)
            btnNeues_Gruppieren_element.Image.Tag = StringTable.aya(7388)

            CloseButton.Image = My.Resources.AufgabenIcon.GetThumbnailImage(gBtnSz, gBtnSz, myCallback, IntPtr.Zero)
            CloseButton.Image.Tag = StringTable.aya(8025)


            ' A saved size of -1 by -1 means open maximized. A width of 0 means nothing was saved,
            ' so the window is only centred. Any other value restores the size and then centres;
            ' CenterToParent is the fallback when pfcCenterFrm returns False.
            If My.Settings.frmGefährdungsfensterSize.Width = -1 And My.Settings.frmGefährdungsfensterSize.Height = -1 Then
                WindowState = FormWindowState.Maximized
            Else
                If My.Settings.frmGefährdungsfensterSize.Width <> 0 Then

                    Me.Size = My.Settings.frmGefährdungsfensterSize

                    If Not pfcCenterFrm(Me, "") Then
                        Me.CenterToParent()
                    End If

                Else
                    If Not pfcCenterFrm(Me, "") Then
                        Me.CenterToParent()
                    End If
                End If
            End If

            ' All lookup collections are recreated on each load, so nothing carries over from an
            ' earlier session of the window.
            _mitarbeiterListe = New List(Of String)
            _mitarbeiterListeAlle = New List(Of String)
            _firstFieldCodes = New Dictionary(Of String, Integer)
            _codeList = New List(Of String)
            _labelList = New List(Of String)
            _codeIndex = New Dictionary(Of String, Integer)
            _indexNames = New Dictionary(Of Integer, String)
            _assessmentData = New lorreVel.DBDaten(GefVerbindung)
            _dbSecondary = New lorreVel.DBDaten(GefVerbindung)
            _measureValues = New Massnahmenwerte

            Me.Icon = My.Resources.Warning

            ' Überschriften des Dialogfensters einstellen
            Me.Text = "Gefährdungsfenster"

            ' The two print buttons appear only while gJvDebug is set.
            PrintHazardButton.Visible = gJvDebug  'Debug ein oder ausschalten
            PrintLessonButton.Visible = gJvDebug

            _selectedListIndex = -1
            _selectedGroupIndex = -1

            lvwToolsLaby.Columns.Add("Labyrinth-Tools")
            ' The column width scales with gScale; at 1.25 it becomes CInt(256.25) = 256 pixels.
            lvwToolsLaby.Columns.Item(0).Width = CInt(205 * gScale)

            lvwMasns.Columns.Add("Maßnahmen-Bibliothek")
            lvwMasns.Columns.Item(0).Width = CInt(205 * gScale)

            ' Every aktualisiert event of datRealisierung now runs CheckDefaultOption.
            AddHandler datRealisierung.aktualisiert, AddressOf CheckDefaultOption

            _rootNode = Nothing

            ' Cleared first so repeated initialisation does not duplicate the frequency choices.
            cbRegelmäßigkeit.Items.Clear()
            cbRegelmäßigkeit.Items.Add("unverzüglich")
            cbRegelmäßigkeit.Items.Add("jederzeit")
            cbRegelmäßigkeit.Items.Add("1 mal")
            cbRegelmäßigkeit.Items.Add("2 mal")
            cbRegelmäßigkeit.Items.Add("3 mal")
            cbRegelmäßigkeit.Items.Add("4 mal")
            cbRegelmäßigkeit.Items.Add("12 mal")
            cbRegelmäßigkeit.Items.Add("vierteljährlich")

            ApplyToolTips()

            MeasureGroup.Enabled = False

            Unternehmensnahme = ""
            Gefährdungsname = ""

            LogoDatei = ""
            SymboleVerzeichnis = My.Application.Info.DirectoryPath & "\Symbole\"

            ' The row dictionary is rebuilt before Gefzeilenlesen fills it from the DATBAUNEU
            ' database.
            GefZeilen = New Dictionary(Of Integer, ZeilenTypInhalt)
            Gefzeilenlesen(DATBAUNEU) ' lesen der Gefaehrdungszeilen aus Datenbank

            liSelKnoten = New List(Of TreeNode)
            _anchorNode = Nothing

            _activeMeasureIds = New List(Of Integer)
            _completedMeasureIds = New List(Of Integer)

            _isLoading = False

            ' Unternehmensname heraussuchen
            Dim liOE As String = Datenbankzugriffe.LieszugeordneteEinheit(GefVerbindung, mandant)

            ' Unternehmensname kürzen, falls zu lang
            If liOE.Length > 44 Then
                ' Names longer than 44 characters are cut to 40 plus " ...", so the result is
                ' again 44 characters; a 50-character name becomes 44. Names of 41 to 44
                ' characters stay as they are.
                liOE = liOE.Substring(0, 40) & " ..."
            End If

            liMANDANT.Text = StringTable.aya(25496) & liOE ' aktuelle Bearbeitungseinheit

            LoadTreeImages()

            ' Using disposes the image at once, so the symbol file is not held open; only its
            ' width is kept.
            Using toleranceImage As Image = Image.FromFile(SymboleVerzeichnis & StringTable.aya(38906))
                _hitTolerance = toleranceImage.Width
            End Using

            If _editMode = EditMode.Neu Then

                CreateNewAssessment()

                ' With no name typed and an organisational unit set (OrgUnit > 0), the root node
                ' and the unit label take that unit's name.
                If Me.txtName.Text.Length = 0 Then
                    If Me.OrgUnit > 0 Then

                        Dim oeText As String = Datenbankzugriffe.LiesNamederEinheit(Me.OrgUnit, GefVerbindung)
                        HazardTree.Nodes.Item(0).Text = oeText

                        liMANDANT.Text = StringTable.aya(25496) & oeText

                    End If

                    ' Focus auf Mandant
                    txtName.Focus()
                Else
                    HazardTree.Nodes.Item(0).Text = Me.txtName.Text
                    liMANDANT.Text = StringTable.aya(25496) & Me.txtName.Text
                End If

                ' Unternehmensname setzen
                checkUnternehmensname(HazardTree.Nodes.Item(0).Text)
                ' A new assessment records today's date as its last change.
                Datenbankzugriffe.SetzeLetzteÄnderung(Now.Date, GefVerbindung)

            Else

                ' Gefährdungsbeurteilung einlesen

                Dim BuAusgewaehlt As Boolean = ConfirmWorkUpdate()

                ' Exit Try skips all remaining setup; only the Finally block still runs.
                If Not BuAusgewaehlt Then
                    Me.DialogResult = DialogResult.Abort
                    Me.Close()
                    Exit Try
                End If

                ' A return value of -1 from LoadRiskTree counts as a failed load and closes the
                ' window with Abort.
                Dim rValue As Integer = LoadRiskTree()

                If rValue = -1 Then
                    Me.DialogResult = DialogResult.Abort
                    Me.Close()
                    Exit Try
                End If

            End If

            bkiKettung.Checked = True

            bkiTBAnsehen.Checked = True

            txtSuchFeld()

            RefreshMitarbeiterList()
            RefreshNachunternehmerList()

            ' Both lists are refilled just before, so -1 leaves them showing no choice.
            EmployeeComboBox.SelectedIndex = -1
            SubcontractorComboBox.SelectedIndex = -1

            HazardTree.ShowNodeToolTips = False

            ' Focus auf Baum
            HazardTree.Select()
            HazardTree.SelectedNode = HazardTree.Nodes(0) ' Default immer oberste Ebene, also Mandant, also Einstiegspunkt
            ' The name box mirrors the root node, which was given either the typed name, the unit
            ' name or the loaded name.
            txtName.Text = HazardTree.Nodes(0).Text

            ' Initalbearbeitungsobjekt Mandant
            SelectedLabel = lblBeurteilung

            ' Und den hinterlegen
            SelectedLabel.BackColor = Color.Yellow

            bkiInformation.Checked = False

            ' Einstellungen der Benutzerebene festlegen
            berechtigungSetzen()

            UpdateMoveButtons()

            ' Buttons are enabled for the root level, because the root node is the one selected.
            UpdateButtonsForLevel([Step].None, ZeilenTyp.Gefährdungsbeurteilung)

            _pendingNode = Nothing

            ' When the unit label contains "<>", both review-date fields are disabled.
            If liMANDANT.Text.Contains("<>") Then
                bkiÜberprüftAm.Enabled = False
                bkiÜberprüftBis.Enabled = False
            Else
                bkiÜberprüftAm.Enabled = True
                bkiÜberprüftBis.Enabled = True
            End If

            EmployeeComboBox.MaxLength = 255
            SubcontractorComboBox.MaxLength = 255
            cbRegelmäßigkeit.MaxLength = 255

            ' The change notice appears only if an older installation is found and the
            ' gShowModChanged setting is on.
            If IsOldVersionInstalled() Then
                If My.Settings.gShowModChanged Then
                    Dim myModHinw As New frmHinweisModule

                    myModHinw.ShowDialog()

                End If
            End If

            'Die Liste nach jedem Aufruf des Fensters leeren, sonst nimmt der Trigger dauerhaft die Liste 
            'und es wird bei jedem Wechsel das obere Drag und Drop mit den Verzögerungen initialisiert
            liSelKnoten.Clear()

            HazardTree.Refresh()

            ' An empty name keeps the focus in the name box and marks it with colMndFld; otherwise
            ' the tree gets the focus.
            If txtName.Text.Trim = "" Then
                txtName.Focus()
                txtName.BackColor = colMndFld
            Else
                HazardTree.Focus()
            End If

            AdditionalRegulationsLabel.Visible = False
            AdditionalRegulationsTextBox.Visible = False

            OptionBar()

            AlignControls()

            ' Runs last because it may open modal dialogs and the search window over the fully
            ' prepared form.
            ShowOldMassSelection()

        Catch ex As Exception
            ' Any exception during loading is passed to clsJvErr.jvErr instead of escaping the
            ' event handler.
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        Finally
            _suppressEvents = False
        End Try

    End Sub

#End Region

#Region "btn_MouseHover"

    ''' <summary>
    ''' Only CloseButton is wired; entering asks btnPics.getBtnPic for the hover image (True), and
    ''' leaving asks for the normal one (False).
    ''' </summary>
    Private Sub OnButtonMouseEnter(sender As Object, e As EventArgs) Handles CloseButton.MouseHover
        Dim hButton As Button

        hButton = CType(sender, Button)
        hButton.Image = btnPics.getBtnPic(hButton.Image, True)

    End Sub

    Private Sub OnButtonMouseLeave(sender As Object, e As EventArgs) Handles CloseButton.MouseLeave
        Dim hButton As Button

        hButton = CType(sender, Button)
        hButton.Image = btnPics.getBtnPic(hButton.Image, False)

    End Sub

#End Region

#Region "Maßnahmensuche"

    ''' <summary>
    ''' Acts only when CountRemainingRows finds at least one row and showOldMass is set. A choice
    ''' dialog comes first, then the search window in its gShowOld mode. The window is created and
    ''' shown once, owned by Owner; later calls make it visible again, reapply permissions and bring
    ''' it to the front.
    ''' </summary>
    Private Sub ShowOldMassSelection()
        Dim mändereignis As Integer = CountRemainingRows()
        Dim trigger As Integer = 0

        If mändereignis > trigger Then
            If showOldMass = True Then

                Me._suppressEvents = False

                Dim mauswahl As New lorreVel.frmAuswahl

                mauswahl.strHelp = mauswahl.Name & "Sprache ändern"

                mauswahl.Text = StringTable.aya(38882)

                mauswahl.lblAuswahl.Text = StringTable.aya(38426)

                mauswahl.btn1.Visible = False
                mauswahl.btn2.Visible = False

                mauswahl.btn3.Text = StringTable.aya(38632)
                mauswahl.strTool2 = StringTable.aya(38639)
                mauswahl.strTool3 = StringTable.aya(37166)
                mauswahl.btn3.Image = My.Resources.arrow_left_24.GetThumbnailImage(gBtnSz, gBtnSz, abortDelegat, IntPtr.Zero)

                mauswahl.btn3.Tag = StringTable.aya(6526)
                mauswahl.showI = True

                mauswahl.showChk = True
                mauswahl.chkText = StringTable.aya(37222)
                mauswahl.frmHeight = CInt(mauswahl.Height + 20 * gScale)

                mauswahl.ShowDialog()
                Dim sel As Byte = mauswahl.iAuswahl

                ' Only choice 0 clears showOldMass, so the question is not asked again; any other
                ' choice leaves the flag set.
                Select Case sel
                    Case 0
                        showOldMass = False
                End Select

                If IsNothing(_searchForm) Then

                    _searchForm = New frmGefMasSuche2
                    _searchForm.gShowOld = True
                    _searchForm.GefFenster = Me

                    UpdateSearchForm()

                    'nach bearbeitung
                    _searchForm.BringToFront()

                    ' Exit Sub ends here because the new window has just been configured and
                    ' shown.
                    _searchForm.Show(Owner)
                    Exit Sub

                End If

                _searchForm.gShowOld = True
                If Not _searchForm.Visible Then
                    _searchForm.Visible = True
                End If

                UpdateSearchForm()
                _searchForm.BringToFront()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Puts the search window in the restricted mode (Prmst 0, title marked with "(??)") when the
    ''' access level is below 2 or there are search hits. Otherwise it passes _accessLevel and
    ''' removes the marker. The marker is added at most once.
    ''' </summary>
    Private Sub UpdateSearchForm()

        Try
            Dim strPattern As String = "(??)"

            Dim isNeu As Boolean = ((_accessLevel < 2) Or (_searchHits > 0))

            If isNeu Then

                _searchForm.Prmst = 0

                If Not _searchForm.Text.Contains(strPattern) Then

                    _searchForm.Text = _searchForm.Text + strPattern

                End If
            Else
                _searchForm.Prmst = _accessLevel

                If _searchForm.Text.Contains(strPattern) Then
                    ' The marker is only ever appended at the end, so cutting its 4 characters
                    ' from the end restores the title; "Suche(??)" becomes "Suche".
                    _searchForm.Text = _searchForm.Text.Substring(0, _searchForm.Text.Length - strPattern.Length)
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

#End Region

#Region "Layout"

    ''' <summary>
    ''' Shrinks the company-name label by gScale and places the panel behind it, 2 × gScale larger,
    ''' as a frame. With gScale 1.5 a label height of 30 becomes 20. The panel is then 20 +
    ''' CInt(3.0) = 23 high and shifted by CInt(0.667) = 1 pixel up and left.
    ''' </summary>
    Private Sub AlignControls()
        Dim labelLocation As Point = lblUnternehmensname.Location
        Dim labelSize As Size = lblUnternehmensname.Size

        labelLocation.X = labelLocation.X - CInt(1 / gScale)
        labelLocation.Y = labelLocation.Y - CInt(1 / gScale)

        labelSize.Height = CInt(labelSize.Height / gScale)
        labelSize.Width = CInt(labelSize.Width / gScale)
        lblUnternehmensname.Size = labelSize

        labelSize.Height = labelSize.Height + CInt(gScale * 2)
        labelSize.Width = labelSize.Width + CInt(gScale * 2)
        pnlUnternehmensname.Location = labelLocation
        pnlUnternehmensname.Size = labelSize

        ' Each border panel is 2 pixels taller than its combo box, so 1 pixel shows above and
        ' below.
        EmployeeComboBoxBorder.Height = EmployeeComboBox.Height + 2
        SubcontractorComboBoxBorder.Height = SubcontractorComboBox.Height + 2
    End Sub

#End Region

#Region "Prüfungen"

    ''' <summary>
    ''' Counts DATBAUNEU base rows whose code appears among the codes linked to the current
    ''' assessment (AktuelleGefBUNr). It returns 0 when the assessment has no rows or when any step
    ''' throws, because remaining is only assigned at the very end.
    ''' </summary>
    Private Function CountRemainingRows() As Integer
        Dim remaining As Integer = 0

        Try
            Dim dbSelection As New lorreVel.DBDaten(GefVerbindung)
            Dim dbAssessment As New lorreVel.DBDaten(GefVerbindung)
            Dim sql As String
            Dim codes As New List(Of String)
            Dim query As String
            Dim dbBase As New lorreVel.DBDaten(DATBAUNEU)
            Dim loaded As Boolean = dbAssessment.HoleDaten(StringTable.aya(13645) & AktuelleGefBUNr, True, False)

            If dbAssessment.Tabelle.Rows.Count = 0 Then
                Return 0
            End If

            sql = StringTable.aya(14381)
            For Each row As DataRow In dbAssessment.Tabelle.Rows
                sql = sql & row(StringTable.aya(14456)).ToString & StringTable.aya(14463)
            Next
            ' Removes the final character of the value list built in the loop before the closing
            ' part of the query is appended.
            sql = sql.Substring(0, sql.Length - 1)
            sql &= StringTable.aya(3122)
            dbSelection.HoleDaten(sql, True, False)

            For Each row As DataRow In dbSelection.Tabelle.Rows
                codes.Add(row(StringTable.aya(13705)).ToString)
            Next

            query = StringTable.aya(37287)
            dbBase.HoleDaten(query, True, False)

            ' Rows are collected first and removed in a second loop, because removing from
            ' Tabelle.Rows while enumerating it with For Each would throw.
            Dim obsoleteRows As New List(Of DataRow)
            For Each row As DataRow In dbBase.Tabelle.Rows
                If Not codes.Contains(row(StringTable.aya(15060)).ToString) Then
                    obsoleteRows.Add(row)
                End If
            Next

            For Each row As DataRow In obsoleteRows
                dbBase.Tabelle.Rows.Remove(row)
            Next

            remaining = dbBase.Tabelle.Rows.Count
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

        Return remaining
    End Function

    ''' <summary>
    ''' Searches HKLM for a key of an earlier major version, from the current major minus one down
    ''' to 12. The nearest key found decides: version 19 or higher gives False, below 19 keeps True,
    ''' and no key at all gives False. With major 21 and only a key for 17, the result is True. The
    ''' key suffix changes for one database type.
    ''' </summary>
    Private Function IsOldVersionInstalled() As Boolean
        Dim result As Boolean = True

        Try
            Dim version As Integer = My.Application.Info.Version.Major
            Dim keyPrefix As String = StringTable.aya(37554)
            Dim keySuffix As String = StringTable.aya(37577)
            Dim foundVersion As Integer = 0

            If String.Equals(GefVerbindung.DBType.ToUpper, StringTable.aya(20140)) Then
                keySuffix = StringTable.aya(37570)
            End If

            ' The decrement comes first, so with major 13 only version 12 is checked before the
            ' loop condition stops it.
            Do While version <> 12
                version -= 1
                Dim versionKey As RegistryKey = Registry.LocalMachine.OpenSubKey(keyPrefix & version & keySuffix, False)
                If versionKey IsNot Nothing Then
                    versionKey.Close()
                    If version >= 19 Then
                        result = False
                    End If
                    foundVersion = version
                    Exit Do
                End If
            Loop

            If foundVersion = 0 Then
                result = False
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Runs two queries for the current assessment. When the first finds rows and the second finds
    ''' none, the user sees the matching names from DATBAUNEU and chooses. Choice 0 builds a report
    ''' and continues, choice 1 continues, and choices 2 or 3 return False, which makes
    ''' InitializeForm abort. Any other case returns True.
    ''' </summary>
    Private Function ConfirmWorkUpdate() As Boolean
        Dim createReport As Boolean = False
        Dim proceed As Boolean = True

        Try
            Dim dbAssessment As New lorreVel.DBDaten(GefVerbindung)
            Dim dbBase As New lorreVel.DBDaten(DATBAUNEU)
            Dim hasOpenEntries As Boolean = False
            Dim hasDoneEntries As Boolean = False
            Dim idList As String = ""

            dbAssessment.HoleDaten(StringTable.aya(37575) & AktuelleGefBUNr & StringTable.aya(36115), True, False)

            If dbAssessment.Tabelle.Rows.Count > 0 Then
                hasOpenEntries = True
                For Each row As DataRow In dbAssessment.Tabelle.Rows
                    ' Builds the id list for the follow-up query; the last character is cut
                    ' afterwards to remove the trailing separator.
                    idList = idList & row(StringTable.aya(36138)).ToString & StringTable.aya(14463)
                Next
                idList = idList.Substring(0, idList.Length - 1)
            End If

            dbAssessment.HoleDaten(StringTable.aya(37575) & AktuelleGefBUNr & StringTable.aya(36140), True, False)

            If dbAssessment.Tabelle.Rows.Count > 0 Then
                hasDoneEntries = True
            End If

            If hasOpenEntries And Not hasDoneEntries Then
                Dim names As String = StringTable.aya(10836)

                dbBase.HoleDaten(StringTable.aya(36167) & idList & StringTable.aya(36275), True, False)

                For Each row As DataRow In dbBase.Tabelle.Rows
                    names = names & StringTable.aya(10836) & row(StringTable.aya(6286)).ToString
                Next
                names &= StringTable.aya(36306)

                Dim intro As String = ""
                ' The wording of the introduction changes when more than one name is listed.
                If dbBase.Tabelle.Rows.Count > 1 Then
                    intro = StringTable.aya(36311)
                Else
                    intro = StringTable.aya(35898)
                End If

                Dim mauswahl As New lorreVel.frmAuswahl
                mauswahl.frmHeight = CInt(285 * gScale)
                mauswahl.lblAuswahl.Text = intro & names & StringTable.aya(35947)
                mauswahl.Text = StringTable.aya(36616)
                mauswahl.btn1.Text = StringTable.aya(36668)
                mauswahl.btn2.Text = StringTable.aya(36659)
                mauswahl.btn1.Image = My.Resources.arrow_left_24.GetThumbnailImage(gBtnSz, gBtnSz, abortDelegat, IntPtr.Zero)
                mauswahl.btn2.Image = My.Resources.arrow_left_24.GetThumbnailImage(gBtnSz, gBtnSz, abortDelegat, IntPtr.Zero)
                mauswahl.btn3.Image = My.Resources.arrow_right_24.GetThumbnailImage(gBtnSz, gBtnSz, abortDelegat, IntPtr.Zero)
                mauswahl.strHelp = StringTable.aya(36660)
                mauswahl.ShowDialog()

                Select Case mauswahl.iAuswahl
                    Case 0
                        createReport = True
                    Case 1
                        createReport = False
                    Case 2, 3
                        createReport = False
                        proceed = False
                End Select
            End If

            ' Three fixed entries drive the report. The wait cursor is shown only while the report
            ' is built.
            If createReport Then
                Dim reportEntries As New List(Of String)
                reportEntries.Add(StringTable.aya(36642))
                reportEntries.Add(StringTable.aya(36645))
                reportEntries.Add(StringTable.aya(36700))

                Me.Cursor = Cursors.WaitCursor

                BuildAndSaveReport(reportEntries, False, "")

                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

        Return proceed
    End Function

#End Region

#Region "Bericht"

    ''' <summary>
    ''' Builds a report table from the entries and collects codes. In single mode the codes come
    ''' from the one DATBAUNEU row that matches entries(0); otherwise they are the distinct codes of
    ''' the table. Then new entries are saved, detail columns filled and a grouped table derived.
    ''' The summary, linked-hazard and measure texts are joined in that order. Tables are written,
    ''' the header is prepended and the file is saved.
    ''' </summary>
    Private Function BuildAndSaveReport(ByVal entries As List(Of String), Optional ByVal singleEntry As Boolean = False, Optional ByVal title As String = "") As Boolean
        Dim result As Boolean = False
        Dim data As DataTable
        Dim grouped As DataTable
        Dim refId As Integer = 0

        Try
            data = CreateAssessmentTable(entries)
            Dim rowCount As Integer = data.Rows.Count

            Dim codes As New List(Of String)
            Dim reportText As String

            If singleEntry Then
                Dim dbBase As New lorreVel.DBDaten(DATBAUNEU)
                dbBase.HoleDaten(StringTable.aya(36695) & entries(0).ToString, True, False)

                ' Zero matches and several matches are both rejected with a message, and no report
                ' is written.
                If dbBase.Tabelle.Rows.Count = 1 Then
                    codes.Add(dbBase.Tabelle.Rows(0)(StringTable.aya(5507)).ToString)
                    refId = CInt(dbBase.Tabelle.Rows(0)(StringTable.aya(5507)))
                Else
                    MsgBox(StringTable.aya(36752), MsgBoxStyle.OkOnly, Nothing)
                    Return False
                End If
            Else
                codes = CollectDistinctCodes(data)
            End If

            SaveNewEntries(codes)
            FillDetailColumns(data, singleEntry, refId)
            grouped = BuildGroupedTable(data, singleEntry, refId)

            reportText = ""
            reportText = BuildHazardSummary(grouped)
            reportText &= BuildLinkedHazardText(data)

            ' Single mode uses the measure text that includes the remaining rows; the normal mode
            ' uses the plain measure text.
            If singleEntry Then
                If reportText = "" Then
                    reportText = BuildMeasureTextWithRest(data)
                Else
                    reportText &= BuildMeasureTextWithRest(data)
                End If
            ElseIf reportText = "" Then
                reportText = BuildMeasureText(data)
            Else
                reportText &= BuildMeasureText(data)
            End If

            WriteReportTables(grouped, data)

            ' The header is put in front last, so it is independent of how the body was assembled.
            reportText = BuildReportHeader(singleEntry, title) & reportText
            SaveReportFile(reportText)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

        Return result
    End Function

    ''' <summary>
    ''' The header holds today's date, the data source of GefVerbindung and Gefährdungsname. In
    ''' single mode it also holds the title, and its closing text depends on whether the title
    ''' starts with a given prefix. The header stays empty if building it throws.
    ''' </summary>
    Private Function BuildReportHeader(ByVal singleEntry As Boolean, ByVal title As String) As String
        Dim header As String = ""

        Try
            If singleEntry Then
                If title.StartsWith(StringTable.aya(36809)) Then
                    header = header & Date.Today.ToShortDateString & StringTable.aya(36813) & GefVerbindung.Verbindung.DataSource & StringTable.aya(36429) & Gefährdungsname & StringTable.aya(36456) & title & StringTable.aya(36502)
                Else
                    header = header & Date.Today.ToShortDateString & StringTable.aya(36813) & GefVerbindung.Verbindung.DataSource & StringTable.aya(36429) & Gefährdungsname & StringTable.aya(36456) & title & StringTable.aya(34926)
                End If
            Else
                header = header & Date.Today.ToShortDateString & StringTable.aya(35531) & GefVerbindung.Verbindung.DataSource & StringTable.aya(34140) & Gefährdungsname & StringTable.aya(34160)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

        Return header
    End Function

    Private Sub SaveReportFile(ByVal reportText As String)
        Dim reportStream As FileStream = Nothing
        Dim writer As StreamWriter = Nothing
        Dim reportPath As String = gUserDataPath & StringTable.aya(34649)
        ' The file name is built from the current long time with one string replaced. Reports
        ' created in the same second get the same name, and FileMode.Create then overwrites the
        ' earlier file.
        Dim timeStamp As String = Date.Now.ToLongTimeString.ToString.Replace(StringTable.aya(34638), StringTable.aya(14908))

        Try
            ' The report folder below gUserDataPath is created on first use.
            If Not Directory.Exists(reportPath) Then
                Directory.CreateDirectory(reportPath)
            End If

            reportPath = reportPath & StringTable.aya(34636) & timeStamp & StringTable.aya(34678)

            reportStream = File.Open(reportPath, FileMode.Create, FileAccess.Write)
            ' Encoding.Default writes the file in the system's ANSI code page, not UTF-8.
            writer = New StreamWriter(reportStream, System.Text.Encoding.Default)
            writer.WriteLine(reportText)

            ' Writer and stream are closed before OpenDoc, so the text is flushed and the file is
            ' not locked when another program opens it.
            If writer IsNot Nothing Then
                writer.Close()
            End If
            If reportStream IsNot Nothing Then
                reportStream.Close()
            End If

            OpenDoc(reportPath)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        Finally
            ' Closing again here releases the handles when writing or opening threw before the
            ' normal close.
            If writer IsNot Nothing Then
                writer.Close()
            End If
            If reportStream IsNot Nothing Then
                reportStream.Close()
            End If
        End Try
    End Sub

#End Region

End Class
