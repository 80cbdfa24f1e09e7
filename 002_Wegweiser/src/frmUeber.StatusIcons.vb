' Adds two behaviours to the form: painting a status icon and tooltip into one grid column, and
' opening an overview dialog for the selected tab. The CellPainting handler reads
' PrintHelpers.CurrentTab and the case-mode settings on DatabaseUpdater. It then maps the text in
' a status column of the painted row to an image from My.Resources and a looked-up tooltip,
' writing both into the icon cell while that cell is still empty. The overview routine loads two
' tables for the current tab, turns their ID columns into integer lists and hands them to a modal
' frmBedarf, replacing AppGlobals.ActiveTab only while the dialog is open. The column routine
' shows frmReportSpaltenauswahl modally between a fade-in and a fade-out of this form.
Imports System.Data.SqlClient
Imports Microsoft
Imports lorreVel

Partial Public Class frmUeber
    Inherits Form

    ''' <summary>
    ''' Runs for every cell the grid paints, including header cells with RowIndex -1, so it first
    ''' narrows to data rows of the icon column. Each block below is a Do loop that ends with Exit
    ''' Do, so it runs at most once and acts like an If on its Until condition.
    ''' </summary>
    Private Sub PaintStatusIcons(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles PagesGrid.CellPainting


        ' The first block runs on the Arbeitsmittel tab in any case mode, but on the PSA tab only
        ' when CaseModePsa equals the looked-up string; And and Or here evaluate all of their
        ' operands.
        Dim showStatus As Boolean = (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Arbeitsmittel) Or (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.PSA And DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764))
        ' Runs the body once when showStatus is True and skips it otherwise; the inner loop
        ' repeats the same test and adds no further condition.
        Do Until Not showStatus

            Do Until Not showStatus
                ' Header rows have RowIndex -1 and are excluded; the icon column's index is
                ' resolved by name on every paint.
                Dim isStatusCell As Boolean = (e.RowIndex > -1) And (e.ColumnIndex = PagesGrid.Columns(ResourceStrings.LookupString(102165)).Index)
                Dim row As DataGridViewRow
                Dim status As String

                Do Until Not isStatusCell
                    row = PagesGrid.Rows(e.RowIndex)
                    ' The icon is assigned only while the cell value is still Nothing, so the
                    ' mapping runs once per row and later paints reuse the stored image.
                    If row.Cells(ResourceStrings.LookupString(102165)).Value Is Nothing Then
                        ' On PSA this test is always true, because the outer condition already
                        ' required the same CaseModePsa match. On Arbeitsmittel it selects the
                        ' first mapping when CaseModeAm matches and the second mapping otherwise.
                        If (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.Arbeitsmittel And DatabaseUpdater.CaseModeAm = ResourceStrings.LookupString(23764)) Or (PrintHelpers.CurrentTab = AppGlobals.SelectedTabNames.PSA And DatabaseUpdater.CaseModePsa = ResourceStrings.LookupString(23764)) Then
                            ' The status text comes from a different column of the same row, and
                            ' that column must hold a value, since ToString is called on it
                            ' directly.
                            status = row.Cells(ResourceStrings.LookupString(135918)).Value.ToString
                            Select Case status
                                Case ResourceStrings.LookupString(23882)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                                Case ResourceStrings.LookupString(23764)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268085)
                                Case ResourceStrings.LookupString(24384)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxz
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(589037)
                                ' In this mapping, key 29313 and any unmatched status text get the
                                ' same icon and tooltip, so this case gives the same result as
                                ' Case Else.
                                Case ResourceStrings.LookupString(29313)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268059)
                                Case Else
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268059)
                            End Select
                        Else
                            ' The second mapping differs from the first only for key 24384, which
                            ' gets vxt with its own tooltip, and key 29313, which gets vxx and the
                            ' same tooltip as key 23882.
                            status = row.Cells(ResourceStrings.LookupString(135918)).Value.ToString
                            Select Case status
                                Case ResourceStrings.LookupString(23882)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                                Case ResourceStrings.LookupString(23764)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268085)
                                Case ResourceStrings.LookupString(24384)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxt
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268066)
                                Case ResourceStrings.LookupString(29313)
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268251)
                                Case Else
                                    row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxu
                                    row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(268059)
                            End Select
                        End If
                    End If
                    ' Handled stays False, so the grid still performs its default painting of the
                    ' cell and this handler only supplies the cell's data.
                    e.Handled = False
                    ' Exit Do on each level ends the one-pass loops, so control always reaches the
                    ' mobile-device block below.
                    Exit Do
                Loop
                Exit Do
            Loop
            Exit Do
        Loop


        ' Runs once, and only when the current tab is MobileGeraete; the block above acts only on
        ' Arbeitsmittel or PSA.
        Do Until PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.MobileGeraete
            Do Until PrintHelpers.CurrentTab <> AppGlobals.SelectedTabNames.MobileGeraete

                If (e.RowIndex > -1) And (e.ColumnIndex = PagesGrid.Columns(ResourceStrings.LookupString(102165)).Index) Then
                    Dim row = PagesGrid.Rows(e.RowIndex)
                    ' The write-once rule from above applies here too, but this mapping does not
                    ' look at any case-mode setting.
                    If row.Cells(ResourceStrings.LookupString(102165)).Value Is Nothing Then
                        Dim status As String = row.Cells(ResourceStrings.LookupString(135918)).Value.ToString
                        ' Only three status keys are mapped here. Any other text leaves the icon
                        ' cell Nothing, so this lookup repeats each time that cell is painted.
                        ' Keys 23764 and 24384 both get vxx but different tooltips, and key 29313
                        ' gets vxs, unlike in the mappings above.
                        Select Case status
                            Case ResourceStrings.LookupString(29313)
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxs
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(589021)
                                ' Each case also sets a tooltip on a second column of the same
                                ' row, not just on the icon cell.
                                row.Cells(ResourceStrings.LookupString(16143)).ToolTipText = ResourceStrings.LookupString(588919)
                            Case ResourceStrings.LookupString(23764)
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(589236)
                                row.Cells(ResourceStrings.LookupString(16143)).ToolTipText = ResourceStrings.LookupString(589229)
                            Case ResourceStrings.LookupString(24384)
                                row.Cells(ResourceStrings.LookupString(102165)).Value = My.Resources.vxx
                                row.Cells(ResourceStrings.LookupString(102165)).ToolTipText = ResourceStrings.LookupString(589285)
                                row.Cells(ResourceStrings.LookupString(16143)).ToolTipText = ResourceStrings.LookupString(589251)
                        End Select
                    End If
                    e.Handled = False
                End If
                Exit Do
            Loop
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Shows the report column selection dialog modally after passing this form's Name through
    ''' parentalForm. The dialog is disposed afterwards, because a form shown with ShowDialog is
    ''' hidden, not disposed, when it closes.
    ''' </summary>
    Private Sub ShowReportColumnDialog()

        Dim frmx As New frmReportSpaltenauswahl
        frmx.parentalForm = Me.Name
        ' The fade-in starts before the blocking ShowDialog call and the fade-out after it
        ' returns, so the pair brackets the dialog's lifetime.
        FadeEffect.BeginFadeIn(Me, False)
        frmx.ShowDialog()
        FadeEffect.BeginFadeOut(Me)
        frmx.Dispose()
    End Sub

    ''' <summary>
    ''' Each case loads two tables, shows an information message and stops if either table is empty,
    ''' collects integer IDs from both tables and passes them to a modal frmBedarf in overview mode.
    ''' Tabs not listed in the Select do nothing.
    ''' </summary>
    Private Sub OpenOverviewForTab(sender As Object, e As EventArgs)
        'Alle Personen kompakt


        Dim prt As String = ""
        ' Filled from the first table of whichever case runs; only one case runs per call, so the
        ' list starts empty. For example, rows whose ID column holds 4, 7 and 9 produce the list
        ' {4, 7, 9}.
        Dim liQuali As New List(Of Integer)
        Dim r As DataRow


        Select Case PrintHelpers.CurrentTab
            Case AppGlobals.SelectedTabNames.Qualifikationen
                'Personenliste
                Dim db As New DBDaten(AppGlobals.FDB)
                Dim dbmueb As New DBDaten(AppGlobals.FDB)
                ' HoleDaten is called on each object with a looked-up string. The resulting
                ' Tabelle of dbmueb supplies LiPers, and the Tabelle of db supplies LiQuali.
                dbmueb.HoleDaten(ResourceStrings.LookupString(589138), True, False)   'Mitarbeiter
                db.HoleDaten(ResourceStrings.LookupString(582331), True, False) 'Qualifikationen
                ' Or checks both counts. If either table has zero rows, the method shows the
                ' message and returns before any dialog is created.
                If db.AnzahlZeilen = 0 Or dbmueb.AnzahlZeilen = 0 Then
                    prt = ResourceStrings.LookupString(582287)
                    MsgBox(prt, vbInformation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                For Each r In db.Tabelle.Rows
                    ' Each ID is converted from its text with CInt, so an empty or non-numeric
                    ' cell throws.
                    liQuali.Add(CInt(r.Item(ResourceStrings.LookupString(47581)).ToString))
                Next
                Dim frmx As New frmBedarf()
                With frmx
                    ' All five cases configure frmBedarf the same way and differ only in the title
                    ' and in the lists passed in.
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""

                    .strTitel = ResourceStrings.LookupString(50049)   'Qualifikationen
                    .LiQuali = liQuali
                End With
                For Each r In dbmueb.Tabelle.Rows
                    ' LiPers is filled through Add on the new form's own list, so it must already
                    ' exist after construction; LiQuali, by contrast, is replaced by the list
                    ' built above.
                    frmx.LiPers.Add(CInt(r.Item(ResourceStrings.LookupString(14053)).ToString))
                Next
                ' ActiveTab is switched only for the lifetime of the modal dialog. Code that reads
                ' AppGlobals.ActiveTab while the dialog is open sees the overview's tab, and the
                ' previous value is restored once ShowDialog returns.
                Dim savedTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                AppGlobals.ActiveTab = PrintHelpers.CurrentTab
                FadeEffect.BeginFadeIn(Me, False)
                frmx.ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                AppGlobals.ActiveTab = savedTab
                ' Dispose is needed because ShowDialog leaves the closed form undisposed.
                frmx.Dispose()

            ' Unlike the other cases, ActiveTab is set to Arbeitsmittel2 instead of the current
            ' tab, the fade-in starts before LiPers is filled, and LiQuali is assigned just before
            ' ShowDialog rather than in the With block.
            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                'Arbeitsmittel, An- und Ausziehintervalle !!
                Dim db As New DBDaten(AppGlobals.FDB)
                Dim dbmueb As New DBDaten(AppGlobals.FDB)
                db.HoleDaten(ResourceStrings.LookupString(582354), True, False)
                dbmueb.HoleDaten(ResourceStrings.LookupString(582179), True, False)
                If db.AnzahlZeilen = 0 Or dbmueb.AnzahlZeilen = 0 Then
                    prt = ResourceStrings.LookupString(582168)
                    MsgBox(prt, vbInformation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                For Each r In db.Tabelle.Rows
                    liQuali.Add(CInt(r.Item(ResourceStrings.LookupString(582227)).ToString))
                Next
                Dim frmx As New frmBedarf()
                With frmx
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""

                    .strTitel = ResourceStrings.LookupString(49943)   'Arbeitsmittel
                End With

                FadeEffect.BeginFadeIn(Me, False)
                For Each r In dbmueb.Tabelle.Rows
                    frmx.LiPers.Add(CInt(r.Item(ResourceStrings.LookupString(49221)).ToString))
                Next
                Dim savedTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2
                frmx.LiQuali = liQuali
                frmx.ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                AppGlobals.ActiveTab = savedTab
                frmx.Dispose()


            ' Follows the same pattern as the Qualifikationen case, with its own table strings, ID
            ' column, empty-data message and title.
            Case AppGlobals.SelectedTabNames.UnterwNachweis

                Dim db As New DBDaten(AppGlobals.FDB)
                Dim dbmueb As New DBDaten(AppGlobals.FDB)
                dbmueb.HoleDaten(ResourceStrings.LookupString(582211), True, False)
                db.HoleDaten(ResourceStrings.LookupString(582548), True, False) 'Unterweisungsnachweise
                If db.AnzahlZeilen = 0 Or dbmueb.AnzahlZeilen = 0 Then
                    prt = ResourceStrings.LookupString(582626)
                    MsgBox(prt, vbInformation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                For Each r In db.Tabelle.Rows
                    liQuali.Add(CInt(r.Item(ResourceStrings.LookupString(54418)).ToString))
                Next
                Dim frmx As New frmBedarf()
                With frmx
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""

                    .strTitel = ResourceStrings.LookupString(582462)   'Unterweisungen
                    .LiQuali = liQuali
                End With
                For Each r In dbmueb.Tabelle.Rows
                    frmx.LiPers.Add(CInt(r.Item(ResourceStrings.LookupString(14053)).ToString))
                Next
                Dim savedTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                AppGlobals.ActiveTab = PrintHelpers.CurrentTab
                FadeEffect.BeginFadeIn(Me, False)
                frmx.ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                AppGlobals.ActiveTab = savedTab
                frmx.Dispose()


            ' Follows the same pattern again; the person IDs come from the same column name used
            ' by the Qualifikationen and Unterweisung cases.
            Case AppGlobals.SelectedTabNames.AMVUntersuchung

                Dim db As New DBDaten(AppGlobals.FDB)
                Dim dbmueb As New DBDaten(AppGlobals.FDB)
                dbmueb.HoleDaten(ResourceStrings.LookupString(582417), True, False)   'Personen
                db.HoleDaten(ResourceStrings.LookupString(581843), True, False) 'arbeitsmedizinische Untersuchungen
                If db.AnzahlZeilen = 0 Or dbmueb.AnzahlZeilen = 0 Then
                    prt = ResourceStrings.LookupString(581646)
                    MsgBox(prt, vbInformation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                For Each r In db.Tabelle.Rows
                    liQuali.Add(CInt(r.Item(ResourceStrings.LookupString(54413)).ToString))
                Next
                Dim frmx As New frmBedarf()
                With frmx
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""

                    .strTitel = ResourceStrings.LookupString(50114)   'arbeitsmedizinische Untersuchungen
                    .LiQuali = liQuali
                End With
                For Each r In dbmueb.Tabelle.Rows
                    frmx.LiPers.Add(CInt(r.Item(ResourceStrings.LookupString(14053)).ToString))
                Next
                Dim savedTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                AppGlobals.ActiveTab = PrintHelpers.CurrentTab
                FadeEffect.BeginFadeIn(Me, False)
                frmx.ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                AppGlobals.ActiveTab = savedTab
                frmx.Dispose()

            ' Shares the empty-data message and the ID column name with the AMVUntersuchung case,
            ' but loads its own tables and uses its own title.
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung

                'arbeitsmedizinische Vorsorgen
                Dim db As New DBDaten(AppGlobals.FDB)
                Dim dbmueb As New DBDaten(AppGlobals.FDB)
                dbmueb.HoleDaten(ResourceStrings.LookupString(581719), True, False)   'Personen
                db.HoleDaten(ResourceStrings.LookupString(581928), True, False) 'arbeitsmedizinische Vorsorgen
                If db.AnzahlZeilen = 0 Or dbmueb.AnzahlZeilen = 0 Then
                    prt = ResourceStrings.LookupString(581646)
                    MsgBox(prt, vbInformation, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If
                For Each r In db.Tabelle.Rows
                    liQuali.Add(CInt(r.Item(ResourceStrings.LookupString(54413)).ToString))
                Next
                Dim frmx As New frmBedarf()
                With frmx
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""

                    .strTitel = ResourceStrings.LookupString(49971)   'arbeitsmedizinische Vorsorgen
                    .LiQuali = liQuali
                End With
                For Each r In dbmueb.Tabelle.Rows
                    frmx.LiPers.Add(CInt(r.Item(ResourceStrings.LookupString(14053)).ToString))
                Next
                Dim savedTab As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                AppGlobals.ActiveTab = PrintHelpers.CurrentTab
                FadeEffect.BeginFadeIn(Me, False)
                frmx.ShowDialog()
                FadeEffect.BeginFadeOut(Me)
                AppGlobals.ActiveTab = savedTab
                frmx.Dispose()

        End Select


    End Sub

End Class
