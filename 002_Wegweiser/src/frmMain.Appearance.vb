' Sets up the main form's look and its menus and tabs, and refreshes its views.
' ApplyColorsAndImages paints panels with bCol or tcol, builds thumbnail icons sized from
' DatabaseUpdater values, and calls LoadTreeImages, which fills the shared DicBaumNamenIndizes
' from the "coa" folder. showTsmiOnConnect, usrGuiTsmi and usrGuiTabs set menu items and tab pages
' from the load state, the connection, user roles and a digit string in settings. FormUpdate may
' rebuild the tree, and when DatabaseMaintenance.DatabaseChanged is set it calls
' sbReihenfolgeSetzen, which writes a depth-first order number for each tree node back to the
' database.
Imports System.IO
Imports System.Data.Common
Imports System.Data.OleDb
Imports lorreVel.modText
Imports lorreVel.JVDB
Imports lorreVel.modShared
Imports lorreVel.clsJvErr
Imports lorreVel.ipcForms
Imports lorreVel.modExtSharedData
Imports lorreVel.clsUsrGrp

Imports Gefährdungsbeurteilungen.frmMain.SicherheitskennzeichenEnum
Imports Gefährdungsbeurteilungen.clsLog
Imports Basisklassen
Imports Basisklassen.cls
Imports System.Runtime.InteropServices
Imports Basisklassen.clsDrucken
Imports Basisklassen.clsDrucken.gDr

Imports Wegweiser.frmMain

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps the full path of each loaded .png file to TreeImageOffset plus its load position. It is
    ''' declared without New, so it must be assigned before LoadTreeImages runs; otherwise the first
    ''' Add throws and the catch there reports the error.
    ''' </summary>
    Public Shared DicBaumNamenIndizes As Dictionary(Of String, Integer)

    ''' <summary>
    ''' Header and footer panels get bCol and all content panels and group boxes get tcol. The icons
    ''' follow. An exception at any step skips every assignment after it and is reported through
    ''' jvErr.
    ''' </summary>
    Private Sub ApplyColorsAndImages()
        'Farben des Baumes und der Gruppierung auf dem status bar zuweisen 
        Try
            StatusLabel.ForeColor = AppGlobals.HeaderColor
            VersionLabel.ForeColor = AppGlobals.HeaderColor
            PathLabel.ForeColor = AppGlobals.HeaderColor
            FourthLabel2.ForeColor = AppGlobals.HeaderColor
            ' The hint label is shown only while DatabaseUpdater.SkipRegistryCheck is set.
            RegistryHintLabel.Visible = DatabaseUpdater.SkipRegistryCheck

            'Breiten der Labels
            HtmlViewSpacer.Width = HtmlViewButton.Width

            'Backcolor für Labels zuweisen
            HeaderBackPanel.BackColor = bCol
            FooterBackPanel.BackColor = bCol
            ContentPanelA.BackColor = tcol
            ContentPanelB.BackColor = tcol
            ContentPanelC.BackColor = tcol
            ContentPanelD.BackColor = tcol
            ContentPanelE.BackColor = tcol
            PanelFour.BackColor = tcol
            ContentPanelF.BackColor = tcol
            GroupBoxOne.BackColor = tcol

            GridPanelA.BackColor = tcol
            GridPanelB.BackColor = tcol
            GridPanelC.BackColor = tcol
            GridPanelD.BackColor = tcol
            MainPanel2.BackColor = tcol
            GridPanelE.BackColor = tcol

            SecondFooterPanel.BackColor = tcol
            FourthPanel.BackColor = tcol
            PanelEight.BackColor = tcol
            FifthPanel.BackColor = tcol
            SixthPanel.BackColor = tcol
            ViewPanel.BackColor = tcol
            HeaderPanel.BackColor = tcol
            ReportFooterPanel.BackColor = tcol

            GroupBoxTwo.BackColor = tcol
            OptionsGroup.BackColor = tcol
            ThirdGroup.BackColor = tcol
            FifthGroup.BackColor = tcol
            SixthGroup.BackColor = tcol
            OptionsGroupBox.BackColor = tcol
            OptionsGroupBox2.BackColor = tcol

            ' LoadTreeImages has its own Try, so a failure while loading tree images does not stop
            ' the button icons below from being set.
            Call LoadTreeImages()

            ' Most toolbar icons are square thumbnails two pixels larger than ThumbnailSize; for
            ' example, a size of 30 gives 32 x 32.
            Dim iTabIko As Short = DatabaseUpdater.ThumbnailSize + 2

            'Das Fenster-Icon holen
            Me.Icon = My.Resources.vzk
            ' The "/" operator yields a Double, which is rounded to the Integer width and height,
            ' with ties going to the even number: an offset of 75 gives 37.5 and then 38.
            LogoPanel.BackgroundImage = My.Resources.vwz.GetThumbnailImage(DatabaseUpdater.ScaledOffsetX / 2, DatabaseUpdater.ScaledOffsetY / 2, AppGlobals.ThumbnailCallback, Nothing)

            'Das Icon für die Suche holen
            SearchButton.Image = My.Resources.vuo.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            ' Each image carries a string Tag. Buttons that show the same resource image (vts,
            ' vue, vtr) get the same Tag value.
            SearchButton.Image.Tag = "frmSuche"

            SidSearchButton.Image = My.Resources.vts.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            SidSearchButton.Image.Tag = "wwSidSuche"

            HtmlViewButton.Image = My.Resources.vue.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            HtmlViewButton.Image.Tag = "frmHtmlView"
            HtmlViewButton2.Image = My.Resources.vue.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            HtmlViewButton2.Image.Tag = "frmHtmlView"

            ReportButton.Image = My.Resources.vup.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            ReportButton.Image.Tag = "frmReport"

            BoutButton.Image = My.Resources.vtr.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            BoutButton.Image.Tag = "frmLVBout"

            SidSearchButton2.Image = My.Resources.vts.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            SidSearchButton2.Image.Tag = "wwSidSuche"
            FirstButton.Image = My.Resources.vtr.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            FirstButton.Image.Tag = "frmLVBout"
            LvsOutButton.Image = My.Resources.vva.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            LvsOutButton.Image.Tag = "frmLVSout"
            MailButton.Image = My.Resources.vuq.GetThumbnailImage(iTabIko, iTabIko, AppGlobals.ThumbnailCallback, Nothing)
            MailButton.Image.Tag = "frmMailToKomp"

            ' The width and height scale to 18/30 of ThumbnailSize: 30 gives 18 and 40 gives 24.
            SafetyTermButton.Image = My.Resources.vui.GetThumbnailImage(DatabaseUpdater.ThumbnailSize / 30 * 18, DatabaseUpdater.ThumbnailSize / 30 * 18, AppGlobals.ThumbnailCallback, Nothing)
            SafetyTermButton.Image.Tag = "frmPrevSafetyTerm"
            AssessmentsButton.Image = My.Resources.vul.GetThumbnailImage(DatabaseUpdater.ThumbnailSize / 30 * 18, DatabaseUpdater.ThumbnailSize / 30 * 18, AppGlobals.ThumbnailCallback, Nothing)
            AssessmentsButton.Image.Tag = "frmAssessments"

            ' CInt rounds the width to a whole multiple of 30, with ties to even: 40 gives
            ' CInt(1.33)=1, so 30 wide; 45 gives CInt(1.5)=2, so 60 wide. The height is 16/30 of
            ' the size, so 45 gives 24.
            AgentDataButton.Image = My.Resources.vuk.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize / 30) * 30, DatabaseUpdater.ThumbnailSize / 30 * 16, AppGlobals.ThumbnailCallback, Nothing)
            AgentDataButton.Image.Tag = "frmAgentData"
            ' Unlike the other toolbar icons, this one uses ThumbnailSize without the extra two
            ' pixels.
            BoutButton2.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, Nothing)
            BoutButton2.Image.Tag = "frmLVBout"

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Only while a debugger is attached, this measures a sample string in gFntStd against a
    ''' reference width and height and shows the ratios. It then assigns the standard fonts, applies
    ''' day appointments and the highlighter, and repaints.
    ''' </summary>
    Private Sub ApplyFontsAndScale()
        If System.Diagnostics.Debugger.IsAttached Then
            Dim sngFntHnh As Single = 13.66406
            Dim sngBrt As Single = 128.97963
            Dim srf As Graphics = CreateGraphics()
            Dim sz As SizeF

            srf.PageUnit = GraphicsUnit.Pixel

            sz = srf.MeasureString("Herr Im Winkel", gFntStd)

            ' Because the test uses And, the measured ratios are shown only when both height and
            ' width differ from the reference. If either one matches, the fixed texts are used.
            If sngFntHnh <> sz.Height And sngBrt <> sz.Width Then
                ' The ratio is cut to three digits after the period: a width of 141.877 gives
                ' 1.1000…, shown as "1.100".
                SecondLabel3.Text = ResourceStrings.LookupString(272729) & (sz.Width / sngBrt).ToString().Substring(0, (sz.Width / sngBrt).ToString().IndexOf(".") + 4)
                ThirdLabel2.Text = ResourceStrings.LookupString(272708) & (sz.Height / sngFntHnh).ToString().Substring(0, (sz.Height / sngFntHnh).ToString().IndexOf(".") + 4)
            Else
                SecondLabel3.Text = "1.003" 'NUR FALLS DER ZEICHENSATZABSTAND NICHT DEUTSCH IST!
                ThirdLabel2.Text = "1.002" 'NUR FALLS DER ZEICHENSATZABSTAND NICHT DEUTSCH IST!
            End If
        End If

        ' The form font is set first, then the controls below get their own regular or bold
        ' variants.
        Me.Font = gFntStd

        MainTabControl.Font = gFntStdBld
        AccidentTabControl.Font = gFntStd
        SafetyTabControl.Font = gFntStd

        TabControlOne.Font = gFntStd
        DetailView.Font = gFntStd
        ResultList.Font = gFntStd
        NavigationTree.Font = gFntStd
        MenuStrip1.Font = gFntStd
        LvsOutButton.Font = gFntStd
        LvsOutButton.Font = gFntStdBld
        VersionLabel.Font = gFntStdBld

        StatusLabel.Font = gFntStdBld

        LabelSixteen.Font = gFntStdBld
        LabelEleven.Font = gFntStd

        DatabaseUpdater.TagesTermine.gTgsTrmAnzeigeSetzen()
        DatabaseUpdater.ControlHighlighter.Apply(HighlightPanel)
        ' The button shows the current family name and size, for example "Arial 9".
        FirstButton2.Text = Me.Font.FontFamily.Name & " " & Me.Font.Size

        FirstButton2.Font = gFntStdSmall

        ' Invalidate alone only queues a repaint; Refresh follows so the new fonts appear at once.
        Me.Invalidate()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Images are keyed and indexed in the order that GetFiles returns them. String.Equals is an
    ''' ordinal, case-sensitive comparison, so ".PNG" files are skipped. A second call throws on
    ''' Dictionary.Add for an existing path, and the catch stops the remaining files from loading.
    ''' </summary>
    Private Sub LoadTreeImages()
        'Alle notwendigen Icons
        Try
            Dim imgTmp As Image

            ' If the folder is missing, GetFiles throws and the error goes to jvErr with nothing
            ' loaded.
            Dim di = New DirectoryInfo(Application.StartupPath + "\coa")
            Dim ib = 0
            For Each f In di.GetFiles()
                If String.Equals(f.Extension, ".png") Then
                    imgTmp = Image.FromFile(f.FullName)
                    ' The stored value matches the image's position in TreeImageList only when the
                    ' list already holds exactly TreeImageOffset images before this loop.
                    DicBaumNamenIndizes.Add(f.FullName, DatabaseUpdater.TreeImageOffset + ib)
                    ib += 1
                    TreeImageList.Images.Add(f.FullName, imgTmp)
                End If
            Next

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The startup steps run in this order: user info, an optional service pack notice, optional
    ''' news, saving the registry value, and a connection test. Any exception ends the sequence
    ''' silently.
    ''' </summary>
    Private Sub RunStartupChecks()
        Try
            ShowUserInfoIfNeeded()

            If DatabaseUpdater.AlreadyResolved Then
                If AppGlobals.LicenseInfo.wwVersion = "Prof" Then
                    If clsLicense.checkClientLic(False) = 1 Then
                        ' VB Or evaluates every operand. The service pack check runs only after
                        ' the resolved, "Prof" and client license (=1) gates, and then when any of
                        ' the setting, the user id 1 or the three admin flags holds.
                        If My.Settings.appSqlShowSpAll Or gSQLAktUserID = 1 Or gAktUserIsDbAdm Or gAktUserIsUsrAdm Or gAktUserIsSrvAdm Then
                            DatabaseUpdater.ShowServicePackIfDue(Me)
                            DatabaseUpdater.SaveRegistryValue(False)
                        End If
                    End If
                End If
            End If

            ' The news setting is compared as the string "1", so any other stored text skips the
            ' news.
            If My.Settings.showNews = "1" Then
                'Aktuelle News 
                If DatabaseUpdater.EnsureRegistryValue() Then
                    ' The fade-in runs before the modal news dialog and the fade-out after it
                    ' closes.
                    FadeEffect.BeginFadeIn(Me, True)
                    DatabaseUpdater.ShowNewsDialog()
                    FadeEffect.BeginFadeOut(Me)
                End If
            End If

            ' This runs whenever nothing above threw, whether or not news was shown.
            DatabaseUpdater.SaveRegistryValue(True)

            'Testen ob eine Verbindung besteht
            If AppGlobals.FDB Is Nothing Then
                ' With no database object or no connection, only a fade-in is started; no fade-out
                ' follows here.
                FadeEffect.BeginFadeIn(Me, True)
            ElseIf Not AppGlobals.FDB.IstVerbunden Then
                FadeEffect.BeginFadeIn(Me, True)
            End If
        Catch
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Walks the tree in pre-order and writes a running counter into the sqsort column of the row
    ''' whose key is the node's Tag. The counter is increased before each non-root node, and ByRef
    ''' carries it across siblings. For example, root R with children A (child A1) and B gives R=0,
    ''' A=1, A1=2, B=3.
    ''' </summary>
    Private Sub NumberTreeNodes(kn As TreeNode, ByRef id As Integer, o As System.Data.DataTable)
        If kn.Parent IsNot Nothing Then
            id = id + 1
        End If

        ' Tag must parse as an Integer that is a primary key of the table. If Rows.Find finds no
        ' row it returns Nothing, and the indexer throws to the caller, since this method has no
        ' Try.
        o.Rows.Find(CInt(kn.Tag.ToString()))("sqsort") = id

        For i As Integer = 0 To kn.Nodes.Count - 1
            NumberTreeNodes(kn.Nodes(i), id, o)
        Next

    End Sub

    Public Sub FormUpdate(Optional excludeTreeview As Boolean = False, Optional forceBuildTree As Boolean = False)
        Try
            Dim Baum As TreeNode = Nothing
            Dim eselDa As Boolean = False
            Dim treeBuilt As Boolean
            If NavigationTree.SelectedNode IsNot Nothing Then
                Baum = NavigationTree.SelectedNode
                eselDa = True
            End If

            ' A forced build ignores excludeTreeview and renumbers only when DatabaseMaintenance.DatabaseChanged
            ' is set. Without force, NeedsTreeRebuild decides and excludeTreeview can still veto
            ' the build.
            If forceBuildTree Then
                treeBuilt = True
                BuildTree()
                If DatabaseMaintenance.DatabaseChanged Then
                    sbReihenfolgeSetzen()
                    DatabaseMaintenance.DatabaseChanged = False
                End If
            ElseIf NeedsTreeRebuild() Then
                ' NeedsTreeRebuild can ask for a rebuild, but excludeTreeview suppresses it in the
                ' unforced path.
                If Not excludeTreeview Then
                    BuildTree()
                    treeBuilt = True
                End If
            End If

            ' The company-structure tab refreshes through updFirmenstruktur; every other tab
            ' rebuilds the table.
            If AppGlobals.ActiveTab <> AppGlobals.SelectedTabNames.Firmenstruktur Then
                BuildTable()
            Else
                updFirmenstruktur()
            End If

            UpdateStatusDisplay()

            ' "l.Verz.:" is rewritten to "l.Verz:" only when the text does not already contain the
            ' short form.
            If PathLabel.Text.Contains("l.Verz.:") And Not PathLabel.Text.Contains("l.Verz:") Then
                Dim newText = PathLabel.Text.Replace("l.Verz.:", "l.Verz:")
                PathLabel.Text = newText
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' All sqSort values are first set to null, so rows not reached by the traversal keep null.
    ''' Then the data is loaded, the tree under one root is numbered from 0, the changes are saved,
    ''' a second looked-up command runs, and the change flag is cleared.
    ''' </summary>
    Public Sub sbReihenfolgeSetzen()

        Dim bp = New lorreVel.DBDaten(AppGlobals.FDB)

        Dim boSuccess = bp.pfcSqlCmd("Update tiBaumItems Set sqSort = null", False)

        ' TopNode is the first visible node, which may be a nested node when the tree is scrolled.
        Dim manualTop = NavigationTree.TopNode

        Dim x = FindRootNode(manualTop)

        ' Normal die obere, aber wenn die obere knoten in die andere gschoben hat, dann muss die tiefste gefinden werden

        Dim starttop As TreeNode = x
        ' bp.Tabelle, filled here, is the table NumberTreeNodes searches with Rows.Find. The
        ' returned flag is not checked.
        Dim tmpbo = bp.HoleDaten(ResourceStrings.LookupString(274060), True, False)
        Dim i As Integer = 0

        ' Starting at 0 gives the root sqsort 0 and its first descendant 1. Other top-level nodes
        ' besides this root are not visited.
        NumberTreeNodes(starttop, i, bp.Tabelle)

        ' Writes the sqsort values changed in bp.Tabelle back through the same DBDaten object.
        bp.Speichern("", Nothing)

        bp.pfcSqlCmd(ResourceStrings.LookupString(274169), False)

        DatabaseMaintenance.DatabaseChanged = False
    End Sub

    ''' <summary>
    ''' Climbs Parent links recursively until it reaches a node without a parent. A Nothing
    ''' argument, such as TopNode of an empty tree, throws on node.Parent.
    ''' </summary>
    Private Function FindRootNode(node As TreeNode) As TreeNode
        Dim result As TreeNode = Nothing
        If node.Parent Is Nothing Then
            result = node
        Else
            result = FindRootNode(node.Parent)
        End If
        Return result
    End Function

    ''' <summary>
    ''' The first block enables or shows items from fdbLoaded alone. When AlreadyResolved is set,
    ''' the second block overrides many of them, so later assignments win, for example
    ''' ConnectMenuItem, ImportMenuItem, SyncDataMenuItem and FilingMenuItem. bln becomes False only
    ''' in the resolved case without a live DataConnection.
    ''' </summary>
    Public Sub showTsmiOnConnect(fdbLoaded As Boolean)
        Try

            Dim dbKind As String = ""
            Dim bln As Boolean = True
            If fdbLoaded Then
                'ProgramMenueoptionen noch nicht eingeschränkt einblenden
                If String.Equals(AppGlobals.FDB.DBType.ToUpper(), "MSSSQL") Then
                    dbKind = "SIBEK"
                Else
                    dbKind = "SiBeK"
                End If
            End If

            If DatabaseUpdater.AlreadyResolved Then
                If Not AppGlobals.DataConnection.IstVerbunden Then
                    bln = False
                End If
            End If

            DataMenuItem.Enabled = fdbLoaded
            PrimaryMenuItem.Enabled = fdbLoaded
            ConnectMenuItem.Visible = fdbLoaded
            ViewMenuItem.Visible = fdbLoaded
            ExportMenuItem.Enabled = fdbLoaded
            ImportMenuItem.Enabled = fdbLoaded
            InstallMenuItem.Visible = False

            'bzivLVAktS
            TenthMenuItem.Enabled = fdbLoaded
            EleventhMenuItem.Enabled = fdbLoaded
            LvMenuItem.Enabled = fdbLoaded
            MenuEntryEight.Visible = False
            MenuEntryTwentyTwo.Visible = False
            FifthMenuItem.Enabled = fdbLoaded

            EighthMenuItem.Visible = True

            TwelfthMenuItem.Enabled = fdbLoaded
            SeventeenthMenuItem.Enabled = fdbLoaded
            EighteenthMenuItem.Enabled = fdbLoaded

            'auzeigewegw
            ShowGuideMenuItem.Enabled = True

            FifteenthMenuItem.Visible = False
            If dbKind = "SiBeK" Then
                FifteenthMenuItem.Visible = fdbLoaded
            End If

            SyncDataMenuItem.Enabled = fdbLoaded
            TwentyFirstMenuItem.Enabled = fdbLoaded
            FourthMenuItem2.Enabled = fdbLoaded
            FilingMenuItem.Visible = fdbLoaded
            MenuEntryOne.Visible = fdbLoaded
            MenuEntryTwo.Visible = fdbLoaded
            MenuEntryThree.Visible = fdbLoaded
            ArchiveMenuItem.Visible = fdbLoaded
            MenuEntryNineteen.Visible = fdbLoaded
            MenuEntryFour.Enabled = fdbLoaded

            'msrec 
            TwentyThirdMenuItem.Visible = fdbLoaded
            ' In debug mode this item is only ever shown here, never hidden.
            If DatabaseUpdater.DebugMode Then
                If fdbLoaded Then
                    TwentySeventhMenuItem.Visible = True
                End If
            End If

            HelpMenuItem.Enabled = True

            'einstellungtsmitabZuordnung
            MenuEntryTwentyOne.Enabled = True
            'tsmiueberGe
            AboutMenuItem.Enabled = True

            'bedienung
            OperationMenuItem.Visible = Not DatabaseUpdater.AlreadyResolved

            'Optionen
            OptionsMenuItem.Visible = False

            'Menü Kunde
            If DatabaseUpdater.AlreadyResolved Then
                CustomerMenuItem.Visible = fdbLoaded
                ' An empty current SQL name disables the customer menu; the tenant items further
                ' down are hidden for the same value.
                If gSQLAktName = "" Then
                    CustomerMenuItem.Enabled = False
                Else
                    CustomerMenuItem.Enabled = True
                End If

                DatabaseMenuItem.Enabled = bln

                CompanyDataMenuItem.Visible = fdbLoaded 'Firmendaten aufrufen
                ClientDataMenuItem.Visible = bln

                ' In resolved mode the connect item is always hidden, overriding the fdbLoaded
                ' value set above.
                ConnectMenuItem.Visible = False

                ImportMenuItem.Enabled = bln
                EditMenuItem.Enabled = fdbLoaded
                StaMenuItem.Enabled = fdbLoaded
                SiGeMenuItem.Enabled = fdbLoaded
                SecondMenuItem2.Enabled = fdbLoaded
                EditCompanyDataMenuItem.Enabled = fdbLoaded
                InstallMenuItem.Visible = True
                InstallMenuItem.Enabled = bln

                InstallFacilityMenuItem.Visible = True
                InstallFacilityMenuItem2.Visible = bln

                'InstallLAnlage
                InstallFacilityMenuItem.Enabled = True
                InstallFacilityMenuItem2.Enabled = bln

                SecondMenuItem.Enabled = fdbLoaded
                MenuEntryEight.Visible = True
                MenuEntryEight.Enabled = True

                MenuEntryTwentyTwo.Visible = True
                MenuEntryTwentyTwo.Enabled = True

                'daten abgleichen
                SyncDataMenuItem.Visible = False

                'suche und ersetzen
                SixthMenuItem3.Visible = False
                'menü Ablage
                FilingMenuItem.Visible = False

                'auszeichnung Komp
                MenuEntryNineteen.Visible = False

                ' With SkipAdminCheck the item is always hidden; otherwise it follows the
                ' connection state.
                If DatabaseUpdater.SkipAdminCheck Then
                    FifthMenuItem3.Visible = False
                Else
                    FifthMenuItem3.Visible = bln
                End If

                OptionsMenuItem.Visible = True

                'Optionen
                ServerOptionsMenuItem.Visible = gAktUserIsSrvAdm
                ServerOptionsMenuItem.Enabled = gAktUserIsSrvAdm

                'IsqlUsrVerwaltung
                If gAktUserIsUsrAdm And bln Then
                    ' The item is only made visible here, never hidden, so a previous visible
                    ' state remains when the role or connection check fails.
                    UserAdminMenuItem.Visible = True
                    UserAdminMenuItem.Enabled = True
                End If

                NinthMenuItem3.Visible = bln 'umfang


                TenantMenuItem.Visible = gSQLAktName <> ""
                MenuEntryTwenty.Visible = gSQLAktName <> ""
                SixteenthMenuItem.Enabled = fdbLoaded
                TwentySecondMenuItem.Visible = bln

                ' The admin result drives both Visible and Enabled of AdminMenuItem below.
                Dim admin = clsLicense.checkUserIsAdmin(False)

                If AppGlobals.LicenseInfo.wwVersion = "Prof" Then
                    If clsLicense.checkClientLic(False) = 1 Then
                        ' The license item is only enabled here, never disabled.
                        LicenseMenuItem.Enabled = True
                    End If
                End If
                AdminMenuItem.Visible = admin
                AdminMenuItem.Enabled = admin

                'tsmsnapshotsan
                TwentyThirdMenuItem.Visible = False
            End If

            'tsmiauskommen maengel 
            DefectsMenuItem.Visible = DatabaseUpdater.SkipRegistryCheck


        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Reads digits at positions 0, 2, 4, 6, 8 and 10 of the usrGui setting. A 1 or 2 hides a fixed
    ''' group of menu items, and any other digit changes nothing. Items are only hidden, never shown
    ''' again. The default string yields 1, 2, 1, 2, 1, 2. A non-digit at a read position makes CInt
    ''' throw, which skips the remaining groups.
    ''' </summary>
    Public Sub usrGuiTsmi()
        Dim guiFlags As String = My.Settings.usrGui
        Try

            ' A string of length 11 is enough, because the highest position read is 10.
            If guiFlags.Length < 11 Then
                guiFlags = "122112221121"
            End If

            Select Case CInt(guiFlags.Substring(0, 1))
                Case 1
                    GuiMenuItem1.Visible = False
                    FileMenuItem.Visible = False
                    GuiMenuItem2.Visible = False
                    TwentyFourthMenuItem.Visible = False
                    GuiMenuItem3.Visible = False
                    GuiMenuItem4.Visible = False
                Case 2
                Case Else

            End Select


            Select Case CInt(guiFlags.Substring(2, 1))
                Case 1
                    TwentyFifthMenuItem.Visible = False
                    FifthMenuItem2.Visible = False
                    TwentySixthMenuItem.Visible = False
                    ModuleMenuItem1.Visible = False
                    SixthMenuItem2.Visible = False
                    ModuleMenuItem2.Visible = False
                    FileMenuItem.Visible = False
                    EighthMenuItem2.Visible = False
                Case 2
                    StaMenuItem.Visible = False
                Case Else
            End Select

            Select Case CInt(guiFlags.Substring(4, 1))
                Case 1
                Case 2
                    EditCompanyDataMenuItem.Visible = False 'tsmiFirmendatenBearb
                Case Else
            End Select

            Select Case CInt(guiFlags.Substring(6, 1))
                Case 1
                    SiGeChecklistMenuItem.Visible = False
                Case 2
                    SiGeMenuItem.Visible = False
                    SeventeenthMenuItem.Visible = False
                    FourthMenuItem.Visible = False
                Case Else

            End Select

            Select Case CInt(guiFlags.Substring(8, 1))
                Case 1
                    LvMenuItem.Visible = False
                    TwelfthMenuItem.Visible = False
                    EighteenthMenuItem.Visible = False
                Case 2
                Case Else

            End Select

            Select Case CInt(guiFlags.Substring(10, 1))
                Case 1
                    SixteenthMenuItem.Visible = False
                    SyncDataMenuItem.Visible = False
                    TwentyFirstMenuItem.Visible = False
                    FilingMenuItem.Visible = False
                Case 2
                Case Else

            End Select
            ' These settings hide their items regardless of the digits above.
            If Not My.Settings.showSiGeCl Then
                SiGeChecklistMenuItem.Visible = False
            End If

            If Not My.Settings.showSiGeAl Then
                SettingsMenuItem.Visible = False
            End If

            ' The separator is shown when either of the two neighbouring items is visible.
            If (SettingsMenuItem.Visible Or SiGeMenuItem.Visible) Then
                MenuSeparator2.Visible = True
            Else
                MenuSeparator2.Visible = False
            End If



        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same digit positions as usrGuiTsmi, here for tab pages; only positions 0, 2, 4 and
    ''' 6 are read. Shorter strings get usrGuiTsmi's default, which yields 1, 2, 1, 2.
    ''' </summary>
    Public Sub usrGuiTabs()
        ' Removing a page is one-way; this method never adds pages back. With the default string,
        ' the accident pages, TabPageTwo and Sigeplan are removed.
        Dim guiFlags As String = My.Settings.usrGui
        Try
            If guiFlags.Length < 7 Then
                guiFlags = "122112221121"
            End If

            Select Case CInt(guiFlags.Substring(0, 1))
                Case 1
                    AccidentTabControl.TabPages.Remove(AccidentTabPage1)
                    AccidentTabControl.TabPages.Remove(AccidentTabPage2)
                    AccidentTabControl.TabPages.Remove(Unfaelle)
                Case 2
                Case Else
            End Select

            Select Case CInt(guiFlags.Substring(2, 1))
                Case 1
                    TabControlOne.TabPages.Remove(FifthTab)
                    TabControlOne.TabPages.Remove(SixthTab)
                    TabControlOne.TabPages.Remove(TabPageThree)
                Case 2
                    MainTabControl.TabPages.Remove(TabPageTwo)
                Case Else
            End Select

            Select Case CInt(guiFlags.Substring(4, 1))
                Case 1
                Case 2
                    MainTabControl.TabPages.Remove(CompanyTabPage)
                Case Else
            End Select

            Select Case CInt(guiFlags.Substring(6, 1))
                Case 1
                    SafetyTabControl.TabPages.Remove(SafetyTabPage1)
                Case 2
                    MainTabControl.TabPages.Remove(Sigeplan)
                Case Else
            End Select

            ' The checklist pages are removed by these settings even when the digit groups kept
            ' them.
            If Not My.Settings.showSiGeCl Then
                SafetyTabControl.TabPages.Remove(TabClassic)
            End If

            If Not My.Settings.showSiGeAl Then
                SafetyTabControl.TabPages.Remove(TabAlternative)
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try
    End Sub

    ''' <summary>
    ''' Joins the braveRio ini path, an optional subfolder and the key's file name including its
    ''' backslash. Key "coa\a.png" with i 1 gives the ini path &amp; "\Aud\a.png". Under a debugger
    ''' the folder becomes "\AudTrnsl", and for any i other than 1 no folder is added.
    ''' </summary>
    Private Function GetIniFilePath(i As Integer, sBaumImgKey As String) As String
        ' The result is "" when the built file does not exist or when building it throws.
        Dim ausgabe = ""
        Dim tmpcoa As String = ""

        Select Case i
            Case 1
                tmpcoa = "\Aud"
            Case Else

        End Select

        If System.Diagnostics.Debugger.IsAttached Then
            tmpcoa = tmpcoa.Replace("Aud", "AudTrnsl")
        End If

        Try
            ' A key without a backslash gives LastIndexOf = -1, so Substring throws and the catch
            ' leaves the result "".
            tmpcoa = clsIni.getBraveRioIniPath & tmpcoa & sBaumImgKey.Substring(sBaumImgKey.LastIndexOf("\"), sBaumImgKey.Length - sBaumImgKey.LastIndexOf("\"))
            If File.Exists(tmpcoa) Then
                ausgabe = tmpcoa
            End If


        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return ausgabe
    End Function

    ''' <summary>
    ''' Returns True in two cases: _activeMode below 2 with tab index 3 selected, or _activeMode 3
    ''' with tab index 0 or 1. For example, mode 1 on tab 3 gives True, and mode 2 never does.
    ''' </summary>
    Private Function NeedsTreeRebuild() As Boolean
        'Wenn wir von einer Seite einer Tabpage mit Liste und Grid, in eine Seite nur mit einem Grid wechseln oder aber umgekehrt, dann soll das Tree-View nicht bets. werden!
        Dim r As Boolean = False
        If (_activeMode < 2 And MainTabControl.SelectedIndex = 3) Then
            r = True
        End If
        If (_activeMode = 3 And MainTabControl.SelectedIndex < 2) Then
            r = True
        End If

        Return r
    End Function

End Class
