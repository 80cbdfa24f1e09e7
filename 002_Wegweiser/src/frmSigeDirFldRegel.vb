' A dialog that lists the rule texts linked to one record (KoID) and lets the user add or remove
' such links. The caller sets KoID and bBaustein before showing it, and Load fills RuleList
' through fillLstWerte. Entering or opening AllCombo refills it with a query that embeds the ids
' already in RuleList. Closing the drop-down stores the picked entry through RgwSave, while
' mbForm_Layer blocks saving during a refill. The Delete button and the Delete key both go through
' RgwDel, but only when an item is selected and more than one remains; clicks on RuleList open the
' selected rule.
Imports lorreVel

Public Class frmSigeDirFldRegel

    ' ------------------------------------------------------------------------
    ' Ein TextField für Direktvergabe auswählen.
    ' ------------------------------------------------------------------------

    ' Mit aufrufraum Regelwerkname / -Id übernehmen
    Public KoID As Integer
    ''' <summary>
    ''' Selects the mode. It sets the title, which status flag fillLstWerte keeps, the sorted or
    ''' unsorted candidate list, the help topic and the text of the delete refusal.
    ''' </summary>
    Public bBaustein As Boolean

    ' set Schatten
    Private mldSchatten As Integer = CInt(2 * DatabaseUpdater.UiScale)
    ''' <summary>
    ''' Field initializers run before the constructor body, so this uses the form width from before
    ''' InitializeComponent applies the designer size; it is not updated on resize.
    ''' </summary>
    Private mlSchattenPos As Integer = CInt(Me.Width / 3)

    ''' <summary>
    ''' True while AllCombo is being refilled; ComboAlle_dropDownClosed saves only when it is False.
    ''' </summary>
    Private mbForm_Layer As Boolean = True

    ' ------------------------------------------------------------------------
    ' Formular-Initialisierung
    ' ------------------------------------------------------------------------

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ' ------------------------------------------------------------------------
    ' OneTimeTask                                                   12-04-08
    ' Voreinstellungen                                              12-04-08
    ' ------------------------------------------------------------------------
    Private Sub frmSigeDregelAuswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Lets the form's KeyUp handler see F1 even while a child control has focus.
        KeyPreview = True

        ' Esc and Enter both map to CloseButton; comboAlle_enter clears AcceptButton so Enter
        ' inside the combo doesn't close the dialog, and comboAlle_leave restores it.
        CancelButton = CloseButton
        AcceptButton = CloseButton

        Me.Icon = My.Resources.vzk

        If bBaustein = True Then
            Me.Text = "Regelwerk-Baustein-Schutzbedarf"
        Else
            Me.Text = "Regelwerk-Gefährdung-Schutzbedarf"
        End If

        ' Square thumbnail with ThumbnailSize as side length; the hover handlers later pass this
        ' image, with its Tag, to getBtnPic.
        CloseButton.Image = My.Resources.vuq.GetThumbnailImage(CInt(DatabaseUpdater.ThumbnailSize), CInt(DatabaseUpdater.ThumbnailSize), AppGlobals.ThumbnailCallback, IntPtr.Zero)
        CloseButton.Image.Tag = strDelBitmap

        ' Liste füllen
        fillLstWerte(Me.KoID, Me.bBaustein)

        ' List height follows the form height, e.g. a 510-pixel form gives CInt(300) = 300.
        RuleList.Height = CInt(Me.Height / 1.7)

    End Sub

    ' ------------------------------------------------------------------------
    ' Button-Marker Maus-Hover und leaving (Rand Blau)
    ' ------------------------------------------------------------------------

    ' ------------------------------------------------------------------------
    ' MouseHover...
    ' ------------------------------------------------------------------------
    Private Sub btnMarker_on(sender As System.Object, e As System.EventArgs) Handles CloseButton.MouseHover

        ' Swaps in the highlighted version of the current image; btnMarker_off does the reverse
        ' with False.
        Dim btnArt = CType(sender, System.Windows.Forms.Button)
        btnArt.Image = modShared.btnPics.getBtnPic(btnArt.Image, True)

    End Sub

    ' ------------------------------------------------------------------------
    ' MouseLeave...
    ' ------------------------------------------------------------------------
    Private Sub btnMarker_off(sender As System.Object, e As System.EventArgs) Handles CloseButton.MouseLeave

        Dim btnArt = CType(sender, System.Windows.Forms.Button)
        btnArt.Image = modShared.btnPics.getBtnPic(btnArt.Image, False)

    End Sub

    ' ------------------------------------------------------------------------
    ' Hintergrundfarbe + Schatten malen...
    ' ------------------------------------------------------------------------
    Private Sub frmSachnumSuche_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Background and shadow drawing is left to sbBckCol, using the scaled shadow width and
        ' position from the fields.
        modShared.sbBckCol(Me, e, mldSchatten, mlSchattenPos, 0, 0)
    End Sub

    ' ------------------------------------------------------------------------
    ' Dialog schliessen
    ' ------------------------------------------------------------------------
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' On a modal form, setting DialogResult already closes it; Close also covers a modeless
        ' show.
        DialogResult = mintAnswer.Cancel
        Me.Close()
    End Sub

    ' ------------------------------------------------------------------------
    ' Listbox mit den entspr. Einträgen füllen
    ' ------------------------------------------------------------------------
    Private Sub fillLstWerte(nKoId As Integer, bBaustein As Boolean)

        ' Any failure is reported through jvErr, and RuleList keeps whatever rows were added up to
        ' that point.
        Try
            Dim dbDat = New DBDaten(AppGlobals.FDB)
            Dim dbValDat = New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbname = New DBDaten(AppGlobals.SecondaryConnection)
            Dim strName As String = ""
            Dim strTyp As String = ""
            Dim data = -1

            ' The resource query text is completed with the record id, and each returned row
            ' carries a rule id in cmcRgwID.
            dbDat.HoleDaten(ResourceStrings.LookupString(34965) & CStr(nKoId), True, False)

            For Each drw As DataRow In dbDat.Tabelle.Rows
                Dim typ = ""
                Dim stat As Boolean = False
                Dim bSystem As Boolean = False
                ' Fills typ, stat and bSystem for this rule id through its arguments, which are
                ' read right after.
                clsIpv.HoleRgwTextStatusTyp(AppGlobals.SecondaryConnection, Integer.Parse(drw(cmcRgwID).ToString), typ, stat, bSystem, True, False)

                ' Block mode keeps rows with stat True; the other mode keeps stat False. System
                ' rules get clers before their display text, while the value stays the plain id.
                ' E.g. stat True and bSystem True in block mode give display clers & typ.
                If bBaustein = True Then
                    If stat = True Then
                        If bSystem = False Then
                            RuleList.Items.Add(New AppGlobals.ComboItem(drw(cmcRgwID).ToString, typ))
                        Else
                            RuleList.Items.Add(New AppGlobals.ComboItem(drw(cmcRgwID).ToString, clers & typ))
                        End If
                    End If
                Else
                    If stat = False Then
                        If bSystem = False Then
                            RuleList.Items.Add(New AppGlobals.ComboItem(drw(cmcRgwID).ToString, typ))
                        Else
                            RuleList.Items.Add(New AppGlobals.ComboItem(drw(cmcRgwID).ToString, clers & typ))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, strFromClass)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the selected rule by its numeric id; a double-click on empty space with no selection
    ''' does nothing.
    ''' </summary>
    Private Sub lstWerte_doubleclick(sender As Object, e As EventArgs) Handles RuleList.DoubleClick
        Try
            If RuleList.SelectedIndex > -1 Then
                Dim obj = CType(RuleList.SelectedItem, AppGlobals.ComboItem)
                clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(obj.Value.ToString))
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, strFromClass)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the candidate list for the non-block mode. With RuleList empty it loads every rule
    ''' with a non-null id sorted by name. Otherwise it appends the listed ids to the query from
    ''' resource 202299.
    ''' </summary>
    Private Sub fillComboAlle()
        Try
            Dim dbRgw = New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbRgwID = New DBDaten(AppGlobals.FDB)
            Dim str As String = ""

            ' ### existierende Daten löschen
            AllCombo.Items.Clear()

            Dim Tabelle As String
            'Tabelle abfragen
            If AppGlobals.FDB.DBType.ToString.ToUpper = cs_mssql Then
                Tabelle = ResourceStrings.LookupString(201109)
            Else
                Tabelle = ResourceStrings.LookupString(200977)
            End If
            If RuleList.Items.Count = 0 Then
                dbRgw.HoleDaten(Tabelle & " WHERE NOT GmWW_Regelwerk.GmWW_RgwID IS NULL ORDER BY GmWW_Regelwerk.Name", True, False)
            Else
                Dim k As Integer
                k = RuleList.Items.Count
                If AppGlobals.FDB.DBType.ToString.ToUpper = cs_mssql Then
                    str = Tabelle & ResourceStrings.LookupString(202299)

                Else
                    str = Tabelle & ResourceStrings.LookupString(202299)
                End If

                ' All ids but the last are written with a trailing comma and the last closes the
                ' bracket, e.g. ids 5, 9, 12 give "5,9,12)". The Else branch guarantees k >= 1, so
                ' Items(k - 1) exists.
                For i As Integer = 0 To k - 2
                    str = str & CInt(CType(RuleList.Items(i), AppGlobals.ComboItem).Value.ToString).ToString & ","
                Next i
                str = str & CInt(CType(RuleList.Items(k - 1), AppGlobals.ComboItem).Value.ToString).ToString & ")"
                str &= " ORDER BY GmWW_Regelwerk.Name"

                dbRgw.HoleDaten(str, True, False)
            End If

            For Each drw As DataRow In dbRgw.Tabelle.Rows
                ' The value is the raw cmcRgwID field and the display is the rule name.
                AllCombo.Items.Add(New AppGlobals.ComboItem(drw(cmcRgwID), drw(cmcName).ToString))
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, strFromClass)
        End Try

    End Sub

    ''' <summary>
    ''' Block-mode variant: the same id-list query shape, but entries show cmcAutoBez and are
    ''' ordered by a key number computed from that text instead of by SQL.
    ''' </summary>
    Private Sub fillComboAlleSortiert()
        Try
            Dim dbRgw = New DBDaten(AppGlobals.SecondaryConnection)
            Dim dbRgwid = New DBDaten(AppGlobals.FDB)
            Dim str As String

            Dim sPos As New SortedList(Of Integer, AppGlobals.ComboItem)
            Dim iPos As Integer
            Dim cvPos As AppGlobals.ComboItem

            ' ### existierende Daten löschen
            AllCombo.Items.Clear()

            ' What we want and from where
            If RuleList.Items.Count = 0 Then
                ' With nothing linked yet, a fixed query without an id list is used.
                dbRgw.HoleDaten(ResourceStrings.LookupString(173425), True, False)
            Else
                Dim k As Integer
                k = RuleList.Items.Count
                str = ResourceStrings.LookupString(202632)

                ' Same comma joining as in fillComboAlle, placed between the prefix from 202632
                ' and the suffix from 202599.
                For i As Integer = 0 To k - 2
                    str = str & CInt(CType(RuleList.Items(i), AppGlobals.ComboItem).Value.ToString).ToString & ","
                Next i
                str = str & CInt(CType(RuleList.Items(k - 1), AppGlobals.ComboItem).Value.ToString).ToString & ")"
                str &= ResourceStrings.LookupString(202599)

                dbRgw.HoleDaten(str, True, False)
            End If


            ' Create sorted list
            For Each drw As DataRow In dbRgw.Tabelle.Rows
                cvPos = New AppGlobals.ComboItem(drw(cmcRgwID), drw(cmcAutoBez).ToString)
                iPos = clsSigePlanTools.GmKeyzahlErmitteln(cvPos.DisplayText)
                ' A SortedList rejects a duplicate key, so two rows with the same key number
                ' throw. The exception is reported and AllCombo stays empty, because adding
                ' happens only after this loop.
                sPos.Add(iPos, cvPos)
            Next

            ' Füllen (bereits sortiert)
            For Each pos As KeyValuePair(Of Integer, AppGlobals.ComboItem) In sPos
                AllCombo.Items.Add(pos.Value)
            Next

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, strFromClass)
        End Try

    End Sub

    ' ------------------------------------------------------------------------
    ' Item aus Liste löschen
    ' ------------------------------------------------------------------------
    Private Sub btnDel_click(sender As System.Object, e As System.EventArgs) Handles DeleteButton.Click

        Dim letztElement As Boolean

        ' Nothing selected or only one link left shows the message; otherwise the selected link is removed.
        If RuleList.SelectedItems.Count = 0 Or RuleList.Items.Count <= 1 Then
            letztElement = True
        Else
            letztElement = False
        End If


        If letztElement = True Then
            If bBaustein Then
                MsgBox("Ein Baustein muss immer einem Regelwerktext zugeordnet sein", MsgBoxStyle.Information, strHinw)
            Else
                MsgBox("Eine Gefährdung muss immer einem Muss- oder Sollisttext zugeordnet sein", MsgBoxStyle.Information, strHinw)
            End If
        Else
            RgwDel()
        End If

    End Sub

    ''' <summary>
    ''' Removes the link between the selected rule and KoID in the database, then removes it from
    ''' RuleList. Callers make sure an item is selected.
    ''' </summary>
    Private Sub RgwDel()

        Try

            Dim drwRgw As AppGlobals.ComboItem
            drwRgw = CType(RuleList.SelectedItem, AppGlobals.ComboItem)

            Dim nRgwId As Integer
            nRgwId = CInt(drwRgw.Value.ToString)

            Dim tbz As DBDaten
            'Create a new instance.
            tbz = New DBDaten(AppGlobals.FDB)

            ' The statement is made of two resource fragments around the rule id, followed by
            ' KoID. If it throws, the list entry is left in place because the removal comes after.
            tbz.pfcSqlCmd(ResourceStrings.LookupString(201824) & nRgwId.ToString & ResourceStrings.LookupString(202172) & CStr(KoID), False)

            'Delete the item from the ListBox.
            RuleList.Items.RemoveAt(RuleList.SelectedIndex)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, strFromClass)
        End Try

    End Sub


    ' ------------------------------------------------------------------------
    ' KeyUp: F1
    ' ------------------------------------------------------------------------
    Private Sub frmSigeDirFldRegel_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        ' In block mode the help target is the form name plus "Baustein"; any key other than F1 is
        ' ignored.
        If e.KeyCode = Keys.F1 Then
            If bBaustein = True Then

                Hilfe.pdfNamedDest(Me.Name & "Baustein", "")

            Else
                Hilfe.pdfNamedDest(Me.Name, "")

            End If
        Else
            Return
        End If

    End Sub

    ' ------------------------------------------------------------------------
    ' F1...
    ' ------------------------------------------------------------------------
    Private Sub btnF1_Click(sender As System.Object, e As System.EventArgs) Handles HelpPicture.Click
        ' Unlike the F1 key, the help picture always uses the plain form name, whatever the mode.
        lorreVel.Hilfe.pdfNamedDest(Me.Name)

    End Sub

    Private Sub comboAlle_enter(sender As Object, e As EventArgs) Handles AllCombo.Enter
        ' An unset IButtonControl clears AcceptButton, so Enter while the combo has focus doesn't
        ' trigger CloseButton.
        Dim tbzAcceptButton As IButtonControl = Nothing

        AcceptButton = tbzAcceptButton

        With Me
            ' Raising the flag during the refill and opening keeps a DropDownClosed raised in
            ' between from saving. Clearing it afterwards lets the user's later pick be saved.
            .mbForm_Layer = True

            'Liste füllen
            If bBaustein = True Then
                fillComboAlleSortiert()
            Else
                fillComboAlle()
            End If

            'Liste auf Drop Down stellen
            Me.AllCombo.DroppedDown = True
        End With

        mbForm_Layer = False
    End Sub

    ''' <summary>
    ''' Dropping the items makes every entry or drop-down fetch a fresh list that reflects the
    ''' current RuleList.
    ''' </summary>
    Private Sub comboAlle_leave(sender As Object, e As System.EventArgs) Handles AllCombo.Leave
        With AllCombo
            .Items.Clear()
            .DroppedDown = False
        End With
        AcceptButton = CloseButton
    End Sub

    ' ------------------------------------------------------------------------
    ' Combobox Dropdown..
    ' ------------------------------------------------------------------------
    Private Sub ComboAlle_DropDown(sender As System.Object, e As System.EventArgs) Handles AllCombo.DropDown

        ' Same guarded refill as on Enter, so each opening shows current candidates.
        With Me
            'Flag setzen für Verhinderung Doppelsuche beim Verlassen von ComboAlle
            .mbForm_Layer = True

            'Liste füllen
            If bBaustein = True Then
                fillComboAlleSortiert()
            Else
                fillComboAlle()
            End If

        End With

        mbForm_Layer = False

    End Sub

    Private Sub comboAlle_keyup(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AllCombo.KeyUp

        ' Return and Escape close the list; any other key opens it when it is closed and resets
        ' the cursor so it stays visible while typing.
        If (e.KeyCode = Keys.Return Or e.KeyCode = Keys.Escape) Then

            AllCombo.DroppedDown = False

        Else

            'Kein Drop Down..
            If AllCombo.DroppedDown = False Then

                ' Dropdown...
                AllCombo.DroppedDown = True

                Me.Cursor = Cursors.Default
                Cursor.Show()     ' Only shows if the cursors property is set to default.

            End If

        End If
    End Sub

    Private Sub ComboAlle_dropDownClosed(sender As System.Object, e As System.EventArgs) Handles AllCombo.DropDownClosed

        ' Saves only when a real entry was picked and no refill is running. The clearing below
        ' always happens, so the next opening starts empty.
        If AllCombo.SelectedIndex > -1 And AllCombo.Items.Count > 0 Then
            If mbForm_Layer = False Then
                RgwSave()
            End If
        End If

        AllCombo.Items.Clear()

        AllCombo.SelectedItem = Nothing
        AllCombo.Text = ""

        Debug.Print("")
    End Sub

    ''' <summary>
    ''' Stores the picked candidate as a new link for KoID and appends it to RuleList. An item the
    ''' list already contains, by its equality check, is skipped.
    ''' </summary>
    Private Sub RgwSave()

        Try

            If AllCombo.SelectedIndex = -1 Then
                Return
            End If

            Dim drwRgw As AppGlobals.ComboItem
            drwRgw = CType(AllCombo.SelectedItem, AppGlobals.ComboItem)

            If RuleList.Items.Contains(drwRgw) Then
                Exit Sub
            End If

            Dim dbRgw = New DBDaten(AppGlobals.FDB)

            ' Loads the link table so that NewRow creates a row with its columns.
            dbRgw.HoleDaten(ResourceStrings.LookupString(201860), False, False)

            Dim drw = dbRgw.Tabelle.NewRow
            ' The new row gets the record id in cmcVbhID and the rule id in the column named by
            ' resource 94746.
            drw(cmcVbhID) = KoID
            drw(ResourceStrings.LookupString(94746)) = CInt(drwRgw.Value)

            dbRgw.Tabelle.Rows.Add(drw)

            ' RuleList is only extended after Speichern returns; a save error jumps to the handler
            ' and the list stays unchanged.
            dbRgw.Speichern("", Nothing)

            RuleList.Items.Add(drwRgw)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, strFromClass)
        End Try

    End Sub


    ' ------------------------------------------------------------------------
    ' Listbox (linke Maustaste...)
    ' ------------------------------------------------------------------------
    Private Sub lstWerte_mouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles RuleList.MouseDown
        ' The left button opens the currently selected rule. Other buttons first move the
        ' selection to the item under the cursor, which stays unchanged when the point lies past
        ' the last item (index -1).
        If e.Button = MouseButtons.Left Then
            If RuleList.SelectedIndex > -1 Then
                ' Linke Maustaste Selekt Item anzeigen
                Dim ob = CType(RuleList.SelectedItem, AppGlobals.ComboItem)
                clsIpv.RegelwerkAufruf(AppGlobals.SecondaryConnection, CInt(ob.Value.ToString))
            End If
        Else
            Dim c = CType(sender, ListBox)
            'Load up the correct place in the list box
            Dim p = c.PointToClient(Cursor.Position)
            Dim idx = c.IndexFromPoint(p)
            If idx >= 0 Then c.SelectedIndex = idx

        End If
    End Sub


    ''' <summary>
    ''' Handles KeyUp despite the name. The Delete key follows the same keep-at-least-one rule as
    ''' the delete button.
    ''' </summary>
    Private Sub cmbFields_KeyDown(sender As Object, e As KeyEventArgs) Handles RuleList.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                Dim letztElement As Boolean

                If RuleList.SelectedItems.Count = 0 Or RuleList.Items.Count <= 1 Then
                    letztElement = True
                Else
                    letztElement = False

                End If


                If letztElement = True Then
                    If bBaustein Then
                        MsgBox("Ein Baustein muss immer einem Regelwerktext zugeordnet sein", MsgBoxStyle.Information, strHinw)
                    Else
                        MsgBox("Eine Gefährdung muss immer einem Muss- oder Sollisttext zugeordnet sein", MsgBoxStyle.Information, strHinw)
                    End If
                Else
                    RgwDel()
                End If
        End Select
    End Sub

End Class
