' Sets up a form that shows one protocol record at the top and a grid of entries below it.
' OnFormLoad prepares button images, date formats and lookup tables, builds a combo list string
' from the ItemIds keys, creates the grid styles and columns, and then calls obenlesen, Untenlesen
' and Firmendatenladen in that order. obenlesen picks the protocol record for SigeplanID and fills
' the header text boxes and date pickers from it. Firmendatenladen rebuilds ItemNames and
' _pathList from related tables and, when SecondRadioButton is checked, swaps the grid's combo
' list to those keys. Errors in the larger routines are caught and passed to clsJvErr.jvErr rather
' than rethrown.
Imports lorreVel
Imports C1.Win.C1FlexGrid

Partial Public Class InspectionLogForm
    Inherits Form

    ''' <summary>
    ''' Picks the protocol record for SigeplanID and shows it. With an end time it queries between
    ''' two times around that moment. With the default Date it runs two queries, and if the second
    ''' returns no rows it calls Neuanlegen instead of reading PrintId. Either way the later reads
    ''' use PrintId and row 0 of ProtocolData, so an empty result throws and ends in the Catch,
    ''' leaving the remaining fields unset.
    ''' </summary>
    Public Sub obenlesen(ByVal endZeitpunkt As Date)
        Try
            ' SuchID puts SigeplanID at the front of every ProtocolData query in both branches.
            Dim SuchID As String = ResourceStrings.LookupString(65533) & SigeplanID
            Dim valueliste As String
            ' Date is a value type, so comparing it with Nothing tests for the default Date value
            ' (01/01/0001 00:00:00), not for a missing reference.
            If endZeitpunkt <> Nothing Then
                Dim startdatum As String
                Dim Enddatum As String
                Dim EndeinSekunden As Integer = endZeitpunkt.Second
                ' Moving back 2 seconds and then adding 4 gives start and end times two seconds
                ' either side of the given time: for 10:00:05 they are 10:00:03 and 10:00:07.
                endZeitpunkt = endZeitpunkt.AddSeconds(-2)
                Dim EndeDatumplus As Date = endZeitpunkt.AddSeconds(4)
                startdatum = DocumentTools.FormatDateTime(endZeitpunkt)
                Enddatum = DocumentTools.FormatDateTime(EndeDatumplus)
                valueliste = SuchID & ResourceStrings.LookupString(65475) & startdatum & ResourceStrings.LookupString(2337) & Enddatum
                ProtocolData.HoleDaten(valueliste, True, False)
                ' PrintId comes from the first matching row; any further matching rows are
                ' ignored.
                PrintId = CInt(ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(65337)).ToString)
            Else
                ' Without an end time, two queries run one after the other on ProtocolData, and
                ' only the row count of the second decides between Neuanlegen and reusing the
                ' first row's id.
                valueliste = SuchID & ResourceStrings.LookupString(65313)

                ProtocolData.HoleDaten(valueliste, True, False)
                Dim anzalt As Integer
                anzalt = ProtocolData.AnzahlZeilen

                valueliste = SuchID & ResourceStrings.LookupString(65307)

                ProtocolData.HoleDaten(valueliste, True, False)
                Dim anzneuAZ As Integer
                anzneuAZ = ProtocolData.AnzahlZeilen

                If anzneuAZ = 0 Then
                    ' When the second query finds nothing, PrintId is not read here; the reads
                    ' below use whatever PrintId holds after Neuanlegen returns.
                    Neuanlegen()
                Else
                    PrintId = CInt(ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(65337)).ToString)

                End If
            End If

            ' ProtocolData is reloaded by PrintId so that row 0 below is the chosen record
            ' whichever branch ran above; _detailData is loaded for the same PrintId.
            valueliste = ResourceStrings.LookupString(65396) & PrintId.ToString
            ProtocolData.HoleDaten(valueliste, True, False)
            _detailData.HoleDaten(ResourceStrings.LookupString(65371) & PrintId.ToString & ResourceStrings.LookupString(64684), True, False)

            SecondTextBox.Text = ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63847)).ToString
            FirstTextBox.Text = ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63855)).ToString
            ThirdTextBox.Text = ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63848)).ToString

            FifthTextBox.Text = ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63837)).ToString
            FourthTextBox.Text = ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(63780)).ToString

            ' Date columns may hold DBNull; in that case the picker keeps its previous value
            ' instead of failing in CDate.
            If ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(64647)) IsNot DBNull.Value Then
                SecondDatePicker.Value = CDate(ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(64647)))
            End If

            If ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(64648)) IsNot DBNull.Value Then
                FirstDatePicker.Value = CDate(ProtocolData.Tabelle.Rows(0)(ResourceStrings.LookupString(64762)))
            End If

            ' SixthButton is enabled only when this query for SigeplanID returns at least one row.
            ' OnFormLoad repeats the check afterwards and also requires that no end time was
            ' given, so its result is the one that holds after loading.
            Dim aArbeitsstättenbesichtigung As New DBDaten(AppGlobals.FDB)
            aArbeitsstättenbesichtigung.HoleDaten(ResourceStrings.LookupString(64748) & SigeplanID & ResourceStrings.LookupString(64562), True, False)
            If aArbeitsstättenbesichtigung.AnzahlZeilen > 0 Then
                SixthButton.Enabled = True
            Else
                SixthButton.Enabled = False
            End If


            ' The title is built from this query only when the form is not an MDI child.
            ' OnFormLoad sets its own title before calling obenlesen, so in that case this title
            ' replaces it.
            If Me.MdiParent Is Nothing Then
                Dim dbfbt As New DBDaten(AppGlobals.FDB)
                Dim ops As String = ResourceStrings.LookupString(64556) & PrintId & ResourceStrings.LookupString(64776) & SigeplanID & ResourceStrings.LookupString(64875)
                dbfbt.HoleDaten(ops, True, False)
                Me.Text = ResourceStrings.LookupString(64844) & dbfbt.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString & ResourceStrings.LookupString(29325) & dbfbt.Tabelle.Rows(0)(ResourceStrings.LookupString(58027)).ToString
            End If

            ' Opening with an end time sets AccessLevel to 1. OnFormLoad then turns most controls
            ' off, and Firmendatenladen will not enable SecondRadioButton.
            If endZeitpunkt <> Nothing Then
                AccessLevel = 1
            End If

        Catch ex As Exception
            ' Any failure, including a missing row 0, goes to clsJvErr.jvErr and the method
            ' returns normally, so callers carry on with partly filled fields.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Repaints the form background on each Paint event. Here e is the sender and g carries the
    ''' paint arguments; _backOffsetX and _backOffsetY are passed on to modShared.sbBckCol.
    ''' </summary>
    Private Sub PaintBackground(e As Object, g As PaintEventArgs) Handles Me.Paint
        modShared.sbBckCol(Me, g, _backOffsetX, _backOffsetY, 0, 1.0)
    End Sub

    ''' <summary>
    ''' Resets the grid to eight columns and a single header row, and sets captions, widths and
    ''' which columns can be edited. Row 0 and the three buttons share _defaultSpacing as their
    ''' height so they line up.
    ''' </summary>
    Private Sub ConfigureGrid()
        Try
            With DataGrid.Cols
                .Count = 8
                DataGrid.Cols(6).Caption = ResourceStrings.LookupString(58015)
                DataGrid.Cols(5).Caption = ResourceStrings.LookupString(65165)
                DataGrid.Cols(1).Caption = ResourceStrings.LookupString(58101)
                DataGrid.Cols(7).Caption = ResourceStrings.LookupString(58104)
                DataGrid.Cols(2).Caption = ResourceStrings.LookupString(10815)
                DataGrid.Cols(0).Caption = ResourceStrings.LookupString(58068)
                DataGrid.Cols(3).Caption = ResourceStrings.LookupString(65249)
                DataGrid.Cols(4).Caption = ResourceStrings.LookupString(58079)
                Dim hstil As CellStyle = DataGrid.Styles.Add(ResourceStrings.LookupString(58052))
                hstil.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                DataGrid.SetCellStyle(0, 0, ResourceStrings.LookupString(58060))
                DataGrid.Rows(0).Height = _defaultSpacing
                TenthButton.Height = _defaultSpacing
                Level2Button.Height = _defaultSpacing
                Level3Button.Height = _defaultSpacing
                DataGrid.Update()
                ' Setting Rows.Count to 1 keeps only the header row and drops any data rows;
                ' merged ranges are cleared with them. The Rows.Count checks in OnFormLoad count
                ' from this header-only baseline.
                DataGrid.Rows.Count = 1
                DataGrid.MergedRanges.Clear()
                DataGrid.Cols(0).Width = 85
                DataGrid.Cols(1).Width = 80
                DataGrid.Cols(2).Width = 50
                DataGrid.Cols(3).Width = 60
                DataGrid.Cols(4).Width = 65
                DataGrid.Cols(5).Width = 38
                DataGrid.Cols(6).Width = 75
                DataGrid.Cols(7).Width = 190
                ' These scaled widths replace the fixed widths set just above, so only these take
                ' effect. CInt rounds a .5 to the even number: with a UiScale of 1.5, column 5
                ' gets 43 × 1.5 = 64.5 → 64 and column 7 gets 285.
                DataGrid.Cols(0).Width = CInt(95 * DatabaseUpdater.UiScale)
                DataGrid.Cols(1).Width = CInt(100 * DatabaseUpdater.UiScale)
                DataGrid.Cols(2).Width = CInt(50 * DatabaseUpdater.UiScale)
                DataGrid.Cols(3).Width = CInt(90 * DatabaseUpdater.UiScale)
                DataGrid.Cols(4).Width = CInt(65 * DatabaseUpdater.UiScale)
                DataGrid.Cols(5).Width = CInt(43 * DatabaseUpdater.UiScale)
                DataGrid.Cols(6).Width = CInt(80 * DatabaseUpdater.UiScale)
                DataGrid.Cols(7).Width = CInt(190 * DatabaseUpdater.UiScale)
                ' Editing is switched on for the whole grid and then turned off column by column,
                ' so column 6 is the only one left editable.
                DataGrid.AllowEditing = True
                DataGrid.Cols(6).AllowEditing = True
                DataGrid.Cols(7).AllowEditing = False
                DataGrid.Cols(0).AllowEditing = False
                DataGrid.Cols(2).AllowEditing = False
                DataGrid.Cols(1).AllowEditing = False
                DataGrid.Cols(5).AllowEditing = False
                DataGrid.Cols(4).AllowEditing = False
                DataGrid.Cols(3).AllowEditing = False
            End With
            DataGrid.EndUpdate()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' The order of steps here matters. The dictionaries and _pathList must exist before
    ''' Firmendatenladen clears them. holeFdbModule must load _locationData and _queryData8 before
    ''' the second key loop reads them. ComboListText must be built before CreateCellStyles copies
    ''' it into a style. ConfigureGrid must reset the grid before obenlesen and Untenlesen run.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            NinthButton.Visible = DatabaseUpdater.SkipRegistryCheck
            ' Each button image is a square thumbnail of ThumbnailSize made from a resource
            ' bitmap, with a looked-up string stored in its Tag.
            ReportButton.Image = My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ReportButton.Image.Tag = ResourceStrings.LookupString(30587)
            ThirdButton.Image = My.Resources.vuq.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            ThirdButton.Image.Tag = ResourceStrings.LookupString(29796)
            FifthButton.Image = My.Resources.vuo.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            FifthButton.Image.Tag = ResourceStrings.LookupString(29815)
            SixthButton.Image = My.Resources.vup.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            SixthButton.Image.Tag = ResourceStrings.LookupString(29822)
            DokuButton.Image = My.Resources.vts.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
            DokuButton.Image.Tag = ResourceStrings.LookupString(30562)
            SecondDatePicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
            SecondDatePicker.Format = DateTimePickerFormat.Short
            ' FirstDatePicker uses a custom format so that it shows only the short time pattern.
            FirstDatePicker.Format = DateTimePickerFormat.Custom
            FirstDatePicker.CustomFormat = DatabaseUpdater.GetShortTimePattern()
            FifthRadioButton.Checked = True
            DataGrid.ShowCellLabels = False
            DataGrid.ShowButtons = CType(2, C1.Win.C1FlexGrid.ShowButtonsEnum)
            ItemIds = New Dictionary(Of String, Integer)
            ItemNames = New Dictionary(Of String, String)
            _pathList = New List(Of String)
            _accountData.HoleDaten(ResourceStrings.LookupString(57908), True, False)
            _codeData.HoleDaten(ResourceStrings.LookupString(57896), True, False)
            LocalRecords.HoleDaten(ResourceStrings.LookupString(57954), True, False)
            _bildData.HoleDaten(ResourceStrings.LookupString(58273), True, False)
            holeFdbModule()
            Me.Text = ResourceStrings.LookupString(58353)
            Dim keyString As String = ""
            ' ItemIds.Add throws on a repeated key, so a duplicate code value, or a later location
            ' key equal to one, ends loading in the Catch and skips everything after it.
            For Each rw As DataRow In _codeData.Tabelle.Rows
                keyString = rw(ResourceStrings.LookupString(11752)).ToString
                ItemIds.Add(rw(ResourceStrings.LookupString(11752)).ToString, CInt(rw(ResourceStrings.LookupString(227)).ToString))
            Next

            For Each rw As DataRow In _locationData.Tabelle.Rows
                ' For each location row, the matching _queryData8 row is found with a filter.
                ' rws(0) assumes at least one match, so a location without one throws. The key
                ' joins two fields of that row and one field of the location, with looked-up
                ' separators between them.
                Dim rws() As DataRow = _queryData8.Tabelle.Select(ResourceStrings.LookupString(58360) & rw(ResourceStrings.LookupString(58347)).ToString)
                keyString = rws(0)(ResourceStrings.LookupString(58321)).ToString & ResourceStrings.LookupString(29327) & rws(0)(ResourceStrings.LookupString(58310)).ToString & ResourceStrings.LookupString(58318) & rw(ResourceStrings.LookupString(58316)).ToString
                ItemIds.Add(keyString, CInt(rw(ResourceStrings.LookupString(58174)).ToString))
            Next

            FirstRadioButton.Checked = True
            ' ComboListText becomes the separator followed by each key in turn: keys A and B give
            ' separator, A, separator, B.
            ComboListText = ResourceStrings.LookupString(58150)
            For Each kwv As String In ItemIds.Keys
                If ComboListText = ResourceStrings.LookupString(58150) Then
                    ComboListText = ComboListText & kwv
                Else
                    ComboListText = ComboListText & ResourceStrings.LookupString(58150) & kwv
                End If
            Next
            CreateCellStyles()
            ConfigureGrid()
            obenlesen(Endedatum)
            Untenlesen()
            Firmendatenladen()
            ' FirstRadioButton is selected again after the loads, because Firmendatenladen can
            ' change the selection.
            FirstRadioButton.Checked = True
            ' Below AccessLevel 2, for example 1 after obenlesen got an end time,
            ' SetControlsEnabled is called with False on the form's controls. The two group boxes,
            ' three radio buttons and the report and document buttons are then switched back on.
            If AccessLevel < 2 Then
                AppGlobals.SetControlsEnabled(Me.Controls, False)
                FirstGroupBox.Enabled = True
                SecondGroupBox.Enabled = True
                FifthRadioButton.Enabled = True
                FourthRadioButton.Enabled = True
                ThirdRadioButton.Enabled = True
                ReportButton.Enabled = True
                DokuButton.Enabled = True
            End If

            Dim aArbeitsstättenbesichtigung As New DBDaten(AppGlobals.FDB)
            aArbeitsstättenbesichtigung.HoleDaten(ResourceStrings.LookupString(64748) & SigeplanID & ResourceStrings.LookupString(64562), True, False)

            ' And evaluates both sides. The button stays enabled only when no end date was given
            ' and the query returns rows for SigeplanID.
            If aArbeitsstättenbesichtigung.AnzahlZeilen > 0 And Endedatum = Nothing Then
                SixthButton.Enabled = True
            Else
                SixthButton.Enabled = False
            End If

            EighthButton.Enabled = False
            SeventhButton.Enabled = False

            LastClickCell = New Point
            LastClickCell.X = 0
            LastClickCell.Y = 0
            ' Rows.Count includes the header row, so a count below 2 means no data rows.
            ' SecondButton and ReportButton are then disabled, which overrides the earlier
            ' re-enabling of ReportButton.
            If DataGrid.Rows.Count < 2 Then SecondButton.Enabled = False

            IsLocked = False
            If DataGrid.Rows.Count > 1 Then
                ReportButton.Enabled = True
            Else
                ReportButton.Enabled = False
            End If

            ShowDocumentCount()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Loads the four module tables; RemoteRecords and DetailRecords use the same looked-up query.
    ''' Firmendatenladen calls this again, so the tables are reloaded each time the company data is
    ''' rebuilt.
    ''' </summary>
    Public Sub holeFdbModule()
        Dim gwr As Boolean = RemoteRecords.HoleDaten(ResourceStrings.LookupString(58148), True, False)
        _locationData.HoleDaten(ResourceStrings.LookupString(58118), True, False)
        _queryData8.HoleDaten(ResourceStrings.LookupString(58213), True, False)
        DetailRecords.HoleDaten(ResourceStrings.LookupString(58148), True, False)
    End Sub

    ''' <summary>
    ''' This handler is wired only to the five image buttons, so casting the sender to Button holds.
    ''' getBtnPic swaps the image with True on hover here and with False on leave in the handler
    ''' below.
    ''' </summary>
    Private Sub ActivateButtonImage(e As Object, g As EventArgs) Handles ReportButton.MouseHover, ThirdButton.MouseHover, FifthButton.MouseHover, SixthButton.MouseHover, DokuButton.MouseHover
        Dim btn As Button = CType(e, Button)

        btn.Image = modShared.btnPics.getBtnPic(btn.Image, True)
    End Sub

    Private Sub DeactivateButtonImage(e As Object, g As EventArgs) Handles ReportButton.MouseLeave, ThirdButton.MouseLeave, FifthButton.MouseLeave, SixthButton.MouseLeave, DokuButton.MouseLeave
        Dim btn As Button = CType(e, Button)

        btn.Image = modShared.btnPics.getBtnPic(btn.Image, False)
    End Sub

    ''' <summary>
    ''' Rebuilds ItemNames and _pathList from the _auxiliaryData rows for SigeplanID. Both
    ''' collections are cleared first, so repeated calls give a fresh result instead of piling up
    ''' entries. Each row is resolved against either the code and account tables or the location and
    ''' query tables. When SecondRadioButton is checked, the result also replaces the grid's combo
    ''' list.
    ''' </summary>
    Public Sub Firmendatenladen()
        Try
            Dim keyString As String = ""
            Dim loGeladen As Boolean = _auxiliaryData.HoleDaten(ResourceStrings.LookupString(58203) & SigeplanID, True, False)
            Dim fgrGeladen As Boolean = _positionData.HoleDaten(ResourceStrings.LookupString(57499), True, False)

            ItemNames.Clear()
            holeFdbModule()
            _pathList.Clear()
            For Each rw As DataRow In _auxiliaryData.Tabelle.Rows
                Dim idFmg As String = rw(ResourceStrings.LookupString(57599)).ToString
                Dim rwfg() As DataRow = _positionData.Tabelle.Select(ResourceStrings.LookupString(57593) & rw(ResourceStrings.LookupString(57568)).ToString)
                Dim firmenKey As String
                Dim rwbt() As DataRow
                Dim rwwr() As DataRow
                Dim idfir As String
                ' The numeric value in this column chooses the lookup tables: 99999 goes to
                ' _codeData and _accountData, and 100000 or more goes to _locationData and
                ' _queryData8. CInt throws on an empty or non-numeric value, and each (0) index
                ' throws when its Select finds nothing; both end in the Catch.
                If CInt(rw(ResourceStrings.LookupString(57578)).ToString) < 100000 Then
                    rwbt = _codeData.Tabelle.Select(ResourceStrings.LookupString(57556) & rw(ResourceStrings.LookupString(57578)).ToString)
                    rwwr = _accountData.Tabelle.Select(ResourceStrings.LookupString(57566) & rw(ResourceStrings.LookupString(57541)).ToString)
                    firmenKey = rwfg(0)(ResourceStrings.LookupString(9775)).ToString & ResourceStrings.LookupString(58318) & rwwr(0)(ResourceStrings.LookupString(9759)).ToString & ResourceStrings.LookupString(22237) & rwwr(0)(ResourceStrings.LookupString(57551)).ToString & ResourceStrings.LookupString(58318) & rwbt(0)(ResourceStrings.LookupString(11752)).ToString
                    idfir = rwbt(0)(ResourceStrings.LookupString(11752)).ToString

                Else
                    rwbt = _locationData.Tabelle.Select(ResourceStrings.LookupString(57544) & rw(ResourceStrings.LookupString(57578)).ToString)
                    rwwr = _queryData8.Tabelle.Select(ResourceStrings.LookupString(57405) & rw(ResourceStrings.LookupString(57541)).ToString)
                    firmenKey = rwfg(0)(ResourceStrings.LookupString(9775)).ToString & ResourceStrings.LookupString(58318) & rwwr(0)(ResourceStrings.LookupString(57376)).ToString & ResourceStrings.LookupString(22237) & rwwr(0)(ResourceStrings.LookupString(58310)).ToString & ResourceStrings.LookupString(58318) & rwbt(0)(ResourceStrings.LookupString(58316)).ToString
                    idfir = rwbt(0)(ResourceStrings.LookupString(58316)).ToString
                End If

                ' Only the first row for each firmenKey is kept; a later row with the same key is
                ' skipped, so its joined ids never reach ItemNames. idfir is added to _pathList
                ' only when it is not already there.
                If Not ItemNames.Keys.Contains(firmenKey) Then
                    'Firma nur hinzfügen, wenn sie in der Gefährdungsliste vorkommt

                    ItemNames.Add(firmenKey, rw(ResourceStrings.LookupString(57568)).ToString & ResourceStrings.LookupString(22790) & rw(ResourceStrings.LookupString(57541)).ToString & ResourceStrings.LookupString(22790) & rw(ResourceStrings.LookupString(57578)).ToString & ResourceStrings.LookupString(22790) & rw(ResourceStrings.LookupString(57365)).ToString)
                    If Not _pathList.Contains(idfir) Then
                        _pathList.Add(idfir)

                    End If

                End If
            Next


            Dim laengstefirma As String = ""
            ' SecondRadioButton is disabled when there are no keys, and it is enabled only at
            ' AccessLevel 2; at other levels its state stays as it was.
            If ItemNames.Count = 0 Then
                SecondRadioButton.Enabled = False
            Else
                If AccessLevel = 2 Then SecondRadioButton.Enabled = True
            End If
            If SecondRadioButton.Checked = True Then

                ' With no keys the user sees a message and FirstRadioButton is selected, but the
                ' combo list below is still rebuilt and holds only the separator.
                If ItemNames.Count = 0 Then
                    MsgBox(ResourceStrings.LookupString(57372), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    FirstRadioButton.Checked = True
                End If
                ComboListText = ResourceStrings.LookupString(58150)
                For Each kwv As String In ItemNames.Keys
                    If ComboListText = ResourceStrings.LookupString(58150) Then
                        ComboListText = ComboListText & kwv
                    Else
                        ComboListText = ComboListText & ResourceStrings.LookupString(58150) & kwv
                    End If
                Next


                ' The style keeps the string it was given in CreateCellStyles, and a later change
                ' to ComboListText does not reach it, so the new list has to be assigned here.
                Me.DataGrid.Styles(ResourceStrings.LookupString(65219)).ComboList = ComboListText
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Adds six named styles that share a white background, black text and modShared.gFntStd, and
    ''' differ in borders, alignment and margins. The first takes ComboListText as its drop-down
    ''' list. The second has borders in both directions and centred content. The third and fourth
    ''' have zero margins, ellipsis trimming, and text at left-top or right-top. The fifth and sixth
    ''' match the third but have no border, and the sixth also has a white border colour.
    ''' </summary>
    Private Sub CreateCellStyles()
        Try
            Dim cs As CellStyle
            cs = DataGrid.Styles.Add(ResourceStrings.LookupString(65219))

            With cs
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = modShared.gFntStd
                .Border.Style = CType(2, C1.Win.C1FlexGrid.BorderStyleEnum)
                .Border.Color = System.Drawing.Color.LightGray
                .WordWrap = True
                .DataType = GetType(String)
                .ComboList = ComboListText

                .Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal

                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.LeftCenter

            End With
            cs = DataGrid.Styles.Add(ResourceStrings.LookupString(65165))
            With cs
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = modShared.gFntStd
                .Border.Style = CType(2, C1.Win.C1FlexGrid.BorderStyleEnum)
                .Border.Color = System.Drawing.Color.LightGray
                .Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                .WordWrap = True
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                .DataType = GetType(String)
                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

            End With
            cs = DataGrid.Styles.Add(ResourceStrings.LookupString(65270))
            With cs
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = modShared.gFntStd
                .Border.Style = CType(2, C1.Win.C1FlexGrid.BorderStyleEnum)
                .Border.Color = System.Drawing.Color.LightGray
                .Margins.Left = 0
                .Margins.Right = 0
                .Margins.Top = 0
                .Margins.Bottom = 0
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
                .DataType = GetType(String)
                .WordWrap = True
                .Trimming = StringTrimming.EllipsisCharacter


                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            End With
            cs = DataGrid.Styles.Add(ResourceStrings.LookupString(65264))
            With cs
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = modShared.gFntStd
                .Border.Style = CType(2, C1.Win.C1FlexGrid.BorderStyleEnum)
                .Border.Color = System.Drawing.Color.LightGray
                .Margins.Left = 0
                .Margins.Right = 0
                .Margins.Top = 0
                .Margins.Bottom = 0
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop
                .DataType = GetType(String)
                .WordWrap = True
                .Trimming = StringTrimming.EllipsisCharacter
                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

            End With
            cs = DataGrid.Styles.Add(ResourceStrings.LookupString(57412))
            With cs
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = modShared.gFntStd
                .Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                .Border.Color = System.Drawing.Color.LightGray
                .Margins.Left = 0
                .Margins.Right = 0
                .Margins.Top = 0
                .Margins.Bottom = 0
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
                .DataType = GetType(String)
                .WordWrap = True
                .Trimming = StringTrimming.EllipsisCharacter
                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
            End With
            cs = DataGrid.Styles.Add(ResourceStrings.LookupString(65158))
            With cs
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = modShared.gFntStd
                .Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                .Border.Color = System.Drawing.Color.White
                .Margins.Left = 0
                .Margins.Right = 0
                .Margins.Top = 0
                .Margins.Bottom = 0
                .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop
                .DataType = GetType(String)
                .WordWrap = True
                .Trimming = StringTrimming.EllipsisCharacter
                .ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

            End With
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Class
