' Opens the editor form that matches the active overview tab for the row selected in PagesGrid,
' then puts back the grid's scroll position and selection after the editor closes.
' OpenSelectedRecord first saves the column 0 ids of all selected rows, the index of one selected
' row and the first displayed row. A Select Case on PrintHelpers.CurrentTab then creates the
' editor, hands it the record id and, for most tabs, fills its navigation combo with one id and
' caption entry per grid row. Some tabs also collect marked rows into the shared MitsArr field, or
' work out a permission level from id lists and a record lock. One shared block then shows the
' editor modally, sets frmMain.Baumrecht to 2 while it is open, disposes it and calls
' RefreshTabData before the saved selection is applied again.
Partial Public Class frmUeber
    Inherits Form

#Region "Procedures"

    Private Sub OpenSelectedRecord()
        ' When OverViewProcess is False, StartProcessing runs in place of opening anything, and
        ' the method returns before the grid is read.
        If Not OverViewProcess Then
            StartProcessing()
            Exit Sub
        End If

        ' NeueId is kept as a String because most editors take ObjID as text. It stays Nothing for
        ' tabs that set the id directly, such as SiGePlanDirekt and Begehungsprotokoll.
        Dim NeueId As String = Nothing
        ' Editor is typed as Object so that every branch can store a different form class. Each
        ' use casts it back, and only a non-Nothing Editor reaches the shared show-and-dispose
        ' block after the Select.
        Dim Editor As Object = Nothing
        'Formular selektieren
        Cursor.Current = Cursors.WaitCursor

        ' With no selected row there is no record to open, so the tab help is shown instead and
        ' nothing else runs.
        If Me.PagesGrid.SelectedRows.Count = 0 Then
            ShowTabHelp()
            Exit Sub
        End If
        'Markierte Zeile(n) sichern
        Dim frmSaveID As New List(Of Integer)
        ' The ids are saved instead of row indexes because RefreshTabData reloads the grid after
        ' the editor closes, and rows can move or disappear.
        For i As Integer = 0 To PagesGrid.Rows.Count - 1
            If PagesGrid.Rows(i).Selected Then
                ' Column 0 must hold text that CInt can convert. This loop runs before the Try, so
                ' an empty or non-numeric cell here is not handled by the Catch below.
                frmSaveID.Add(CInt(PagesGrid.Rows(i).Cells(0).Value.ToString))
            End If
        Next

        ' SaveRow is the index of one selected row, used later to set the current cell again.
        ' FirstDisplayed keeps the scroll position so the view does not jump back to the top after
        ' the refresh.
        Dim SaveRow As Integer = Me.PagesGrid.SelectedRows(0).Index
        Dim FirstDisplayed As Integer = Me.PagesGrid.FirstDisplayedScrollingRowIndex

        ' Any exception raised while an editor is built or shown, or while the selection is
        ' restored, is reported through the Catch at the end instead of leaving the overview.
        Try
            ' Each tab reads its own id column from the selected row, builds its own editor class
            ' and sets ObjAction 2 where the editor has one. A tab that is not listed falls to
            ' Case Else and returns without opening anything.
            Select Case PrintHelpers.CurrentTab
                Case SelectedTabNames.Mitarbeiter
                    ' MitsArr is a field outside this method. Clearing it first means it holds
                    ' only rows of the grid now shown, namely those whose column 136186 text
                    ' contains the LookupString(326360) text.
                    MitsArr.Clear()
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(325170)).Value.ToString
                    Editor = New frmMitarbeiter_II
                    With CType(Editor, frmMitarbeiter_II)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            ' Each navigation entry pairs the row's id with a caption made from
                            ' two columns joined by the LookupString(10201) separator, so the
                            ' editor can step through every row in the grid's current order.
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(325170)).Value), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(12576)).Value.ToString & ResourceStrings.LookupString(10201) & Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(12600)).Value.ToString))
                            If dgr.Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                                MitsArr.Add(dgr.Cells(ResourceStrings.LookupString(325170)).Value)
                            End If
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                        ' Editierung is a form field and is reset to False only for this tab and
                        ' Nachunternehmer before their editors open.
                        Editierung = False
                    End With
                Case SelectedTabNames.Nachunternehmer
                    MitsArr.Clear()
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(85257)).Value.ToString
                    Editor = New frmNachunternehmer
                    With CType(Editor, frmNachunternehmer)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(85257)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(13887)).Value.ToString))
                            If dgr.Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                                MitsArr.Add(dgr.Cells(ResourceStrings.LookupString(85257)).Value)
                            End If
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                        Editierung = False
                    End With
                Case SelectedTabNames.Arbeitsmittel
                    MitsArr.Clear()
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(49221)).Value.ToString
                    Editor = New frmArbeitsmittel
                    With CType(Editor, frmArbeitsmittel)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(49221)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(77981)).Value.ToString))
                            If dgr.Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                                MitsArr.Add(dgr.Cells(ResourceStrings.LookupString(61675)).Value)
                            End If
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Arbeitsmittelpruefung
                    ' Arbeitsmittelpruefung, PSA, PSAPruefung and most tabs below only fill the
                    ' navigation list. They neither clear nor fill MitsArr, so it keeps whatever
                    ' an earlier call left in it.
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1092)).Value.ToString
                    Editor = New frmArbeitsmittelpruefung
                    With CType(Editor, frmArbeitsmittelpruefung)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(1092)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(62182)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.PSA
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(49557)).Value.ToString
                    Editor = New PsaForm
                    With CType(Editor, PsaForm)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(49557)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(78865)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.PSAPruefung
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(14864)).Value.ToString
                    Editor = New frmPSApruefung
                    With CType(Editor, frmPSApruefung)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(14864)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(14463)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Gefahrstoff
                    MitsArr.Clear()
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(241406)).Value.ToString
                    Editor = New frmGefahrstoff
                    With CType(Editor, frmGefahrstoff)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(241406)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(240820)).Value.ToString))
                            If dgr.Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                                MitsArr.Add(dgr.Cells(ResourceStrings.LookupString(241406)).Value)
                            End If
                        Next
                        ' Only ObjID is set here. ObjAction keeps the value frmGefahrstoff gives
                        ' it itself, and the same holds for Aushang and both mobile tabs.
                        .ObjID = NeueId
                    End With
                Case SelectedTabNames.Unfaelle
                    MitsArr.Clear() '(Mitarbeiter)
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(325323)).Value.ToString
                    Editor = New frmUnfallstatistik
                    With CType(Editor, frmUnfallstatistik)
                        ' dt becomes the row's date text or an empty string. It decides whether
                        ' the navigation caption gets a date suffix.
                        Dim dt As String
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            ' A cell whose text has 0 or 1 characters counts as having no date.
                            ' Longer text is parsed with CDate and written again with
                            ' ToShortDateString in the current culture, so text that is not a date
                            ' throws and ends in the Catch.
                            If dgr.Cells(ResourceStrings.LookupString(262604)).Value.ToString.Length > 1 Then
                                dt = CDate(dgr.Cells(ResourceStrings.LookupString(262604)).Value.ToString).ToShortDateString
                            Else
                                dt = ""
                            End If
                            ' Rows without a date show only the column 533754 text. Dated rows add
                            ' the LookupString(10201) separator and the short date.
                            If dt = "" Then
                                .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(325323)).Value), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(533754)).Value.ToString))
                            Else
                                .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(325323)).Value), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(533754)).Value.ToString & ResourceStrings.LookupString(10201) & dt))
                            End If
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Baustellen
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(93992)).Value.ToString
                    Editor = New frmBaustelle
                    With CType(Editor, frmBaustelle)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(93992)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(43860)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Objekte
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(93992)).Value.ToString
                    Editor = New frmObjekt
                    With CType(Editor, frmObjekt)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(93992)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(43860)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.UnterwNachweis
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(54418)).Value.ToString
                    Editor = New frmUnterwNachweis
                    With CType(Editor, frmUnterwNachweis)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(54418)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(12669)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Unterweisungen
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(81071)).Value.ToString
                    Editor = New frmUnterweisung
                    With CType(Editor, frmUnterweisung)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(81071)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(53036)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Qualifikationen
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(54450)).Value.ToString
                    Editor = New frmQualifikation
                    With CType(Editor, frmQualifikation)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(54450)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(12567)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Schulungen
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(79908)).Value.ToString
                    Editor = New frmSchulungen
                    With CType(Editor, frmSchulungen)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(79908)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(53036)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Schulungsorte
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(369892)).Value.ToString
                    Editor = New frmSchulungsort
                    With CType(Editor, frmSchulungsort)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(369892)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(369722)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                ' Both tabs use frmAmvUntersuchung and differ only in bVorsorge, which is True for
                ' AMVUntersuchung and False for Eignungsuntersuchung. The record id comes from
                ' column 105929, while the navigation ids come from column 14062.
                Case SelectedTabNames.AMVUntersuchung, SelectedTabNames.Eignungsuntersuchung
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(105929)).Value.ToString
                    If PrintHelpers.CurrentTab = SelectedTabNames.AMVUntersuchung Then
                        Editor = New frmAmvUntersuchung
                        With CType(Editor, frmAmvUntersuchung)
                            For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                                .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(14062)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(12633)).Value.ToString))
                            Next
                            .bVorsorge = True
                        End With
                    Else
                        Editor = New frmAmvUntersuchung
                        With CType(Editor, frmAmvUntersuchung)
                            For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                                .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(14062)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(12633)).Value.ToString))
                            Next
                            .bVorsorge = False
                        End With
                    End If

                    ' ObjID and ObjAction are set after the If, so both branches share one
                    ' assignment.
                    With CType(Editor, frmAmvUntersuchung)
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                ' The group editor uses the same bVorsorge split as above: Untersuchgruppe gives
                ' True and Eiguntersgruppe gives False. It is set before the navigation list is
                ' filled.
                Case SelectedTabNames.Untersuchgruppe, SelectedTabNames.Eiguntersgruppe
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(102616)).Value.ToString
                    Editor = New frmAmvUngGrp
                    With CType(Editor, frmAmvUngGrp)
                        If PrintHelpers.CurrentTab = SelectedTabNames.Untersuchgruppe Then
                            .bVorsorge = True
                        Else
                            .bVorsorge = False
                        End If
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(110020)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(106064)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Personaleinsatz
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(227)).Value.ToString
                    Editor = New frmPersonaleinsatz
                    With CType(Editor, frmPersonaleinsatz)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(227)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(12793)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                ' The permission level am starts at the user's access right and may be raised to 1
                ' by three checks below. A row in the excluded list stops the method before any
                ' editor exists.
                Case SelectedTabNames.Gefaehrdungsbeurteilung
                    Dim am As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(81815))
                    ' A DBNull in column 1777 skips both id list checks, so am keeps the access
                    ' right for the lock call.
                    If Not Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1777)).Value Is DBNull.Value Then
                        ' When the id is in _excludedIds, the message is shown and the method ends
                        ' at once. The cursor is reset here because this exit skips the reset at
                        ' the end.
                        If DatabaseUpdater._excludedIds.Contains(CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1777)).Value.ToString)) Then
                            am = 0
                            MsgBox(ResourceStrings.LookupString(533743), MsgBoxStyle.OkOnly)
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                        ' An id in _primaryIds forces am to 1 whatever GetAccessRight returned.
                        If DatabaseUpdater._primaryIds.Contains(CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1777)).Value.ToString)) Then
                            am = 1
                        End If
                    End If
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(144166)).Value.ToString

                    ' The editor is created with two database connections from AppGlobals and
                    ' registered in HazardAssessmentActions.ActiveAssessmentForm before the lock
                    ' is tried. The refused-lock branch must undo both.
                    Editor = New Gefährdungsbeurteilungen.frmGefährdungsfenster(AppGlobals.FDB, AppGlobals.SecondaryConnection)
                    HazardAssessmentActions.ActiveAssessmentForm = CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster)

                    ' TryAcquireLock is called with the record id and the current am. A result of
                    ' 2 cancels the open, 1 forces am to 1, and any other value leaves am as it
                    ' is.
                    Dim bfArr As Integer = DatabaseMaintenance.TryAcquireLock(CInt(NeueId), am, False)
                    ' On 2 the registration is cleared and the form disposed, because this editor
                    ' will never reach the shared ShowDialog and Dispose block.
                    If bfArr = 2 Then
                        HazardAssessmentActions.ActiveAssessmentForm = Nothing
                        CType(Editor, Form).Dispose()
                        Exit Sub
                    ElseIf bfArr = 1 Then
                        am = 1
                    End If
                    ' A row whose column 158905 text contains the LookupString(326360) text also
                    ' forces am to 1. For example, an access right of 2 with a lock result of 0
                    ' still ends as 1 if this text is present.
                    If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(158905)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                        am = 1
                    End If
                    ' The final am becomes GefBerechtigung. The following lines copy global
                    ' settings, paths and user options into the form, because it gets these values
                    ' only through properties.
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).GefBerechtigung = am
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).MassLoe = AppGlobals.TableNames.IsGridEditable
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).LiDatenbanken = AppGlobals.MenuAccessLevels
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).MassSpeichern = AppGlobals.TableNames.IsSortEnabled
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).MassBearbeiten = AppGlobals.TableNames.IsFilterEnabled

                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).ReportDef = DatabaseUpdater.UserReportName
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).UserDocPath = DatabaseUpdater.ReportFolderPath
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).PathFixed = DatabaseUpdater.FixedDocPath
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).UserDataPath = DatabaseUpdater.DataFolderPath
                    ' StrMisc and StrLLPfad are AppDirectory followed by entries 6 and 1 of
                    ' DataFolderNames, so that array must have at least seven entries.
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).StrMisc = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6)
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).StrLLPfad = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(1)
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).Rechtschreib = My.Settings.Rechtschreib
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).OrgUnit = CInt(OrgUnit)
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).showOldMass = AppGlobals.TableNames.ShowOldMeasures

                    ' AmsIstScharf and AmsLogoDatei are set only when checkAmsNr accepts the
                    ' number from getAmsNr. Otherwise they keep the form's defaults.
                    If clsAms.checkAmsNr(clsAms.getAmsNr(), True, False) Then
                        CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).AmsIstScharf = True
                        CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).AmsLogoDatei = DatabaseUpdater.AmsLogoFile
                    End If

                    ' Editorrecht is a separate access right, looked up under another key than the
                    ' one that gives am.
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).Editorrecht = AppGlobals.GetAccessRight(ResourceStrings.LookupString(310))
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).EditorLoeFrage = AppGlobals.TableNames.IsImportEnabled

                    ' This editor takes ObjId as an Integer and its mode from the
                    ' Gefährdungsbeurteilungen.EditMode enum, unlike the other editors, which take
                    ' ObjAction 2.
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).ObjId = CInt(NeueId)
                    CType(Editor, Gefährdungsbeurteilungen.frmGefährdungsfenster).ObjAction = Gefährdungsbeurteilungen.EditMode.Aendern
                ' GefBuWk runs the same id list, lock and marker checks as the tab above. Its form
                ' is created only after the lock succeeds, so a refused lock can return without
                ' cleanup, and the lock is released once the dialog closes.
                Case SelectedTabNames.GefBuWk
                    Dim am As Integer = AppGlobals.GetAccessRight(ResourceStrings.LookupString(81815))
                    If Not Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1777)).Value Is DBNull.Value Then
                        If DatabaseUpdater._excludedIds.Contains(CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1777)).Value.ToString)) Then
                            am = 0
                            MsgBox(ResourceStrings.LookupString(533546), MsgBoxStyle.OkOnly)
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End If
                        If DatabaseUpdater._primaryIds.Contains(CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(1777)).Value.ToString)) Then
                            am = 1
                        End If
                    End If
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(144166)).Value.ToString
                    ' The lock results mean the same here: 2 ends the method and 1 forces am to 1.
                    Dim bfArr As Integer = DatabaseMaintenance.TryAcquireLock(CInt(NeueId), am, False)
                    If bfArr = 2 Then
                        Exit Sub
                    ElseIf bfArr = 1 Then
                        am = 1
                    End If

                    If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(158905)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                        am = 1
                    End If

                    ' BeginProcessForm receives the record number, mode 1, the calling form's name
                    ' and the final am as PermissionLevel.
                    Editor = New BeginProcessForm
                    CType(Editor, BeginProcessForm).HauptNr = CInt(NeueId)
                    CType(Editor, BeginProcessForm).Begartpara = 1
                    CType(Editor, BeginProcessForm).Hauptname = Me.Name
                    CType(Editor, BeginProcessForm).PermissionLevel = am
                    ' meShow False, the suspended layout and Visible False are all set before the
                    ' shared block shows the form modally.
                    CType(Editor, BeginProcessForm).meShow = False

                    CType(Editor, BeginProcessForm).SuspendLayout()

                    CType(Editor, BeginProcessForm).Visible = False

                    ' The entry counter is incremented only in debug mode and does not affect how
                    ' the form opens.
                    If DatabaseUpdater.DebugMode Then
                        DatabaseUpdater.IncrementEntryCount(ResourceStrings.LookupString(533578))
                    End If
                ' The three SiGePlan tabs share one id column. The form class is chosen by the
                ' row's column 34072 value, not by the tab.
                Case SelectedTabNames.SiGePlanClassic, SelectedTabNames.SiGePlanAlternative, SelectedTabNames.SiGePlanNeu
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(34115)).Value.ToString
                    ' Values 0, 1 and 2 select the three start forms. Any other value leaves
                    ' Editor as Nothing, so nothing is shown and only the selection is restored.
                    Select Case CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(34072)).Value.ToString)
                        Case 0
                            Editor = New frmSigePlanStart
                            CType(Editor, frmSigePlanStart).ObjID = CInt(NeueId)
                            CType(Editor, frmSigePlanStart).ObjAction = 2
                            ' OrgRecht is raised to 1 only for rows carrying the
                            ' LookupString(326360) text in column 136186. The same test is
                            ' repeated for each start form below.
                            If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                                CType(Editor, frmSigePlanStart).OrgRecht = 1
                            End If

                        Case 1
                            Editor = New frmSigeAlternativeStart
                            CType(Editor, frmSigeAlternativeStart).ObjID = CInt(NeueId)
                            CType(Editor, frmSigeAlternativeStart).ObjAction = 2
                            If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                                CType(Editor, frmSigeAlternativeStart).OrgRecht = 1
                            End If
                        Case 2
                            Editor = New frmSgpClsStart
                            CType(Editor, frmSgpClsStart).ObjID = CInt(NeueId)
                            CType(Editor, frmSgpClsStart).ObjAction = 2
                            If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                                CType(Editor, frmSgpClsStart).OrgRecht = 1
                            End If
                    End Select
                ' The id comes straight from column 227 into ObjID, so NeueId stays Nothing for
                ' this tab.
                Case SelectedTabNames.SiGePlanDirekt
                    Editor = New frmSigeDirektstart
                    CType(Editor, frmSigeDirektstart).ObjID = CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(227)).Value.ToString)
                    CType(Editor, frmSigeDirektstart).ObjAction = 2
                    If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(136186)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then
                        CType(Editor, frmSigeDirektstart).OrgRecht = 1
                    End If

                Case SelectedTabNames.Begehungsprotokoll
                    ' When column 548273 equals the LookupString(71513) text, the row opens in
                    ' frmSgpClsStart. Any other text opens InspectionLogForm. The shared block
                    ' sets the id again from the same test and adds the end date and window style
                    ' for InspectionLogForm.
                    If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(548273)).Value.ToString = ResourceStrings.LookupString(71513) Then
                        Editor = New frmSgpClsStart
                        CType(Editor, frmSgpClsStart).ObjID = CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(34115)).Value.ToString)
                        CType(Editor, frmSgpClsStart).ObjAction = 2
                    Else
                        Editor = New InspectionLogForm 'Begehungsprotokoll
                        CType(Editor, InspectionLogForm).SigeplanID = CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(34115)).Value.ToString)
                    End If
                ' Aushang marks rows for MitsArr using column 53167 and the LookupString(78636)
                ' text, not the column and text used by the other tabs.
                Case SelectedTabNames.Aushang
                    MitsArr.Clear()
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(149081)).Value.ToString
                    Editor = New frmAushang

                    For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                        CType(Editor, frmAushang).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(149081)).Value), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(13887)).Value.ToString))
                        If dgr.Cells(ResourceStrings.LookupString(53167)).Value.ToString.Contains(ResourceStrings.LookupString(78636)) Then
                            MitsArr.Add(dgr.Cells(ResourceStrings.LookupString(149081)).Value)
                        End If
                    Next

                    CType(Editor, frmAushang).ObjID = NeueId
                ' Three tabs share frmDokumente and the same id column. The marker for MitsArr is
                ' read from column 16170.
                Case SelectedTabNames.DokumenteFirma, SelectedTabNames.Vorank, SelectedTabNames.Betriebsanweisung
                    MitsArr.Clear()
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(52189)).Value.ToString
                    Editor = New frmDokumente
                    With CType(Editor, frmDokumente)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(52189)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(80282)).Value.ToString))
                            If dgr.Cells(ResourceStrings.LookupString(16170)).Value.ToString.Contains(ResourceStrings.LookupString(326360)) Then 'AMS Vorank > Sub-Tabelle beachten!
                                MitsArr.Add(dgr.Cells(ResourceStrings.LookupString(52189)).Value)
                            End If
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                ' frmUnterlage gets only the id and edit mode, with no navigation list.
                Case SelectedTabNames.Unterlagen
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(325182)).Value.ToString
                    Editor = New frmUnterlage
                    With CType(Editor, frmUnterlage)
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With
                Case SelectedTabNames.Benutzer
                    ' Object.Equals matches only when the cell holds an Integer equal to 1. A 1
                    ' stored as another numeric type, such as Long, does not match.
                    If Object.Equals(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(241915)).Value, 1) Then
                        MsgBox(ResourceStrings.LookupString(533927), MsgBoxStyle.Information, ResourceStrings.LookupString(29299)) 'wenn gewählte Zeile Public Users ist nichts unternehmen
                        Exit Sub
                    End If
                    Dim srvA As Boolean = False
                    Dim ownA As Boolean = False
                    ' srvA is True for user id 1 or for a server or user administrator. Or
                    ' evaluates all three operands, and any one of them is enough.
                    If lorreVel.JVDB.gSQLAktUserID = 1 Or lorreVel.JVDB.gAktUserIsSrvAdm Or lorreVel.JVDB.gAktUserIsUsrAdm Then
                        srvA = True
                    End If
                    ' A user without admin rights may still open the user editor, but only when
                    ' the row's column 0 id equals their own user id. In that case ownA is also
                    ' set.
                    If Not srvA Then
                        If lorreVel.JVDB.gSQLAktUserID = CInt(Me.PagesGrid.SelectedRows(0).Cells(0).Value.ToString) Then
                            ownA = True
                            srvA = True
                        End If
                    End If
                    If srvA Then
                        NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(241915)).Value.ToString
                        Editor = New frmUsrMngr
                        ' With ownA set, the navigation list stays empty, so frmUsrMngr cannot
                        ' step on to other users.
                        If Not ownA Then
                            For Each dgr As DataGridViewRow In Me.PagesGrid.Rows 'Vom eigenen Rechner aus darf ich nicht meine eigenen Rechte temporär einschränken
                                ' Rows whose column 85685 text equals the LookupString(533993)
                                ' text are left out of the navigation list.
                                If Not String.Equals(ResourceStrings.LookupString(533993), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(85685)).Value.ToString) Then
                                    CType(Editor, frmUsrMngr).JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(241915)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(85685)).Value.ToString))
                                End If
                            Next
                        End If

                        CType(Editor, frmUsrMngr).ObjID = NeueId
                        CType(Editor, frmUsrMngr).ObjAction = 2
                    Else
                        ' Users without admin rights on another user's row get the read-only group
                        ' rights view. Its navigation list is built from a database query, not
                        ' from the grid.
                        Editor = New UserGroupRightsForm
                        Dim dbv As New lorreVel.DatenbankVerbindung(ResourceStrings.LookupString(33196))
                        dbv.Verbinden(ResourceStrings.LookupString(270585), "", False, True, True)

                        Dim sSql As String
                        Dim dbd As New lorreVel.DBDaten(dbv)
                        Dim dico As New Dictionary(Of Integer, String)
                        ' Both FillIdNameMap calls write into the same dictionary, so an id
                        ' returned by both keeps a single entry.
                        DatabaseMaintenance.FillIdNameMap(dico, ResourceStrings.LookupString(515282))
                        DatabaseMaintenance.FillIdNameMap(dico, ResourceStrings.LookupString(515950))

                        Dim resort As New SortedList(Of String, Integer)
                        For Each kvp As KeyValuePair(Of Integer, String) In dico

                            ' For each name a query is built by putting the name between two fixed
                            ' fragments. The name goes into the SQL text as it is.
                            sSql = ResourceStrings.LookupString(270562) & kvp.Value & ResourceStrings.LookupString(22239)
                            dbd.HoleDaten(sSql, True, False)

                            ' A name whose query returns no rows goes to ReleaseRecordLock and
                            ' stays off the list. Names with rows are kept.
                            If dbd.AnzahlZeilen = 0 Then
                                DatabaseMaintenance.ReleaseRecordLock(kvp.Value)
                            Else
                                ' SortedList orders the navigation entries by name. Two ids with
                                ' the same name make Add throw, which ends in the Catch below.
                                resort.Add(kvp.Value, kvp.Key)
                            End If
                        Next

                        For Each kvp As KeyValuePair(Of String, Integer) In resort
                            CType(Editor, UserGroupRightsForm)._navigationCombo.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(kvp.Value, kvp.Key))

                        Next
                        ' When every name was dropped, the user gets a message and the method
                        ' returns before the form is shown.
                        If CType(Editor, UserGroupRightsForm)._navigationCombo.jvCboNavLst.Count = 0 Then
                            MsgBox(ResourceStrings.LookupString(510001), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            Exit Sub
                        End If

                        ' The selected grid row supplies the subject text and id. bPerson True
                        ' marks this view as opened for a single user.
                        CType(Editor, UserGroupRightsForm).txtSubject = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(85685)).Value.ToString
                        CType(Editor, UserGroupRightsForm).ID = CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(241915)).Value.ToString)
                        CType(Editor, UserGroupRightsForm).bPerson = True

                    End If
                Case SelectedTabNames.Benutzergruppe
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(516176)).Value.ToString
                    Editor = New frmUsrGrpMngr
                    With CType(Editor, frmUsrGrpMngr)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(516176)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(510696)).Value.ToString))
                        Next
                        .ObjID = NeueId
                        .ObjAction = 2
                    End With

                ' The mobile device editor gets its id and a navigation list but no ObjAction.
                Case SelectedTabNames.MobileGeraete
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(227)).Value.ToString
                    Editor = New frmMblCst
                    With CType(Editor, frmMblCst)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(227)).Value.ToString), Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(144257)).Value.ToString))
                        Next
                        .ObjID = NeueId
                    End With
                Case SelectedTabNames.MobileVorgaenge
                    NeueId = Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(227)).Value.ToString
                    Editor = New frmMblVorgang
                    With CType(Editor, frmMblVorgang)
                        For Each dgr As DataGridViewRow In Me.PagesGrid.Rows
                            ' The caption joins two columns with the LookupString(46737)
                            ' separator.
                            Dim snm As String = Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(222945)).Value.ToString & ResourceStrings.LookupString(46737) & Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(150743)).Value.ToString
                            ' Captions longer than 35 characters are cut to 33 characters plus the
                            ' LookupString(1970) suffix. A 40-character caption becomes 33
                            ' characters plus the suffix, and one of exactly 35 stays whole.
                            If snm.Length > 35 Then snm = snm.Substring(0, 33) & ResourceStrings.LookupString(1970)
                            .JvCboNavII1.jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(CInt(Me.PagesGrid.Rows(dgr.Index).Cells(ResourceStrings.LookupString(227)).Value.ToString), snm))
                        Next
                        .ObjID = NeueId
                    End With
                Case Else
                    Exit Sub
            End Select

            ' Every branch that built an editor ends up here. The form is shown modally, disposed
            ' and the grid refreshed, all in this one place.
            If Not Editor Is Nothing Then
                ' The tab is captured before the dialog opens, so the refresh below uses the tab
                ' that was active when the editor started.
                Dim editierter As SelectedTabNames = PrintHelpers.CurrentTab
                FadeEffect.BeginFadeIn(Me, False)
                ' frmMain.Baumrecht is set to 2 while the editor is open, and its earlier value is
                ' restored after the dialog closes.
                Dim oldbaumrecht As Integer = My.Forms.frmMain.Baumrecht
                My.Forms.frmMain.Baumrecht = 2
                ' The Begehungsprotokoll editor is set up again here from the same column test
                ' used in the Select.
                If PrintHelpers.CurrentTab = SelectedTabNames.Begehungsprotokoll Then
                    If Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(548273)).Value.ToString = ResourceStrings.LookupString(71513) Then
                        CType(Editor, frmSgpClsStart).ObjID = CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(34115)).Value.ToString)
                        CType(Editor, frmSgpClsStart).ObjAction = 2

                    Else
                        CType(Editor, InspectionLogForm).SigeplanID = CInt(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(34115)).Value.ToString)
                        ' A DBNull end date becomes CDate(Nothing), the default Date value,
                        ' instead of an exception from CDate(DBNull).
                        If Not Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(533974)).Value Is DBNull.Value Then
                            CType(Editor, InspectionLogForm).Endedatum = CDate(Me.PagesGrid.SelectedRows(0).Cells(ResourceStrings.LookupString(533974)).Value)
                        Else
                            CType(Editor, InspectionLogForm).Endedatum = CDate(Nothing)
                        End If
                        ' InspectionLogForm is made resizable and given minimize and maximize
                        ' buttons before it opens.
                        CType(Editor, InspectionLogForm).MaximizeBox = True
                        CType(Editor, InspectionLogForm).MinimizeBox = True
                        CType(Editor, InspectionLogForm).FormBorderStyle = FormBorderStyle.Sizable
                    End If
                End If

                Dim rt As DialogResult
                ' The hazard assessment window opens without an owner. Every other editor opens
                ' with this form as owner, so it stays on top of the overview.
                If PrintHelpers.CurrentTab = SelectedTabNames.Gefaehrdungsbeurteilung Then
                    rt = CType(Editor, Form).ShowDialog
                Else
                    rt = CType(Editor, Form).ShowDialog(Me)
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here once DialogResult rt has been read.
                CType(Editor, Form).Dispose()

                ' Only GefBuWk releases its lock here. For Gefaehrdungsbeurteilung, this method
                ' does not release the lock taken earlier.
                If PrintHelpers.CurrentTab = SelectedTabNames.GefBuWk Then
                    DatabaseMaintenance.ReleaseLock(CInt(NeueId))
                End If
                My.Forms.frmMain.Baumrecht = oldbaumrecht
                FadeEffect.BeginFadeOut(Me)
                ' Any change made to PrintHelpers.CurrentTab while the dialog was open is undone
                ' before RefreshTabData reloads the grid.
                PrintHelpers.CurrentTab = editierter
                ' After the reload, row count and order can differ from before, so every index
                ' used below is checked against the new grid.
                RefreshTabData()
            End If
            ' Setting FirstDisplayedScrollingRowIndex throws for a row that is out of range,
            ' hidden or frozen. For example, a saved value of 12 is skipped when the reloaded grid
            ' has only 10 rows.
            If FirstDisplayed >= 0 AndAlso FirstDisplayed < PagesGrid.Rows.Count AndAlso PagesGrid.Rows(FirstDisplayed).Visible AndAlso Not PagesGrid.Rows(FirstDisplayed).Frozen Then
                Me.PagesGrid.FirstDisplayedScrollingRowIndex = FirstDisplayed
            End If
            ' SaveRow is used only if it still exists. With SaveRow 5 and a grid now holding 5
            ' rows, 5 <= 4 fails and the current row is not set again.
            If SaveRow <= Me.PagesGrid.Rows.Count - 1 Then
                Me.PagesGrid.Rows(SaveRow).Selected = True
                ' The current cell goes to the first visible column, because setting CurrentCell
                ' to a hidden cell throws.
                For i As Integer = 0 To Me.PagesGrid.Columns.Count - 1
                    If Me.PagesGrid.Columns(i).Visible Then
                        Me.PagesGrid.CurrentCell = Me.PagesGrid.Rows(SaveRow).Cells(i)
                        Exit For
                    End If
                Next
            End If
            ' The selection is rebuilt from the saved column 0 ids, so rows that moved after the
            ' reload are selected again. This overrides the SaveRow selection unless that row's id
            ' was saved too.
            For i As Integer = 0 To Me.PagesGrid.Rows.Count - 1
                If frmSaveID.Contains(CInt(Me.PagesGrid.Rows(i).Cells(0).Value.ToString)) Then
                    Me.PagesGrid.Rows(i).Selected = True
                Else
                    Me.PagesGrid.Rows(i).Selected = False
                End If
            Next
            ' When none of the saved ids are left in the grid, the first row is selected so the
            ' overview always has a selection if it has any rows.
            If Me.PagesGrid.SelectedRows.Count = 0 Then
                If Me.PagesGrid.Rows.Count > 0 Then
                    Me.PagesGrid.Rows(0).Selected = True
                End If
            End If

        Catch ex As Exception
            ' Errors from building, showing or refreshing the editor are passed to jvErr, so a
            ' failing editor does not leave the overview.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        ' The default cursor is set again after the Try, whether it finished normally or through
        ' the Catch.
        Cursor.Current = Cursors.Default
    End Sub

#End Region

End Class
