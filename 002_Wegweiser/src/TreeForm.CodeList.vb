' Handles the tree form's events: it removes a node's hazard links and re-derives the icons of
' that node and its two ancestors, adds or removes hazard rows from the checked list, and opens
' rich-text dialogs for the two text boxes. It also collects date periods from the picker rows,
' writes them back after the stored data is deleted, and sets up the form on load. The handlers
' share form state: _viewMode below 2 blocks every editing path, and _isHovering is set on
' mouse-down and read by the item-check handler. _periods is filled by the EditButton handler and
' consumed by the DeleteButton2 handler, which that collection step enables. _isDirty is raised
' whenever a dialog returns OK.
Imports lorreVel.ModFunk
Imports lorreVel
Imports csp = Wegweiser.clsSigePlanTools
Imports System.Runtime.InteropServices

Partial Public Class TreeForm
    Inherits Form

    Private Sub OnTreeNodeSelected(sender As Object, e As System.EventArgs) _
    Handles CancelButton2.Click
        Try

            ' A selected "def" node is a sub-area, so the work moves to its parent, whose tag
            ' carries the hazard id.
            Dim SgeTb As TreeNode = ClassTree.SelectedNode
            Select Case True
                Case String.Equals(SgeTb.Tag.ToString.Substring(0, 3), "def")
                    'Teilbereich in der SiGeDatei
                    SgeTb = SgeTb.Parent
            End Select

            Dim iSgpUrsprungbyDok As Integer
            Dim iUrsprungtypNr As Integer
            Dim iUnterOrgNr As Integer

            Dim id As String
            Dim iPos As Integer
            Dim iGefaehrindex As Integer
            ' The tag is a three-character prefix, then the id, then "§". For a tag like
            ' "abc42§x", iPos is 5 and Substring(3, 2) yields "42".
            iPos = SgeTb.Tag.ToString.IndexOf("§")
            id = SgeTb.Tag.ToString.Substring(3, iPos - 3)
            iGefaehrindex = CType(SgeTb.Tag.ToString.Substring(3, iPos - 3), Integer)
            Dim Dat As New DBDaten(AppGlobals.FDB)
            ' Reads the hazard row for its sub-organisation, origin and origin-type numbers.
            ' Rows(0) assumes the id exists; if it does not, the exception goes to the catch
            ' below.
            Dat.HoleDaten("SELECT * FROM tblGefaehrdung WHERE tblGefaehrdung.id = " & iGefaehrindex.ToString, True, False)
            iUnterOrgNr = CType(Dat.Tabelle.Rows(0)("UOrgNr").ToString, Integer)
            iSgpUrsprungbyDok = CType(Dat.Tabelle.Rows(0)("tblSgpUrsprung_ID").ToString, Integer)
            iUrsprungtypNr = CType(Dat.Tabelle.Rows(0)("tblUrsprungtyp_ID").ToString, Integer)
            ' Removes every assignment of this hazard before the icons are recomputed, so the
            ' Hakensetzen checks below see the state after the deletion.
            Dat.pfcSqlCmd(
                "DELETE FROM tblSGE_Gefaehrdung WHERE SF = " & CType(iGefaehrindex, String), False)
            ' Child sub-area nodes go back to the plain "doku" icon because their links were just
            ' removed.
            For Each tbTei As TreeNode In SgeTb.Nodes
                tbTei.ImageKey = "doku"
                tbTei.SelectedImageKey = "doku"
            Next
            Dim Knoten = SgeTb

            ' Hakensetzen is asked level by level: "Dok" for this node, "Grp" for its parent, and
            ' "Ger" for the grandparent. Its Boolean result picks the icon pair for each level.
            ' The node must therefore sit at depth two or more, or Parent becomes Nothing.
            If csp.Hakensetzen _
                (iSgpUrsprungbyDok, "Dok", iUrsprungtypNr, SgpId, iUnterOrgNr) Then

                Knoten.ImageKey = "Kopf"
                Knoten.SelectedImageKey = "lang"
            Else
                Knoten.ImageKey = "sge"
                Knoten.SelectedImageKey = "sge1"
                ' Only this level resets the tag, to "000", when no check remains. Later tag
                ' parsing then reads id 0.
                Knoten.Tag = "000"
            End If

            Knoten = Knoten.Parent
            If csp.Hakensetzen _
                (iSgpUrsprungbyDok, "Grp", iUnterOrgNr, SgpId, 0) Then

                Knoten.ImageKey =
                    "GefaehrdungsBaum"
                Knoten.SelectedImageKey =
                    "GefaehrdungsBaum"
            Else
                Knoten.ImageKey = "dfkaManu"
                Knoten.SelectedImageKey = "dfkaManu"
            End If
            Knoten = Knoten.Parent

            If csp.Hakensetzen _
                (iSgpUrsprungbyDok, "Ger", iSgpUrsprungbyDok, SgpId, 0) Then

                Knoten.ImageKey = "Dokumentation"
                Knoten.SelectedImageKey = "Dokus"
            Else
                Knoten.ImageKey = "Doku"
                Knoten.SelectedImageKey = "DokuOp"
            End If
            ' Flags the MDI parent, which must be a frmSgpClsStart or the cast throws, that data
            ' changed. The button pair is then locked and the cancel button hidden until something
            ' re-enables them.
            CType(MdiParent, frmSgpClsStart).bGanzanders = True
            ConfirmButton2.Enabled = False
            ConfirmButton2.Text = ResourceStrings.LookupString(133545)
            HelpToolTip.SetToolTip(ConfirmButton2, ResourceStrings.LookupString(133545))
            CancelButton2.Enabled = False

            CancelButton2.Visible = False

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub

    Private Sub UpdateViewOptions(ByVal sender As Object, e As System.EventArgs) _
    Handles FirstRadioButton.CheckedChanged
        ' ConfirmButton can be active only with the first option chosen, a non-empty tree and
        ' _viewMode exactly 2. The highlight colours swap between the two radio buttons.
        Select Case FirstRadioButton.Checked
            Case True

                If ClassTree.Nodes.Count > 0 And _viewMode = 2 Then
                    ConfirmButton.Enabled = True
                Else
                    ConfirmButton.Enabled = False
                End If
                FirstRadioButton.ForeColor = Color.Black
                SecondRadioButton.ForeColor = Color.Blue
            Case False
                ConfirmButton.Enabled = False
                FirstRadioButton.ForeColor = Color.Blue
                SecondRadioButton.ForeColor = Color.Black
        End Select
    End Sub

    Private Sub OnEditFieldValueClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
    Handles NotesTextBox.MouseDoubleClick, NotesTextBox.MouseClick
        EditFieldValue()

    End Sub


    ''' <summary>
    ''' Returns the smallest ID among tblOrg rows with Tiefe 0, or -1 when no row comes back or any
    ''' step fails. DirectCast requires the value to arrive boxed as Integer.
    ''' </summary>
    Private Function GetOrganizationNumber() As Integer
        Try

            GetOrganizationNumber = -1
            Dim strSql As String = "SELECT MIN(ID) AS ID FROM tblOrg WHERE Tiefe=0"
            Dim Dat As New DBDaten(AppGlobals.FDB)
            Dim bok As Boolean = Dat.HoleDaten(strSql, True, False)
            If Dat.AnzahlZeilen > 0 Then GetOrganizationNumber = DirectCast(Dat.Tabelle.Rows(0)(0), Integer)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
            GetOrganizationNumber = -1
        End Try

    End Function

    Private Sub EditFieldValue()
        Try

            ' Prepares the value dialog with the organisation number, the two responsibility flags
            ' and a length limit, and shows it modally. Only OK copies the edited RTF back and
            ' marks the form dirty.
            Dim Dialog As New frmSigeDirFeldwert
            With Dialog
                .Text = "FLÄCHENVERTEILUNG – Sicherheit und Gesundheitsschutz auf Baustellen"
                .elternForm = frmSigeDirFeldwert.Elternformular.KonkretisierenNachweis
                .Dokuspalte = frmSigeDirFeldwert.Spaltennamen.Flächenverteilung

                .begPro = False

                .UOrgNr = GetOrganizationNumber()
                .mitarbZustaendigChecked = _employeeResponsibleChecked
                .nachuntZustaendigChecked = _followUpResponsibleChecked
                Dim dat = New DBDaten(AppGlobals.FDB)
                ' The join on SgpId is read only for its schema: the ZusatzText column's
                ' MaxLength, minus one, becomes the dialog's limit.
                dat.HoleDaten(
                    "SELECT * FROM tblSGE_Tbereich INNER JOIN tblGefaehrdung ON tblGefaehrdung.id = tblSGE_Tbereich.idGefaehrdung WHERE tblSGE_Tbereich.SF = " &
                    SgpId, True, False)
                Dim iMaxzeichen As Integer = dat.Tabelle.Columns("ZusatzText").MaxLength
                .dbFeldlaenge = iMaxzeichen - 1
                If NotesTextBox.Rtf.Length < 1 Then
                    .RtfAktuell.Rtf = ""
                Else
                    ' Content that starts with the RTF header is loaded as RTF. Anything else is
                    ' loaded as plain text so it is not parsed as markup.
                    If NotesTextBox.Rtf.ToString.StartsWith("{\rtf") Then
                        .RtfAktuell.Rtf = NotesTextBox.Rtf.ToString
                    Else
                        .RtfAktuell.Text = NotesTextBox.Rtf.ToString
                    End If
                End If

                Select Case .ShowDialog
                    Case Windows.Forms.DialogResult.OK
                        NotesTextBox.Rtf = .RtfAktuell.Rtf
                        _isDirty = True

                End Select
            End With

            ' The flags are read back whatever the dialog result, and before Dispose, so a change
            ' made and then cancelled is kept too.
            _employeeResponsibleChecked = Dialog.mitarbZustaendigChecked
            _followUpResponsibleChecked = Dialog.nachuntZustaendigChecked
            Dialog.Dispose()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub

    Private Sub OnCodeItemChecking(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) _
    Handles ItemsCheckedList.ItemCheck
        Try

            ' Outside edit mode, any check change is undone by restoring the current value.
            If _viewMode < 2 Then
                e.NewValue = e.CurrentValue
                Exit Sub
            End If
            '2 Aktionen zur interaktiven Gefährdungsbeurteilung, in Abhängigkeit von aktueller Selectrow----
            If _isGewerkSelected Then
                Select Case True
                    ' _isHovering is set by OnCodeListMouseDown when the click hits the checkbox
                    ' strip. That click opens the rule dialog instead, so the check state is left
                    ' unchanged.
                    Case _isHovering
                        e.NewValue = e.CurrentValue
                    Case Else
                        Dim irow As Integer = ItemsCheckedList.SelectedIndex
                        Dim chkState As Boolean
                        If irow < 0 Or irow >= ItemsCheckedList.Items.Count Then
                            Exit Sub
                        Else
                            If e.NewValue = CheckState.Checked Then
                                chkState = True
                            Else
                                chkState = False
                            End If

                            Dim LstBoxItem As AppGlobals.ComboItem = CType(ItemsCheckedList.Items(irow), AppGlobals.ComboItem)
                            Dim Knoten As TreeNode
                            ' A yellow TreeLabel means the selected node is a sub-area, so its
                            ' parent supplies the SF number. Mid(..., 4) drops the three-character
                            ' prefix.
                            If TreeLabel.BackColor = Color.Yellow Then
                                Knoten = ClassTree.SelectedNode.Parent
                            Else
                                Knoten = ClassTree.SelectedNode
                            End If

                            Dim iSgpurspringTbage As Integer = CType(Mid(Knoten.Tag.ToString, 4), Integer)
                            Dim iSgpUrsprungByDok As Integer = CType(LstBoxItem.Value.ToString, Integer)
                            Dim Dat As New DBDaten(AppGlobals.FDB)
                            ' Checking appends an SF/idGefaehrdung pair to tblSGE_Gefaehrdung.
                            ' Unchecking deletes the first matching row, and if none exists the
                            ' exception ends in the catch.
                            If chkState Then
                                Dat.HoleDaten("SELECT * FROM tblSGE_Gefaehrdung", True, False)
                                Dim neueZeile As DataRow = Dat.Tabelle.NewRow
                                neueZeile("SF") = iSgpurspringTbage
                                neueZeile("idGefaehrdung") = iSgpUrsprungByDok
                                Dat.Tabelle.Rows.Add(neueZeile)
                                Dat.Speichern("", Nothing)
                            Else
                                'Unterscheidung in den Items bei Gefährdung Grp und Dok, liegt in Cell2
                                If LstBoxItem.DisplayText.ToUpper.Contains("GEFAEHRDUNG") Then
                                    ' Cancelling the confirmation forces the item back to Checked,
                                    ' so the list and the database stay in step.
                                    If MsgBox("Die vorhandene Gefährdung wird gelöscht." & vbCrLf & vbCrLf &
                                              "Möchten Sie fortfahren? " & vbCrLf & vbCrLf, MsgBoxStyle.OkCancel,
                                              ResourceStrings.LookupString(29299)) = MsgBoxResult.Cancel Then
                                        e.NewValue = CheckState.Checked
                                        Exit Sub
                                    End If
                                End If

                                Dat.HoleDaten(
                                    "SELECT * FROM tblSGE_Gefaehrdung WHERE SF = " & iSgpurspringTbage.ToString &
                                    " AND idGefaehrdung = " & iSgpUrsprungByDok.ToString, True, False)
                                Dat.Tabelle.Rows(0).Delete()
                                Dat.Speichern("", Nothing)
                            End If
                        End If

                End Select
            Else

                Exit Sub
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub

    Private Sub OnCodeListKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
    Handles ItemsCheckedList.KeyDown
        ' Enter on a selected item opens the rule view for the integer stored in the item's Value.
        ' With nothing selected it does nothing.
        Select Case e.KeyCode = Keys.Enter
            Case True
                Select Case ItemsCheckedList.SelectedItems.Count = 0
                    Case True
                        Exit Sub
                    Case False
                        Dim lstItem As AppGlobals.ComboItem = CType(ItemsCheckedList.SelectedItem, AppGlobals.ComboItem)

                        Dim Ursprungdok As Integer = CType(lstItem.Value.ToString, Integer)
                        clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, Ursprungdok)
                End Select
        End Select
    End Sub


    Private Sub OnCodeListMouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
    Handles ItemsCheckedList.MouseDown
        ' A press counts as hovering only within the left 15 pixels and above the last item's
        ' bottom edge. Because of precedence that bound is (height × count) − 1: with 16-pixel
        ' rows and 3 items it is 47, so Y = 48 falls outside.
        Dim Zeilenhoehe As Integer = ItemsCheckedList.GetItemHeight(0)
        Dim cp = ItemsCheckedList.PointToClient(MousePosition)
        Select Case cp.X > 15 Or cp.Y > Zeilenhoehe * ItemsCheckedList.Items.Count - 1
            Case True
                _isHovering = False
            Case False
                _isHovering = True
                If ItemsCheckedList.Items.Count > 0 And ItemsCheckedList.SelectedIndex > -1 Then
                    Dim x As AppGlobals.ComboItem = CType(ItemsCheckedList.SelectedItem, AppGlobals.ComboItem)
                    clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CType(x.Value.ToString, Integer))
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Sehr kompliziert, um Tooltips unmittelbar umschalten zu können.
    ''' </summary>

    Private Sub OnCodeListMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
    Handles ItemsCheckedList.MouseMove
        ' The static index survives between calls, so the tooltip is replaced only when the
        ' pointer enters another row, not on every move.
        Static _lastHoverIndex As Integer = -1
        Try
            If ItemsCheckedList.Items.Count = 0 Then Exit Sub

            ' Row under the pointer: with ItemHeight 16, e.Y 40 and TopIndex 2, this gives 40 \ 16
            ' + 2 = 4. An index past the last item clears the tooltip.
            Dim iItem As Integer = e.Y \ ItemsCheckedList.ItemHeight + ItemsCheckedList.TopIndex
            Select Case iItem = _lastHoverIndex

                Case True
                    'tue nichts
                Case False
                    If iItem >= 0 And iItem < ItemsCheckedList.Items.Count Then
                        Dim TipText As String = ItemsCheckedList.Items(iItem).ToString
                        HelpToolTip.SetToolTip(ItemsCheckedList, TipText)
                    Else
                        HelpToolTip.SetToolTip(ItemsCheckedList, "")
                    End If
                    _lastHoverIndex = iItem
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try

    End Sub

    Private Sub OnEditCoordinatesClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
    Handles RemarksTextBox.MouseDoubleClick, RemarksTextBox.MouseClick
        EditFieldCoordinates()
    End Sub

    Private Sub EditFieldCoordinates()
        Try

            ' Shares the pattern of EditFieldValue: the coordinates dialog is loaded with the
            ' RemarksTextBox content as RTF or as text, and only an OK result writes back and sets
            ' _isDirty.
            Dim Pdf = New frmSigeDirFldKoo
            With Pdf
                .Sigeneu = True
                .Text = "GEFÄHRDUNGSSTRUKTUR – Sicherheit und Gesundheitsschutz auf Baustellen"
                Select Case True
                    Case NotesTextBox.Rtf.Length < 1
                        .TextEditor.Rtf = ""
                    Case Else
                        If NotesTextBox.Rtf.ToString.StartsWith("{\rtf") Then
                            .TextEditor.Rtf = RemarksTextBox.Rtf.ToString
                        Else
                            .TextEditor.Text = RemarksTextBox.Rtf.ToString
                        End If

                End Select
                Select Case Pdf.ShowDialog
                    Case Windows.Forms.DialogResult.OK
                        RemarksTextBox.Rtf = Pdf.TextEditor.Rtf
                        _isDirty = True
                End Select
            End With
            Pdf.Dispose()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub


    Public Sub Rechtsaendern()
        ' With no selection, the first root node is chosen. An empty tree leaves the selection
        ' Nothing and the method returns without calling KnotenClick.
        If ClassTree.SelectedNode Is Nothing Then
            If ClassTree.Nodes.Count > 0 Then ClassTree.SelectedNode = ClassTree.Nodes(0)
            If ClassTree.SelectedNode Is Nothing Then Exit Sub
        End If
        KnotenClick(ClassTree.SelectedNode)

    End Sub


    Private Sub OnHelpKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 opens the help PDF at the named destination matching the form's Name.
            lorreVel.Hilfe.pdfNamedDest(Name, "")
        End If
    End Sub


    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TitleLabel.ForeColor = AppGlobals.ButtonColor
        TitleLabel.Font = lorreVel.modShared.gFntTtl2

        'Einrichten der Schaltflächen
        'Zukünftig größere Fenster mit (17 statt 15 pix
        Dim iPix As Integer = CType(17 * DatabaseUpdater.UiScale, Integer)

        SaveButton.Image =
            My.Resources.vui.GetThumbnailImage(iPix, iPix, AppGlobals.ThumbnailCallback, IntPtr.Zero)

        BrowseButton.Image =
            My.Resources.vul.GetThumbnailImage(iPix, iPix, AppGlobals.ThumbnailCallback, IntPtr.Zero)

        DeleteButton.Image =
            My.Resources.vtt.GetThumbnailImage(iPix, iPix, AppGlobals.ThumbnailCallback, IntPtr.Zero)

        HoverButton.Image =
            My.Resources.vtr.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        ' The Tag is attached to the image that OnButtonEnter and OnButtonLeave later hand to
        ' getBtnPic when swapping pictures.
        HoverButton.Image.Tag = "SDH"

        HoverActionButton.Image =
            My.Resources.vuq.GetThumbnailImage(DatabaseUpdater.ThumbnailSize, DatabaseUpdater.ThumbnailSize, AppGlobals.ThumbnailCallback, IntPtr.Zero)
        HoverActionButton.Image.Tag = "Doku"

        DateSelector.Font = gFntStd

        ' Keeps the main-menu rows flagged Folgende_Daten_ergänzen in a form-level table from the
        ' secondary connection before RefreshDokumentButton runs.
        _cachedData = New DBDaten(AppGlobals.SecondaryConnection)
        _cachedData.HoleDaten("SELECT * FROM tblSDH_HauptmenueAuswahl WHERE Folgende_Daten_ergänzen = true",
                      True, False)
        RefreshDokumentButton()


    End Sub

    Private Sub OnButtonEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles HoverActionButton.MouseHover, HoverButton.MouseHover, ExtraHoverButton.MouseHover
        With CType(sender, Button)
            ' Swaps in the highlighted image on hover. OnButtonLeave passes False to restore it.
            .Image = lorreVel.modShared.btnPics.getBtnPic(.Image, True)
        End With
    End Sub

    Private Sub OnButtonLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles HoverActionButton.MouseLeave, HoverButton.MouseLeave, ExtraHoverButton.MouseLeave
        With CType(sender, Button)
            .Image = lorreVel.modShared.btnPics.getBtnPic(.Image, False)
        End With
    End Sub

    Private Sub OnEditCoordinatesKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles RemarksTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            EditFieldCoordinates()
        End If
    End Sub

    Private Sub OnEditValueKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles NotesTextBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            EditFieldValue()
        End If
    End Sub

    Private Sub OnKeyPressSuppressBeep(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles ClassTree.KeyPress
        ' Marks Enter as handled so the tree does not treat the key press itself.
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
        End If
    End Sub

    Private Sub CollectPeriods(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles EditButton.Click
        Try
            Dim Zeitraum As DateRange
            If _viewMode < 2 Then Exit Sub
            ' Collects only when the first row has at least one picker in Short format, which is
            ' how a filled date is shown. A Custom-format picker counts as empty and is stored as
            ' Date.MinValue.
            If DateRows(0).StartPicker.Format = DateTimePickerFormat.Short Or DateRows(0).EndPicker.Format = DateTimePickerFormat.Short Then
                _periods.Clear()
                ' The last row is not collected. With RowCount 4, rows 0 to 2 go into _periods.
                For i As Integer = 0 To RowCount - 2
                    Zeitraum = New DateRange
                    If DateRows(i).StartPicker.Format = DateTimePickerFormat.Custom Then
                        Zeitraum.Start = Date.MinValue
                    Else
                        Zeitraum.Start = DateRows(i).StartPicker.Value
                    End If
                    If DateRows(i).EndPicker.Format = DateTimePickerFormat.Custom Then
                        Zeitraum.Ende = Date.MinValue
                    Else
                        Zeitraum.Ende = DateRows(i).EndPicker.Value
                    End If
                    _periods.Add(Zeitraum)
                Next
                ' Enables the apply button only now, so ApplyNodeAssignment works on periods
                ' collected by this handler.
                DeleteButton2.Enabled = True
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub

    Private Sub ApplyNodeAssignment(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles DeleteButton2.Click
        Dim sgpNr As Integer
        Dim gewerkNr As Integer
        Dim unterNr As Integer
        Try
            ' Applying requires EditButton to be enabled and edit mode. With more than one row the
            ' user must answer Yes; exactly two rows and more than two rows get different
            ' messages.
            If Not EditButton.Enabled Then
                MsgBox(ResourceStrings.LookupString(190248), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            If _viewMode < 2 Then Exit Sub
            If DateRows.Count > 1 Then
                Dim Meldung As String
                If DateRows.Count = 2 Then
                    Meldung = ResourceStrings.LookupString(189620)
                Else
                    Meldung = ResourceStrings.LookupString(189690)
                End If
                If MsgBox(Meldung, MsgBoxStyle.YesNo, ResourceStrings.LookupString(86241)) <> MsgBoxResult.Yes Then Exit Sub
            End If

            Dim Knoten As TreeNode = ClassTree.SelectedNode
            Dim istPrefixKnoten As Boolean
            ' The tag prefix, compared with a resource string, decides between the two branches:
            ' the stored data is deleted either by the SGP number or by the node number from the
            ' tag.
            If Knoten.Tag.ToString.Substring(0, 3) = ResourceStrings.LookupString(37564) Then
                istPrefixKnoten = True
                sgpNr = Integer.Parse(Knoten.Tag.ToString.Substring(3))
            Else
                istPrefixKnoten = False
            End If
            ' IsReadOnly stays True while rows are rebuilt and is reset after the Try block, so it
            ' clears even when an error is caught.
            IsReadOnly = True
            If istPrefixKnoten Then
                Dim Dat As New DBDaten(AppGlobals.FDB)
                ' The resource text is the start of a command, and the number is appended before
                ' it runs.
                Dat.pfcSqlCmd(ResourceStrings.LookupString(189487) & sgpNr.ToString, False)
                ClearDateRows()
                LoadDateRows(sgpNr, -1)
                Dim Beginn As Date
                ' Each collected period is written into row i, with its pickers switched to the
                ' short date pattern, and saved under the 1-based index i + 1. CreateDateRow then
                ' appends a row so the next iteration has one to fill.
                For i As Integer = 0 To _periods.Count - 1
                    If DateRows(i).StartPicker.Format = DateTimePickerFormat.Custom Then
                        DateRows(i).StartPicker.Format = DateTimePickerFormat.Short
                        DateRows(i).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    End If
                    Beginn = _periods(i).Start
                    DateRows(i).StartPicker.Value = Beginn
                    SaveSelectedPeriod(i + 1)
                    If DateRows(i).EndPicker.Format = DateTimePickerFormat.Custom Then
                        DateRows(i).EndPicker.Format = DateTimePickerFormat.Short
                        DateRows(i).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    End If
                    DateRows(i).EndPicker.Value = _periods(i).Ende
                    SaveSelectedFullPeriod(i + 1)
                    If _viewMode = 2 Then DateRows(i).ActionButton.Enabled = True
                    CreateDateRow()
                Next
            Else
                Dim knotenNr As Integer = Integer.Parse(Knoten.Tag.ToString.Substring(3))
                Dat2Loeschen(knotenNr)
                ClearDateRows()
                Dim GewerkKnoten As TreeNode
                ' As in the item-check handler, a "def" node is a sub-area and its parent supplies
                ' the numbers for ReloadDateRows.
                If ClassTree.SelectedNode.Tag.ToString.Contains("def") Then
                    GewerkKnoten = ClassTree.SelectedNode.Parent
                Else
                    GewerkKnoten = ClassTree.SelectedNode
                End If
                ParseNodeTag(gewerkNr, unterNr, GewerkKnoten)
                ReloadDateRows(gewerkNr, -1)
                For i As Integer = 0 To _periods.Count - 1
                    DateRows(i).StartPicker.Format = DateTimePickerFormat.Short
                    DateRows(i).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    DateRows(i).StartPicker.Value = _periods(i).Start
                    SaveRightPeriod(i + 1)
                    DateRows(i).EndPicker.Format = DateTimePickerFormat.Short
                    DateRows(i).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                    DateRows(i).EndPicker.Value = _periods(i).Ende
                    SaveFullPeriod(i + 1)
                    If _viewMode = 2 Then DateRows(i).ActionButton.Enabled = True
                    CreateDateRow()
                Next
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
        IsReadOnly = False
    End Sub

    ''' <summary>
    ''' Runs a resource-supplied command prefix with the node number appended, without reading any
    ''' result.
    ''' </summary>
    Private Sub Dat2Loeschen(ByVal knotenNr As Integer)
        Dim Dat As New DBDaten(AppGlobals.FDB)
        Dat.pfcSqlCmd(ResourceStrings.LookupString(189556) & knotenNr.ToString, False)
    End Sub

    Private Sub OnNodeAction(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles TakeOverButton.Click
        Try
            If _viewMode < 2 Then Exit Sub
            ' A node whose Name equals the looked-up resource string is refused with an
            ' information message.
            If ClassTree.SelectedNode.Name = ResourceStrings.LookupString(133664) Then
                MsgBox(ResourceStrings.LookupString(189531), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Exit Sub
            End If

            Dim sgpUrsprungordokNr As Integer = 0

            Dim Knoten As TreeNode = ClassTree.SelectedNode
            ' Climbs to the root node. The root's tag, minus its three-character prefix, gives the
            ' number used below, and 0 means there is nothing to take over.
            While Knoten.Level <> 0
                Knoten = Knoten.Parent
            End While
            If Knoten Is Nothing Then Exit Sub

            Dim sgpUrsprungordok As String = Knoten.Tag.ToString
            sgpUrsprungordokNr = CType(Mid(sgpUrsprungordok, 4), Integer)
            If sgpUrsprungordokNr = 0 Then Exit Sub
            ' A root selection takes over times for the whole root, while a deeper selection uses
            ' the node-specific routine. Both pass the root's number.
            If ClassTree.SelectedNode.Level > 0 Then
                TakeOverTimesForNode(sgpUrsprungordokNr)
            Else
                TakeOverTimes(sgpUrsprungordokNr)
            End If
            CType(MdiParent, frmSgpClsStart).bGanzanders = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "")
        End Try
    End Sub

End Class
