' Handles the plan tree's delete action, the combo boxes and check boxes that edit a replacement
' field on ARBEITSPLAETZE_GRUPPE and PLAETZE_BAUTEILE rows, and the loading of combo lists and
' date picker rows. Every write follows one pattern: HoleDaten loads the row by id,
' Tabelle.Rows(0) is changed or deleted, Speichern stores it, and bGanzAnders is set to True. The
' editing methods return silently when AccessLevel is below 2. They share the PlanTree selection,
' PlanId, SelectedItemId, IsUpdating and the DatePickerRows list with the rest of the form. Each
' method's exceptions go to clsJvErr.jvErr and are not rethrown.
Option Explicit On

Partial Public Class frmSigePlanClassic

    Inherits System.Windows.Forms.Form

    ' Declarations for WOS/SIGEPLAN - Private ModuleVars


    Private Sub DeleteSelectedNode()
        Try
            Dim noAccess As Boolean
            Dim noSelection As Boolean
            Dim tvK As TreeNode
            Dim Index As Integer
            Dim iKey As Integer
            Dim done As Boolean

            Do While done = False
                noAccess = AccessLevel < 2
                If noAccess Then
                    Exit Sub
                End If
                Do While done = False
                    noSelection = PlanTree.SelectedNode Is Nothing
                    If noSelection Then
                        Exit Sub
                    End If
                    tvK = PlanTree.SelectedNode

                    ' Only nodes whose Tag starts with "APG" or "PLZ" can be deleted. Any other
                    ' tag shows the message and leaves the tree and database unchanged.
                    If Not String.Equals(Mid(tvK.Tag.ToString, 1, 3), "APG") And Not String.Equals(Mid(tvK.Tag.ToString, 1, 3), "PLZ") Then
                        MsgBox("Es kann nur Knoten der Ebene " + vbTab + "- Arbeitsplätze" + vbTab + "- Aufgaben / Elemente" + vbTab + "- Anlagen" + vbNewLine + "gelöscht werden", MsgBoxStyle.Information, "Achtung")
                        Exit Sub
                    End If

                    ' For a Tag such as "APG17", Mid from position 4 gives "17", so the group row
                    ' with APG_ID 17 is loaded and deleted.
                    If String.Equals(Mid(tvK.Tag.ToString, 1, 3), "APG") Then 'Arbeitsplatzgruppe
                        If MsgBox("Soll der Arbeitsplatz inkl. aller zugeordneten Gefahrstoffe, Anlagen, Maschinen und Gefährdungen gelöscht werden?", MsgBoxStyle.YesNo, "Achtung!") <> MsgBoxResult.Yes Then Exit Sub
                        'wird gelöscht
                        Index = Integer.Parse(Mid(tvK.Tag.ToString, 4))
                        Dim oData As New lorreVel.DBDaten(AppGlobals.FDB)
                        oData.HoleDaten("Select APG_ID, APG_APL_ID FROM ARBEITSPLAETZE_GRUPPE WHERE APG_ID = " + Index.ToString, True, False)
                        ' The selection moves to a sibling before the node is removed, so the tree
                        ' still has a selected node to pass to KnotenClick afterwards. With no
                        ' siblings the selection is left as it is.
                        If Not tvK.PrevNode Is Nothing Then
                            PlanTree.SelectedNode = tvK.PrevNode
                        ElseIf Not tvK.NextNode Is Nothing Then
                            PlanTree.SelectedNode = tvK.NextNode
                        End If
                        ' The node is removed from PlanTree.Nodes only after the row was found and
                        ' saved, so an id with no row leaves the tree untouched. Removing it from
                        ' the root collection means tvK.Parent is Nothing afterwards, so the
                        ' assignment block below is skipped for it.
                        If oData.AnzahlZeilen > 0 Then
                            oData.Tabelle.Rows(0).Delete()
                            oData.Speichern("", Nothing)
                            bGanzAnders = True
                            PlanTree.Nodes.Remove(tvK)
                        End If
                    Else
                        ' Both tag variants ask the same question. In every case the user must
                        ' answer Yes, otherwise the sub ends before anything is deleted.
                        If String.Equals(Mid(tvK.Tag.ToString, 1, 3), "PLZ") Then
                            If Mid(tvK.Tag.ToString, 4, 4) = "VBLK" Then
                                If MsgBox("Soll die Aufgabenbaugruppe inkl. aller zugeordneten Gefahrstoffe, Anlagen, Maschinen und Gefährdungen gelöscht werden?", MsgBoxStyle.YesNo, "Achtung!") <> MsgBoxResult.Yes Then Exit Sub
                            Else
                                If MsgBox("Soll die Aufgabenbaugruppe inkl. aller zugeordneten Gefahrstoffe, Anlagen, Maschinen und Gefährdungen gelöscht werden?", MsgBoxStyle.YesNo, "Achtung!") <> MsgBoxResult.Yes Then Exit Sub
                            End If
                        End If
                    End If
                    ' This block deletes the assignment between the parent group and this child
                    ' element, not the element itself.
                    If PlanTree.Nodes.Count > 0 Then
                        If Not tvK.Parent Is Nothing Then
                            Index = Integer.Parse(Mid(tvK.Parent.Tag.ToString, 4))

                            Dim sIndex As String
                            Dim iStelle As Integer
                            ' The element id sits in the node Name between the first character and
                            ' the first dot found from index 1. For Name "K42.3", IndexOf gives 3,
                            ' minus 1 gives a length of 2, and Substring(1, 2) gives "42". A Name
                            ' with no dot makes the length negative, so Substring throws and the
                            ' Catch reports it.
                            iStelle = tvK.Name.IndexOf(".", 1)
                            iStelle = iStelle - 1
                            sIndex = tvK.Name.Substring(1, iStelle)
                            iKey = Integer.Parse(sIndex)

                            Dim oData As New lorreVel.DBDaten(AppGlobals.FDB)
                            ' Only the first matching assignment row is deleted. If none matches,
                            ' the node stays in the tree.
                            oData.HoleDaten("Select APZ_ID, APZ_APG_ID, APZ_PLB_ID FROM ARBEITSPLATZ_ZUORDNUNG WHERE APZ_APG_ID = " & Index & " AND APZ_PLB_ID = " & iKey, True, False)


                            If oData.AnzahlZeilen > 0 Then
                                oData.Tabelle.Rows(0).Delete()
                                oData.Speichern("", Nothing)
                                bGanzAnders = True
                                Dim tvK1 As TreeNode
                                tvK1 = tvK.Parent
                                tvK1.Nodes.Remove(tvK)
                                ' The parent becomes the selection, so the refresh below shows the
                                ' group whose child list just changed.
                                PlanTree.SelectedNode = tvK1

                                'Icon muss geändert werden, wenn keine Aufgabe mehr vorhanden ist
                                If clsSigePlanTools.Hakensetzen(Index, "Pflichtaufg", Index, PlanId, 0) = True Then
                                    ' The group icon depends on the result of Hakensetzen for this
                                    ' group and PlanId, because removing a child can change which
                                    ' of the two icon sets applies.
                                    tvK1.ImageKey = "rotenHakenOnly"
                                    tvK1.SelectedImageKey = "rotenHakenSelected"
                                Else
                                    tvK1.ImageKey = "arbeitsplatz_klein"
                                    tvK1.SelectedImageKey = "arbeitsplatz_klein_Selected"
                                End If

                            End If
                        End If
                    End If
                    Exit Do
                Loop

                ' After any completed delete, the remaining selection is shown again through
                ' KnotenClick. An empty tree instead clears the detail elements, resets the
                ' selection ids to 0 and disables the buttons.
                If PlanTree.Nodes.Count > 0 Then
                    If Not PlanTree.SelectedNode Is Nothing Then
                        KnotenClick(PlanTree.SelectedNode)
                    End If
                Else
                    ElementeLeeren()
                    SelectedItemId = 0
                    PendingTimeSelection = 0
                    SelectedNodeId = 0
                    SetButtonsEnabled(False)
                End If
                Exit Do
            Loop

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the text after the first character of startMarker, up to but not including
    ''' endMarker. The end search starts at startPos, so an endMarker that appears only before the
    ''' start is not found. For "a[bc]d" with "[" and "]", startPos is 1 and endPos is 4, so
    ''' Substring(2, 2) gives "bc". A missing marker returns an empty string. With no endMarker,
    ''' everything after the first marker character is returned. For a startMarker longer than one
    ''' character, the rest of the marker stays in the result.
    ''' </summary>
    Private Function ExtractBetween(ByVal text As String, ByVal startMarker As String, Optional ByVal endMarker As String = "") As String
        Dim result As String = ""
        Dim startPos As Integer
        Dim endPos As Integer
        Dim noEnd As Boolean
        Dim notFound As Boolean
        Do While True
            startPos = text.IndexOf(startMarker)
            noEnd = endMarker = ""
            If noEnd Then
                If startPos < 0 Then
                    Exit Do
                Else
                    result = text.Substring(startPos + 1)
                    Exit Do
                End If
            End If
            endPos = If(startPos < 0, -1, text.IndexOf(endMarker, startPos))
            notFound = startPos < 0 Or endPos < 0
            If notFound Then
                Exit Do
            Else
                result = text.Substring(startPos + 1, endPos - startPos - 1)
                Exit Do
            End If
        Loop

        Return result
    End Function


    ''' <summary>
    ''' Stores the combo text as the replacement value of the group selected in PlanTree and sets
    ''' the check boxes to match. The selected node's Tag must hold a group id after three
    ''' characters. With no selection, the access to Tag throws and the Catch reports it.
    ''' </summary>
    Private Sub SaveComboText()
        Try
            Dim index As Integer
            Dim data As lorreVel.DBDaten
            Dim noAccess As Boolean

            Do While True
                noAccess = AccessLevel < 2
                If noAccess Then
                    Exit Sub
                End If
                index = CInt(Mid(PlanTree.SelectedNode.Tag.ToString, 4))

                data = New lorreVel.DBDaten(AppGlobals.FDB)
                Dim loaded As Boolean = data.HoleDaten("select APG_ID,APG_Synonym,APG_APL_ID_Replin from ARBEITSPLAETZE_GRUPPE where APG_ID = " & index, True, False)
                ' The drop-down height is set on every call, even when the group row is not found.
                PlanTypeCombo.MaxDropDownItems = 30
                If data.AnzahlZeilen = 0 Then
                    Exit Sub
                End If

                ' An empty or blank combo means no replacement text. The field becomes DBNull when
                ' the check box's Tag is "txtOnly" or the box is checked, and it becomes the fixed
                ' "Aufgabe ja/nein" text otherwise.
                If Trim(PlanTypeCombo.Text).Length = 0 Then
                    If Equals(PlanVisibleCheck.Tag, "txtOnly") Then
                        data.Tabelle.Rows(0).Item("APG_APL_ID_Replin") = DBNull.Value
                    Else
                        If PlanVisibleCheck.Checked Then
                            data.Tabelle.Rows(0).Item("APG_APL_ID_Replin") = DBNull.Value
                        Else
                            data.Tabelle.Rows(0).Item("APG_APL_ID_Replin") = "Aufgabe ja/nein"
                        End If
                    End If
                    ' PlanVisibleCheck can be used again only when its Tag is "Standard". With any
                    ' other Tag it keeps its current Enabled state.
                    PlanActiveCheck.Checked = False
                    If PlanVisibleCheck.Tag.ToString = "Standard" Then
                        PlanVisibleCheck.Enabled = True
                    End If
                Else
                    ' A non-blank combo text is stored as it is, marks the entry as active and
                    ' locks PlanVisibleCheck, so the two inputs cannot both be set.
                    data.Tabelle.Rows(0).Item("APG_APL_ID_Replin") = PlanTypeCombo.Text
                    PlanActiveCheck.Checked = True
                    PlanVisibleCheck.Enabled = False
                End If

                data.Speichern("", Nothing)
                bGanzAnders = True
                Exit Do
            Loop

            Exit Sub

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Switches the group row for SelectedItemId between the fixed "Aufgabe ja/nein" replacement
    ''' and no replacement, following PlanVisibleCheck. It uses SelectedItemId, not the tree
    ''' selection, so that id must already be set for the current group.
    ''' </summary>
    Private Sub ResetPeriod()
        Try
            Dim data As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim noAccess As Boolean

            Do While True
                noAccess = AccessLevel < 2
                If noAccess Then
                    Exit Sub
                End If

                Dim loaded As Boolean = data.HoleDaten("select APG_ID,APG_Bezeichnung,APG_APL_Replin,APG_APL_ID_Replin from ARBEITSPLAETZE_GRUPPE where APG_ID = " & SelectedItemId, True, False)
                If data.AnzahlZeilen = 0 Then
                    Exit Sub
                End If

                ' When unchecked, the marker text and APG_APL_Replin 1 are written together. When
                ' checked, both are cleared to DBNull and 0, and the combo and the active box are
                ' reset so the form matches the row.
                If PlanVisibleCheck.Checked = False Then
                    data.Tabelle.Rows(0).Item("APG_APL_ID_Replin") = "Aufgabe ja/nein"
                    data.Tabelle.Rows(0).Item("APG_APL_Replin") = 1
                Else
                    data.Tabelle.Rows(0).Item("APG_APL_ID_Replin") = DBNull.Value
                    data.Tabelle.Rows(0).Item("APG_APL_Replin") = 0
                    PlanActiveCheck.Checked = False
                    PlanTypeCombo.Text = ""
                End If

                data.Speichern("", Nothing)
                bGanzAnders = True

                Exit Do

            Loop
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Works like SaveComboText but for the PLAETZE_BAUTEILE row of the selected node, and it also
    ''' keeps the PLB_ArbeitsplatzReplin_ist flag.
    ''' </summary>
    Private Sub SaveSelectedEntry()
        Try
            Dim index As Integer
            Dim data As lorreVel.DBDaten
            Dim noAccess As Boolean

            Do While True
                noAccess = AccessLevel < 2
                If noAccess Then
                    Exit Sub
                End If
                index = CInt(Mid(PlanTree.SelectedNode.Tag.ToString, 4))

                data = New lorreVel.DBDaten(AppGlobals.FDB)
                Dim loaded As Boolean = data.HoleDaten("select PLB_ID,PLB_Synonym,PLB_ArbeitsplatzReplin_ist,PLB_APL_ID_Replin from PLAETZE_BAUTEILE where PLB_ID = " + index.ToString, True, False)
                If data.AnzahlZeilen = 0 Then
                    Exit Sub
                End If

                ' The flag is 1 only when the replacement field is cleared to DBNull. The fixed
                ' marker text and any typed combo text both set it to 0.
                If Trim(PlanTypeCombo.Text).Length = 0 Then
                    If Equals(PlanVisibleCheck.Tag, "txtOnly") Then
                        data.Tabelle.Rows(0).Item("PLB_ArbeitsplatzReplin_ist") = 1
                        data.Tabelle.Rows(0).Item("PLB_APL_ID_Replin") = DBNull.Value
                    Else
                        If PlanVisibleCheck.Checked Then
                            data.Tabelle.Rows(0).Item("PLB_ArbeitsplatzReplin_ist") = 1
                            data.Tabelle.Rows(0).Item("PLB_APL_ID_Replin") = DBNull.Value
                        Else
                            data.Tabelle.Rows(0).Item("PLB_APL_ID_Replin") = "Aufgabe ja/nein"
                            data.Tabelle.Rows(0).Item("PLB_ArbeitsplatzReplin_ist") = 0
                        End If
                    End If
                    PlanActiveCheck.Checked = False
                    If Equals(PlanVisibleCheck.Tag, "Standard") Then
                        PlanVisibleCheck.Enabled = True
                    End If
                Else
                    data.Tabelle.Rows(0).Item("PLB_APL_ID_Replin") = PlanTypeCombo.Text
                    data.Tabelle.Rows(0).Item("PLB_ArbeitsplatzReplin_ist") = 0
                    PlanActiveCheck.Checked = True
                    PlanVisibleCheck.Enabled = False

                End If

                data.Speichern("", Nothing)
                bGanzAnders = True
                Exit Do
            Loop

            Exit Sub

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the inputs consistent when PlanActiveCheck changes, without writing to the database.
    ''' When checked, PlanVisibleCheck is locked. When unchecked, the combo text is cleared, and
    ''' PlanVisibleCheck is unlocked if its Tag is "Standard".
    ''' </summary>
    Private Sub ResetFilterInput()
        Dim notChecked As Boolean
        Dim clearInput As Boolean
        Try
            notChecked = Not PlanActiveCheck.Checked
            Do While True
                clearInput = notChecked
                If clearInput = False Then
                    PlanVisibleCheck.Enabled = False
                    Exit Do
                End If
                PlanTypeCombo.Text = ""
                If PlanVisibleCheck.Tag.ToString = "Standard" Then
                    PlanVisibleCheck.Enabled = True
                End If
                Exit Do
            Loop

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Refills PlanTypeCombo with the APL_Synonym values linked to the current PlanId through the
    ''' two left joins. The list is cleared first, so repeated calls do not build up entries.
    ''' </summary>
    Private Sub LoadComboItems()
        Try
            Dim data As lorreVel.DBDaten = New lorreVel.DBDaten(AppGlobals.FDB)
            Dim items As ComboBox.ObjectCollection = PlanTypeCombo.Items

            Do While True
                items.Clear()
                data.HoleDaten("Select PLZ_ID, PLZ_PLTTiefe, APL_ID, APL_Synonym from PLAETZE 
                                Left Join PLAETZE_BAUGRUPPEN ON  PLB_PLZ_ID = PLZ_ID  
                                Left Join ARBEITSPLAETZE on PLB_APL_ID = APL_ID
                                where PLZ_ID = " & PlanId & "
                                 Order by APL_Synonym ASC", True, False)

                For Each row As DataRow In data.Tabelle.Rows
                    ' A left join with no matching ARBEITSPLAETZE row gives a DBNull synonym, and
                    ' such rows are skipped. The fixed "Aufgabe ja/nein" value is left out because
                    ' it is not a selectable type. A synonym returned in several rows is added
                    ' once per row.
                    Dim hasValue As Boolean = row.Item("APL_Synonym") IsNot System.DBNull.Value
                    If hasValue Then
                        If Not Equals(row.Item("APL_Synonym"), "Aufgabe ja/nein") Then
                            PlanTypeCombo.Items.Add(row.Item("APL_Synonym"))
                        End If
                    End If
                Next
                Exit Do
            Loop

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' PlanAltModeRadio chooses the source of PlanRegionCombo. When it is checked, the
    ''' AGF_Bezeichnung names come from the SecondaryConnection. When it is not checked, the
    ''' APL_Synonym values with APL_Firma 1 come from FDB. Both lists are sorted by their label
    ''' column.
    ''' </summary>
    Private Sub LoadComboSources()
        Try
            Dim items As ComboBox.ObjectCollection = PlanRegionCombo.Items
            Dim data As lorreVel.DBDaten
            Do While True
                items.Clear()
                Dim useAlternative As Boolean = PlanAltModeRadio.Checked
                If useAlternative Then
                    Dim altData As lorreVel.DBDaten
                    altData = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
                    altData.HoleDaten("SELECT AGF_ID, AGF_Bezeichnung FROM arbeitsstoff_Gefahrstoff Order by AGF_Bezeichnung", True, False)
                    For Each row As DataRow In altData.Tabelle.Rows
                        PlanRegionCombo.Items.Add(row.Item("AGF_Bezeichnung"))
                    Next
                Else
                    data = New lorreVel.DBDaten(AppGlobals.FDB)
                    data.HoleDaten("Select APL_ID, APL_Synonym FROM ARBEITSPLAETZE WHERE APL_Firma = " & 1 & " Order by APL_Synonym ASC", True, False)
                    For Each row As DataRow In data.Tabelle.Rows
                        PlanRegionCombo.Items.Add(row.Item("APL_Synonym"))
                    Next
                End If
                Exit Do
            Loop
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills PlanPeriodCombo with ComboItem entries that pair AGF_ID with its label, so a selected
    ''' entry gives back the id and not only the text. The list is not cleared here.
    ''' </summary>
    Private Sub LoadTypeItems()
        Dim oData As lorreVel.DBDaten
        Try
            oData = New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            oData.HoleDaten("SELECT AGF_ID, AGF_Bezeichnung, AGF_Gefahrensymbol FROM arbeitsstoff_Gefahrstoff Order by AGF_Bezeichnung", False, False)
            For Each row As DataRow In oData.Tabelle.Rows
                PlanPeriodCombo.Items.Add(New AppGlobals.ComboItem(row.Item("AGF_ID"), row.Item("AGF_Bezeichnung").ToString))
            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Fills the date picker rows from the MUANGA rows of measurePointId. An id of 0 loads nothing
    ''' but still applies the enable state below. IsUpdating stays True for the whole load and is
    ''' reset both at the end and in the Catch.
    ''' </summary>
    Private Sub LoadRowDates(ByVal measurePointId As Integer, ByVal rowMode As Integer)
        Try
            Dim hasPoint As Boolean

            IsUpdating = True
            Do While True
                Dim data As New lorreVel.DBDaten(AppGlobals.FDB)
                hasPoint = measurePointId <> 0
                If hasPoint = False Then Exit Do

                data.HoleDaten("SELECT * FROM MUANGA WHERE MEP_ID = " & measurePointId & " ORDER BY MEP_ID", False, False)

                ' With rowMode -1, each database row fills the current last picker row, and then
                ' AddDatePickerRow appends a fresh one, so the next row fills that new one. This
                ' relies on AddDatePickerRow growing both DatePickerRows and RowCount. After three
                ' rows, three pickers are filled and one empty row follows.
                If rowMode = -1 Then
                    For Each row As DataRow In data.Tabelle.Rows
                        ' A DBNull date leaves that picker with its earlier value and format. Only
                        ' non-null dates are written.
                        If Not row.Item("Field1") Is System.DBNull.Value Then
                            DatePickerRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                            DatePickerRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DatePickerRows(RowCount - 1).StartPicker.Value = row.Item("Field1")
                        End If
                        If Not row.Item("Field2") Is System.DBNull.Value Then
                            DatePickerRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                            DatePickerRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DatePickerRows(RowCount - 1).EndPicker.Value = row.Item("Field2")
                        End If
                        DatePickerRows(RowCount - 1).Sequence = row.Item("MEP_FIN").ToString
                        ' The clear button is enabled only when AccessLevel is exactly 2, while
                        ' the pickers below are enabled for any level above 1.
                        If AccessLevel = 2 Then
                            DatePickerRows(RowCount - 1).ClearButton.Enabled = True
                        End If
                        AddDatePickerRow()
                    Next

                Else
                    ' Any other rowMode loads only the last row of the result into the current
                    ' last picker row and adds no new row. An empty result makes the index -1,
                    ' which throws and is reported by the Catch.
                    Dim row As DataRow = data.Tabelle.Rows(data.Tabelle.Rows.Count - 1)
                    If Not row.Item("Field1") Is System.DBNull.Value Then
                        DatePickerRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                        DatePickerRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DatePickerRows(RowCount - 1).StartPicker.Value = row.Item("Field1")
                    End If
                    If Not row.Item("Field2") Is System.DBNull.Value Then
                        DatePickerRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                        DatePickerRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DatePickerRows(RowCount - 1).EndPicker.Value = row.Item("Field2")
                    End If
                    DatePickerRows(RowCount - 1).Sequence = row.Item("MEP_FIN").ToString
                End If
                Exit Do

            Loop

            ' The enable state is applied to every picker row, including rows filled by earlier
            ' calls, so a lower access level locks them all.
            Dim canEdit As Boolean = AccessLevel > 1
            If canEdit Then
                For Each pickerRow As DatePickerRow In DatePickerRows
                    pickerRow.StartPicker.Enabled = True
                    pickerRow.EndPicker.Enabled = True
                Next
            Else
                For Each pickerRow As DatePickerRow In DatePickerRows
                    pickerRow.StartPicker.Enabled = False
                    pickerRow.EndPicker.Enabled = False
                Next
            End If
            IsUpdating = False

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            IsUpdating = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as LoadRowDates but reads from friij. IsUpdating is set only around the
    ''' rowMode -1 loop, so loading a single last row and the enable step run with IsUpdating
    ''' unchanged.
    ''' </summary>
    Private Sub LoadRowDatesAndLock(ByVal measurePointId As Integer, ByVal rowMode As Integer)
        Try

            Dim hasPoint As Boolean
            Dim data As lorreVel.DBDaten

            Do While True
                hasPoint = measurePointId <> 0
                If hasPoint = False Then Exit Do
                data = New lorreVel.DBDaten(AppGlobals.FDB)
                Dim loaded As Boolean = data.HoleDaten("SELECT * FROM friij WHERE MEP_ID = " + measurePointId.ToString + " ORDER BY MEP_ID", False, False)

                If rowMode = -1 Then
                    IsUpdating = True
                    For Each row As DataRow In data.Tabelle.Rows

                        If Not row.Item("Field1") Is System.DBNull.Value Then
                            DatePickerRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                            DatePickerRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DatePickerRows(RowCount - 1).StartPicker.Value = row.Item("Field1")
                        End If
                        If Not row.Item("Field2") Is System.DBNull.Value Then
                            DatePickerRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                            DatePickerRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                            DatePickerRows(RowCount - 1).EndPicker.Value = row.Item("Field2")
                        End If
                        DatePickerRows(RowCount - 1).Sequence = row.Item("MEP_FIN").ToString
                        If AccessLevel = 2 Then
                            DatePickerRows(RowCount - 1).ClearButton.Enabled = True
                        End If
                        AddDatePickerRow()
                    Next
                    ' Reset before the else branch ends. An exception inside the loop skips this
                    ' line, and the Catch resets the flag instead.
                    IsUpdating = False
                Else
                    ' Uses AnzahlZeilen here, where LoadRowDates uses Rows.Count, to find the last
                    ' row. An empty result again gives index -1, which throws and goes to the
                    ' Catch.
                    Dim row As DataRow = data.Tabelle.Rows(data.AnzahlZeilen - 1)
                    If Not row.Item("Field1") Is System.DBNull.Value Then
                        DatePickerRows(RowCount - 1).StartPicker.Format = DateTimePickerFormat.Short
                        DatePickerRows(RowCount - 1).StartPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DatePickerRows(RowCount - 1).StartPicker.Value = row.Item("Field1")
                    End If
                    If Not row.Item("Field2") Is System.DBNull.Value Then
                        DatePickerRows(RowCount - 1).EndPicker.Format = DateTimePickerFormat.Short
                        DatePickerRows(RowCount - 1).EndPicker.CustomFormat = DatabaseUpdater.GetShortDatePattern()
                        DatePickerRows(RowCount - 1).EndPicker.Value = row.Item("Field2")
                    End If
                    DatePickerRows(RowCount - 1).Sequence = row.Item("MEP_FIN").ToString
                End If
                Exit Do
            Loop

            ' As in LoadRowDates, every picker row is enabled or disabled according to AccessLevel
            ' after the load, and this also happens when measurePointId is 0.
            Dim canEdit As Boolean = AccessLevel > 1
            If canEdit Then
                For Each pickerRow As DatePickerRow In DatePickerRows
                    pickerRow.StartPicker.Enabled = True
                    pickerRow.EndPicker.Enabled = True
                Next
            Else
                For Each pickerRow As DatePickerRow In DatePickerRows
                    pickerRow.StartPicker.Enabled = False
                    pickerRow.EndPicker.Enabled = False
                Next
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "txtOnly")
            IsUpdating = False
            Exit Sub
        End Try
    End Sub


End Class
