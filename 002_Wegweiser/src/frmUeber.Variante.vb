' A form part that refreshes tab data when a combo box changes, swaps button images on hover and
' leave through btnPics.getBtnPic, and opens a detail dialog for the current tab. OpenTabDetail
' branches on PrintHelpers.CurrentTab: each branch loads two result sets through DBDaten.HoleDaten
' with SQL from ResourceStrings, stops with a message if a set is empty, and fills integer lists
' for a modal frmBedarf. Around that dialog it saves AppGlobals.ActiveTab, sets it, fades this
' form with FadeEffect and restores the saved value afterwards.
Imports lorreVel
Imports lorreVel.modShared

Partial Public Class frmUeber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members start at 1, so a Variante left at its default value 0 matches neither of them.
    ''' </summary>
    Enum Variante
        Variante1 = 1
        Variante2 = 2
    End Enum


    ''' <summary>
    ''' Does nothing while _expandedFlag is True; otherwise _modeFlag is reset to 0 before
    ''' RefreshTabData runs, so that call sees the reset value, and the DoEvents calls around
    ''' Refresh let pending messages and the repaint be processed before the handler returns.
    ''' </summary>
    Private Sub ToggleAndRefresh(sender As Object, e As EventArgs) Handles SecondaryComboBox.SelectedIndexChanged
        If Not _expandedFlag Then
            _modeFlag = 0
            RefreshTabData()
            Application.DoEvents()
            Refresh()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all listed buttons; sender is cast to Button, so wiring it to another
    ''' control type would throw. The current image is passed to getBtnPic with True here and False
    ''' in SetNormalButtonImage, and the returned image replaces it.
    ''' </summary>
    Private Sub SetPressedButtonImage(sender As Object, e As EventArgs) Handles OkButton.MouseHover, CancelButton.MouseHover, HelpButton.MouseHover, PrintButton.MouseHover, SaveButton.MouseHover, ExitButton.MouseHover, CopyButton.MouseHover, ApplyButton.MouseHover, BackButton.MouseHover, DetailsButton.MouseHover, ExtraButton.MouseHover

        With CType(sender, Button)
            .Image = btnPics.getBtnPic(.Image, True)
        End With
    End Sub

    ''' <summary>
    ''' Counterpart of SetPressedButtonImage for MouseLeave on the same buttons, differing only in
    ''' passing False.
    ''' </summary>
    Private Sub SetNormalButtonImage(sender As Object, e As EventArgs) Handles OkButton.MouseLeave, CancelButton.MouseLeave, HelpButton.MouseLeave, PrintButton.MouseLeave, SaveButton.MouseLeave, ExitButton.MouseLeave, CopyButton.MouseLeave, ApplyButton.MouseLeave, BackButton.MouseLeave, DetailsButton.MouseLeave, ExtraButton.MouseLeave

        With CType(sender, Button)
            .Image = btnPics.getBtnPic(.Image, False)
        End With
    End Sub

    ''' <summary>
    ''' Plain data holder with public fields and no logic; each field keeps its type default
    ''' (Nothing, 0 or False) until assigned.
    ''' </summary>
    Public Class Spaltenwert

        Public Spaltenname As String
        Public Gewicht As Integer
        Public Reihenfolge As Integer
        Public Titel As String
        Public Standardtitel As String
        Public Sichtbar As Boolean

    End Class


    ''' <summary>
    ''' Each branch follows one pattern: two queries, an early Exit Sub with a message box if a
    ''' result is empty, integer IDs parsed from one column per result, then a frmBedarf shown in
    ''' overview mode with empty SortSpalte and strRichtung. A CurrentTab not named in the Select
    ''' Case makes this method do nothing.
    ''' </summary>
    Private Sub OpenTabDetail()

        Dim strSQL As String
        ' Receives one integer per row of the branch's first result set and is then assigned to
        ' the dialog's LiQuali.
        Dim liQuali As New List(Of Integer)
        Dim strMsg As String = ""

        Select Case PrintHelpers.CurrentTab

            Case AppGlobals.SelectedTabNames.Arbeitsmittel
                ' An item must be selected in StatusComboBox, because its Value is read directly. Only the
                ' value 1 continues.
                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 1 Then
                    MsgBox(ResourceStrings.LookupString(582844))
                    Exit Sub
                End If

                ' Both DBDaten objects are built on AppGlobals.FDB; the first query text is fixed,
                ' the second gets the selected status value appended.
                Dim dtResArbmPrf As New DBDaten(AppGlobals.FDB)
                Dim dtHersteller As New DBDaten(AppGlobals.FDB)

                dtResArbmPrf.HoleDaten(ResourceStrings.LookupString(582354), True, False)

                ' The check above only lets the value 1 through, so the appended number here is
                ' always 1.
                strSQL = ResourceStrings.LookupString(582900) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)

                dtHersteller.HoleDaten(strSQL, True, False)

                ' dtHersteller is tested before dtResArbmPrf, so if both are empty only this
                ' message appears.
                If dtHersteller.AnzahlZeilen = 0 Then

                    strMsg = ResourceStrings.LookupString(582855)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If

                If dtResArbmPrf.AnzahlZeilen = 0 Then

                    strMsg = ResourceStrings.LookupString(582664)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If

                ' Each cell goes through ToString and then CInt, so a DBNull cell (empty text) or
                ' non-numeric text throws InvalidCastException and ends the method before any
                ' dialog opens.
                For Each drRow As DataRow In dtResArbmPrf.Tabelle.Rows
                    liQuali.Add(CInt(drRow.Item(ResourceStrings.LookupString(582227)).ToString))
                Next

                ' The dialog is an unnamed instance living only inside With and is disposed right
                ' after ShowDialog returns.
                With New frmBedarf
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""
                    .strTitel = ResourceStrings.LookupString(49943)

                    ' Here the fade starts before LiPers is filled; the fixed-query branches start
                    ' it just before ShowDialog. Either way it begins before the dialog opens.
                    FadeEffect.BeginFadeIn(Me, False)

                    For Each drRowH As DataRow In dtHersteller.Tabelle.Rows
                        .LiPers.Add(CInt(drRowH.Item(ResourceStrings.LookupString(49221)).ToString))
                    Next

                    ' ActiveTab is swapped to the fixed value Arbeitsmittel2 for the dialog's
                    ' lifetime and restored once the fade-out has started.
                    Dim lastMode As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                    AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.Arbeitsmittel2

                    .LiQuali = liQuali

                    ' ShowDialog blocks until the dialog closes, so Dispose, the fade-out and the
                    ' ActiveTab restore run only afterwards.
                    .ShowDialog()
                    .Dispose()

                    FadeEffect.BeginFadeOut(Me)

                    AppGlobals.ActiveTab = lastMode


                End With

            ' Needs no status selection; both queries are fixed texts.
            Case AppGlobals.SelectedTabNames.Eignungsuntersuchung

                Dim dtResEuleb As New DBDaten(AppGlobals.FDB)
                Dim dtEigLeb As New DBDaten(AppGlobals.FDB)

                strSQL = ResourceStrings.LookupString(584686)
                dtEigLeb.HoleDaten(strSQL, True, False)
                dtResEuleb.HoleDaten(ResourceStrings.LookupString(581928), True, False)

                ' Either empty result set leads to the same single message.
                If dtResEuleb.AnzahlZeilen = 0 Or dtEigLeb.AnzahlZeilen = 0 Then
                    strMsg = ResourceStrings.LookupString(583883)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If

                For Each drRow As DataRow In dtResEuleb.Tabelle.Rows
                    ' Reads the same resource-keyed column as the AMVUntersuchung branch.
                    liQuali.Add(CInt(drRow.Item(ResourceStrings.LookupString(54413)).ToString))
                Next

                With New frmBedarf
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""
                    .strTitel = ResourceStrings.LookupString(49971)

                    .LiQuali = liQuali

                    For Each drRowM As DataRow In dtEigLeb.Tabelle.Rows
                        .LiPers.Add(CInt(drRowM.Item(ResourceStrings.LookupString(14053)).ToString))
                    Next

                    Dim lastMode As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab

                    ' Inside this Case CurrentTab is Eignungsuntersuchung, so that is the value
                    ' ActiveTab holds while the dialog is open.
                    AppGlobals.ActiveTab = PrintHelpers.CurrentTab

                    FadeEffect.BeginFadeIn(Me, False)

                    .ShowDialog()
                    .Dispose()

                    FadeEffect.BeginFadeOut(Me)

                    AppGlobals.ActiveTab = lastMode


            End With

            ' Same shape as the Eignungsuntersuchung branch, with its own queries, columns and
            ' title.
            Case AppGlobals.SelectedTabNames.UnterwNachweis

                Dim dtResEuprf As New DBDaten(AppGlobals.FDB)
                Dim dtEuprf As New DBDaten(AppGlobals.FDB)

                strSQL = ResourceStrings.LookupString(581954)
                dtEuprf.HoleDaten(strSQL, True, False)

                dtResEuprf.HoleDaten(ResourceStrings.LookupString(582548), True, False)

                If dtResEuprf.AnzahlZeilen = 0 Or dtEuprf.AnzahlZeilen = 0 Then

                    strMsg = ResourceStrings.LookupString(583281)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                    Exit Sub
                End If

                For Each drRow As DataRow In dtResEuprf.Tabelle.Rows
                    liQuali.Add(CInt(drRow.Item(ResourceStrings.LookupString(54418)).ToString))
                Next

                With New frmBedarf
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""
                    .strTitel = ResourceStrings.LookupString(50134)

                    .LiQuali = liQuali

                    For Each drRowM As DataRow In dtEuprf.Tabelle.Rows
                        .LiPers.Add(CInt(drRowM.Item(ResourceStrings.LookupString(14053)).ToString))
                    Next

                    Dim lastMode As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                    ' CurrentTab is UnterwNachweis inside this Case, so ActiveTab takes that value
                    ' during the dialog.
                    AppGlobals.ActiveTab = PrintHelpers.CurrentTab

                    FadeEffect.BeginFadeIn(Me, False)

                    .ShowDialog()
                    .Dispose()

                    FadeEffect.BeginFadeOut(Me)

                    AppGlobals.ActiveTab = lastMode
                End With

            ' Mirrors the Arbeitsmittel branch: status 1 required, the status appended to the
            ' second query, and that result checked first.
            Case AppGlobals.SelectedTabNames.PSA

                If CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value) <> 1 Then
                    MsgBox(ResourceStrings.LookupString(582844))
                    Exit Sub
                End If


                Dim dtResPsa As New DBDaten(AppGlobals.FDB)
                Dim dtHerstellerPsa As New DBDaten(AppGlobals.FDB)

                dtResPsa.HoleDaten(ResourceStrings.LookupString(583075), True, False)

                ' As in the Arbeitsmittel branch, the appended value can only be 1 at this point.
                strSQL = ResourceStrings.LookupString(583159) & CInt(CType(StatusComboBox.SelectedItem, AppGlobals.ComboItem).Value)
                dtHerstellerPsa.HoleDaten(strSQL, True, False)

                If dtHerstellerPsa.AnzahlZeilen = 0 Then

                    strMsg = ResourceStrings.LookupString(583109)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If

                If dtResPsa.AnzahlZeilen = 0 Then
                    strMsg = ResourceStrings.LookupString(582936)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Exit Sub
                End If

                For Each drRow As DataRow In dtResPsa.Tabelle.Rows
                    liQuali.Add(CInt(drRow.Item(ResourceStrings.LookupString(2835)).ToString))
                Next

                With New frmBedarf
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""
                    .strTitel = ResourceStrings.LookupString(50019)

                    FadeEffect.BeginFadeIn(Me, False)

                    For Each drRowH As DataRow In dtHerstellerPsa.Tabelle.Rows
                        .LiPers.Add(CInt(drRowH.Item(ResourceStrings.LookupString(49557)).ToString))
                    Next

                    Dim lastMode As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                    ' Assigning PSA explicitly gives the same value CurrentTab has inside this
                    ' Case.
                    AppGlobals.ActiveTab = AppGlobals.SelectedTabNames.PSA

                    .LiQuali = liQuali

                    .ShowDialog()
                    .Dispose()

                    FadeEffect.BeginFadeOut(Me)

                    AppGlobals.ActiveTab = lastMode
                End With


            ' This dtHerstellerAmVor is local to this Case block; the AMVUntersuchung branch
            ' declares its own variable with the same name.
            Case AppGlobals.SelectedTabNames.Qualifikationen

                Dim dtPerson As New DBDaten(AppGlobals.FDB)
                Dim dtHerstellerAmVor As New DBDaten(AppGlobals.FDB)

                strSQL = ResourceStrings.LookupString(583591)
                dtHerstellerAmVor.HoleDaten(strSQL, True, False)

                dtPerson.HoleDaten(ResourceStrings.LookupString(582331), True, False)

                If dtPerson.AnzahlZeilen = 0 Or dtHerstellerAmVor.AnzahlZeilen = 0 Then

                    strMsg = ResourceStrings.LookupString(583542)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                    Exit Sub
                End If

                For Each drRow As DataRow In dtPerson.Tabelle.Rows
                    liQuali.Add(CInt(drRow.Item(ResourceStrings.LookupString(47581)).ToString))
                Next

                With New frmBedarf
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""
                    .strTitel = ResourceStrings.LookupString(50049)
                    ' LiQuali is assigned before LiPers is filled, as in the other fixed-query
                    ' branches.
                    .LiQuali = liQuali

                    For Each drRowH As DataRow In dtHerstellerAmVor.Tabelle.Rows
                        .LiPers.Add(CInt(drRowH.Item(ResourceStrings.LookupString(14053)).ToString))
                    Next

                    Dim lastMode As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                    AppGlobals.ActiveTab = PrintHelpers.CurrentTab

                    FadeEffect.BeginFadeIn(Me, False)

                    .ShowDialog()
                    .Dispose()

                    FadeEffect.BeginFadeOut(Me)

                    AppGlobals.ActiveTab = lastMode

                End With

            ' The first query text is kept in start instead of strSQL; otherwise the steps match
            ' the other fixed-query branches.
            Case AppGlobals.SelectedTabNames.AMVUntersuchung
                Dim dtResAmVor As New DBDaten(AppGlobals.FDB)
                Dim dtHerstellerAmVor As New DBDaten(AppGlobals.FDB)
                Dim start As String

                start = ResourceStrings.LookupString(582982)

                dtHerstellerAmVor.HoleDaten(start, True, False)

                dtResAmVor.HoleDaten(ResourceStrings.LookupString(581843), True, False)

                If dtResAmVor.AnzahlZeilen = 0 Or dtHerstellerAmVor.AnzahlZeilen = 0 Then

                    strMsg = ResourceStrings.LookupString(584612)
                    MsgBox(strMsg, MsgBoxStyle.Information, ResourceStrings.LookupString(29299))

                    Exit Sub
                End If

                For Each drRow As DataRow In dtResAmVor.Tabelle.Rows
                    ' Uses the same ID column key as the Eignungsuntersuchung branch.
                    liQuali.Add(CInt(drRow.Item(ResourceStrings.LookupString(54413)).ToString))
                Next

                With New frmBedarf
                    .bOverview = True
                    .SortSpalte = ""
                    .strRichtung = ""
                    .strTitel = ResourceStrings.LookupString(50114)
                    .LiQuali = liQuali

                    For Each drRowH As DataRow In dtHerstellerAmVor.Tabelle.Rows

                        .LiPers.Add(CInt(drRowH.Item(ResourceStrings.LookupString(14053)).ToString))
                    Next

                    Dim lastMode As AppGlobals.SelectedTabNames = AppGlobals.ActiveTab
                    ' CurrentTab is AMVUntersuchung here, so ActiveTab takes that value while the
                    ' dialog is open.
                    AppGlobals.ActiveTab = PrintHelpers.CurrentTab

                    FadeEffect.BeginFadeIn(Me, False)

                    .ShowDialog()
                    .Dispose()

                    FadeEffect.BeginFadeOut(Me)

                    ' Restores the tab saved before the dialog, after the fade-out has been
                    ' started.
                    AppGlobals.ActiveTab = lastMode

                End With

        End Select

    End Sub

End Class
