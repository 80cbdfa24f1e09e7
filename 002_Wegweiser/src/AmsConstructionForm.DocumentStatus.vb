' Shows which document slots on the construction form have stored documents, and copies or moves
' the stored document files to a new base folder. Refresh methods read rows through DBDaten, turn
' each row's code into a control name with getCltNameFromExtNr, find that control with
' FindControlByName, and switch its circle image and button text on. ComposeExtCode reverses that
' name mapping so that a control's title can be used to look up the tooltip text. UpdatePathState,
' CheckPathState, EnsureSubfolders, LoadStoredPath and SaveStoredPath resolve the stored base
' path, create its subfolders and write the result into InputBox. amsDocsCopMov moves files under
' that base and rewrites their path column.
Imports System.IO
Imports lorreVel

Partial Public Class AmsConstructionForm
    Inherits frmParGrand

    ''' <summary>
    ''' Updates the one entry slot whose control index depends on AmsVersion, and does nothing for
    ''' 2022. With bNurExistenzPruefen True, a missing document only switches the circle and button
    ''' off and leaves the checkbox alone.
    ''' </summary>
    Private Sub RefreshEntryStatus(ByVal bNurExistenzPruefen As Boolean)
        If DatabaseUpdater.AmsVersion = 2022 Then Exit Sub
        Try
            Dim dbdChk As New DBDaten(AppGlobals.FDB)
            Dim ictl As Integer
            Dim iFrmnr As Integer 'Formularnummer in DocBtn
            ' Version 2015 uses slot 14 with form number 39101; every other version except 2022
            ' uses slot 16 with 39102.
            If DatabaseUpdater.AmsVersion = 2015 Then
                ictl = 14
                iFrmnr = 39101
            Else
                ictl = 16
                iFrmnr = 39102
            End If
            ' The circle is made visible before the lookup, so it shows in both the on and the off
            ' state.
            AmsControls(ictl).WwCircle.Visible = True
            ' The query text is built by appending the form number to the resource query.
            dbdChk.HoleDaten(ResourceStrings.LookupString(111415) & CStr(iFrmnr), True, False)
            If dbdChk.AnzahlZeilen > 0 Then
                AmsControls(ictl).AmsDokButton.Text = ResourceStrings.LookupString(68467)
                AmsControls(ictl).WwCircle.Image = _imageOn
                AmsControls(ictl).DocumentCheckBox.Enabled = True
                ' A slot that now has a document is moved from red to yellow, and a yellow or
                ' green choice is kept.
                If AmsControls(ictl).RedRadioButton.Checked = True Then
                    AmsControls(ictl).YellowRadioButton.Checked = True
                End If
            Else
                AmsControls(ictl).AmsDokButton.Text = ResourceStrings.LookupString(71421)
                AmsControls(ictl).WwCircle.Image = _imageOff
                If bNurExistenzPruefen = False Then
                    ' The checkbox is cleared and disabled only when the Weg and Eig buttons also
                    ' show the no-document text, so another document source keeps it available.
                    If AmsControls(ictl).WegDokButton.Text = ResourceStrings.LookupString(71421) And AmsControls(ictl).EigDokButton.Text = ResourceStrings.LookupString(71421) Then
                        AmsControls(ictl).DocumentCheckBox.Checked = False
                        AmsControls(ictl).DocumentCheckBox.Enabled = False
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure, including an index outside AmsControls, is reported through jvErr, and
            ' the slot is left partly updated.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Chooses how client slots are marked: version 2015 parses codes with MarkClientsFromCodes,
    ''' and all other versions use the external-number mapping with tooltips.
    ''' </summary>
    Private Sub RefreshDocumentStatuses()
        Dim caz As Boolean
        If DatabaseUpdater.AmsVersion = 2015 Then
            caz = True
        Else
            caz = False
        End If
        Select Case True
            Case caz
                MarkClientsFromCodes()
            Case Else
                ShowClientDocumentTooltips()
        End Select
    End Sub
    ''' <summary>
    ''' Marks the first control whose LiMusterDocs list contains the first five characters of a
    ''' row's template field. There is no Try here, so a non-empty field shorter than five
    ''' characters makes Substring throw to the caller.
    ''' </summary>
    Private Sub MarkTemplateDocuments()
        Dim dbd As New DBDaten(AppGlobals.FDB)
        Dim bTestLibUmmId As Boolean = False
        dbd.HoleDaten(ResourceStrings.LookupString(111374), True, False)
        For Each rw As DataRow In dbd.Tabelle.Rows
            Dim MusterNr As String
            If rw.Item(ResourceStrings.LookupString(114739)).ToString <> "" Then
                MusterNr = rw.Item(ResourceStrings.LookupString(114739)).ToString.Substring(0, 5)
                ' Exit For at the first match means that a template number listed by several
                ' controls lights only the first one in AmsControls order.
                For Each ctrl As AmsControl In AmsControls
                    For i As Integer = 0 To ctrl.LiMusterDocs.Count - 1
                        If ctrl.LiMusterDocs(i).ToString = MusterNr Then
                            bTestLibUmmId = True
                            Exit For
                        End If
                    Next
                    If bTestLibUmmId Then
                        ctrl.AmsCircle.Visible = True
                        ctrl.AmsCircle.Image = _imageOn
                        ctrl.WegDokButton.Text = ResourceStrings.LookupString(68467)
                        ' The flag is reset before leaving, so the next row starts its search
                        ' unmatched.
                        bTestLibUmmId = False
                        Exit For
                    End If
                Next
                ' This check runs outside the control loop, so one special template number always
                ' lights control 77, whether or not an earlier control matched.
                If MusterNr = ResourceStrings.LookupString(69265) Then
                    AmsControls(77).AmsCircle.Visible = True
                    AmsControls(77).AmsCircle.Image = _imageOn
                    AmsControls(77).WegDokButton.Text = ResourceStrings.LookupString(68467)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Lights the Weg button of each control named by a row and sets its tooltip from
    ''' getDokBtnText. The tooltip key comes back from the control title through ComposeExtCode, so
    ''' the title must have the form prefix, separator and character.
    ''' </summary>
    Private Sub ShowClientDocumentTooltips()
        Dim dbd As New DBDaten(AppGlobals.FDB)
        Dim tstDocs() As String = {"", ""}
        Dim ctl As AmsControl
        dbd.HoleDaten(ResourceStrings.LookupString(111438), True, False)
        For Each rw As DataRow In dbd.Tabelle.Rows
            ctl = Nothing
            ' A row whose number maps to no control name gives an empty string or an unknown name,
            ' FindControlByName returns Nothing, and the row is skipped.
            ctl = FindControlByName(getCltNameFromExtNr(rw.Item(ResourceStrings.LookupString(114733)).ToString))
            If ctl IsNot Nothing Then
                ctl.AmsCircle.Visible = True
                ctl.AmsCircle.Image = _imageOn
                ctl.WegDokButton.Text = ResourceStrings.LookupString(68467)
                Dim dokCopTyp As String = ComposeExtCode(ctl.TitleLabel.Text)
                ' CInt throws on an empty code, which ComposeExtCode returns for a title without a
                ' separator, and with no Try here the exception reaches the caller. Only element 1
                ' of the returned array is used.
                tstDocs = modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(67670), CInt(dokCopTyp))
                tstDocs(1) = tstDocs(1).Replace(ResourceStrings.LookupString(50504), ResourceStrings.LookupString(67676))
                HintProvider.SetToolTip(ctl.WegDokButton, tstDocs(1))
            End If
        Next
    End Sub


    ''' <summary>
    ''' Used for version 2015. It takes a code out of each row's field by scanning, maps it through
    ''' _clientCodeMap to a control name and lights that control's Weg button.
    ''' </summary>
    Private Sub MarkClientsFromCodes()
        Dim dbd As New DBDaten(AppGlobals.FDB)
        Dim MusterNr As String
        Dim ctlLib As AmsControl
        Dim sTestFeld As String = ""

        ' The Try wraps the whole loop, so the first failing row stops all later rows, and the
        ' error text includes that row's field value.
        Try
            dbd.HoleDaten(ResourceStrings.LookupString(110844), True, False)
            For Each rw As DataRow In dbd.Tabelle.Rows
                sTestFeld = rw.Item(ResourceStrings.LookupString(114739)).ToString
                ' The scan begins at index 5 while the code is taken from index 4, so the
                ' character at index 4 is part of the code and is never tested.
                Dim defSuchStr As Integer = 4
                Dim aktVglZ As Integer = 5
                Dim bEndeVglStr As Boolean = False
                Do Until bEndeVglStr
                    ' The scan accepts digits (ASCII 48 to 57) and two resource characters, and
                    ' stops at the first other character. A field that ends while the scan is
                    ' still accepting has no stop character, so indexing past its end throws and
                    ' the catch handles it.
                    If sTestFeld(aktVglZ).ToString = ResourceStrings.LookupString(34798) Then
                        aktVglZ += 1
                    Else
                        ' And binds tighter than Or, so this reads as (is a digit) Or (is the
                        ' second resource character). Both sides are always evaluated.
                        If Asc(sTestFeld(aktVglZ).ToString) > 47 And Asc(sTestFeld(aktVglZ).ToString) < 58 Or sTestFeld(aktVglZ).ToString = ResourceStrings.LookupString(110784) Then
                            aktVglZ += 1
                        Else
                            bEndeVglStr = True
                        End If
                    End If
                Loop
                ' Example: if the scan stops at index 9, aktVglZ becomes 8 and Substring(4, 4)
                ' takes indices 4 to 7. The last accepted character, at index 8, is left out.
                aktVglZ -= 1

                MusterNr = sTestFeld.Substring(defSuchStr, aktVglZ - defSuchStr)
                ' The lookup runs with no key check, so an extracted code that is not in the map
                ' goes through the map's own missing-key behaviour.
                MusterNr = _clientCodeMap.Item(MusterNr)
                ctlLib = FindControlByName(MusterNr)
                If ctlLib IsNot Nothing Then
                    ctlLib.AmsCircle.Visible = True
                    ctlLib.AmsCircle.Image = _imageOn
                    ctlLib.WegDokButton.Text = ResourceStrings.LookupString(68467)
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(110798) & sTestFeld, "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


    ''' <summary>
    ''' Works like ShowClientDocumentTooltips but reads another query and field, and sets the Eig
    ''' circle, button and tooltip. Unlike that method, failures are caught and reported.
    ''' </summary>
    Private Sub ShowAltDocumentTooltips()
        Try
            Dim dbd As New DBDaten(AppGlobals.FDB)
            Dim tstDocs() As String = {"", ""}
            Dim ctlDcWbi As AmsControl
            Dim MusterNr As String
            dbd.HoleDaten(ResourceStrings.LookupString(110646), True, False)

            For Each rw As DataRow In dbd.Tabelle.Rows
                MusterNr = getCltNameFromExtNr(rw.Item(ResourceStrings.LookupString(36725)).ToString)
                ctlDcWbi = FindControlByName(MusterNr)
                If ctlDcWbi IsNot Nothing Then
                    ctlDcWbi.EigCircle.Visible = True
                    ctlDcWbi.EigCircle.Image = _imageOn
                    ctlDcWbi.EigDokButton.Text = ResourceStrings.LookupString(68467)
                    Dim dokCopTyp As String = ComposeExtCode(ctlDcWbi.TitleLabel.Text)
                    tstDocs = modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(81581), CInt(dokCopTyp))
                    ' The same placeholder is replaced as in the Weg tooltip, but with a different
                    ' resource text, so the two tooltips can be told apart.
                    tstDocs(1) = tstDocs(1).Replace(ResourceStrings.LookupString(50504), ResourceStrings.LookupString(68030))
                    HintProvider.SetToolTip(ctlDcWbi.EigDokButton, tstDocs(1))
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub


#Region "Copy/Move Verwaltung"
    ''' <summary>
    ''' Each page button handler passes its own fixed page number, from 1 to 11, to amsProcCmdDok.
    ''' </summary>
    Private Sub OnPageButton1Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(1)
    End Sub
    Private Sub OnPageButton2Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(2)
    End Sub
    Private Sub OnPageButton3Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(3)
    End Sub
    Private Sub OnPageButton4Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(4)
    End Sub
    Private Sub OnPageButton5Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(5)
    End Sub
    Private Sub OnPageButton6Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(6)
    End Sub
    Private Sub OnPageButton7Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(7)
    End Sub
    Private Sub OnPageButton8Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(8)
    End Sub
    Private Sub OnPageButton9Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(9)
    End Sub
    Private Sub OnPageButton10Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(10)
    End Sub
    Private Sub OnPageButton11Click(ByVal sender As Object, ByVal e As EventArgs)
        amsProcCmdDok(11)
    End Sub
    ''' <summary>
    ''' Runs up to three passes: documents, examples, and for version 2022 a third prefix-filtered
    ''' set. Each pass copies or moves files into NeuerPfad plus a subfolder and rewrites each row's
    ''' path column. MitMeldung controls both the message for each missing file and the final
    ''' summary message.
    ''' </summary>
    Public Sub amsDocsCopMov(ByVal NeuerPfad As String, AltPfad As String, MitMeldung As Boolean, Optional ByVal bMove As Boolean = False)
        'Dokumente und Beispiele
        'es werden auch die enthaltenen Dokumentliste geprft und ggf. neuer Pfad eingesetzt.
        Try
            Dim DB As New DBDaten(AppGlobals.FDB)
            Dim quelle As String = ""
            Dim ziel As String = ""
            Dim keinDoc As Boolean = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' NeuerPfad is joined to the subfolder names with no separator added, so it has to
            ' already end in a form that fits them.
            If Not System.IO.Directory.Exists(NeuerPfad) Then
                System.IO.Directory.CreateDirectory(NeuerPfad)
            End If

            Dim cmd As String = ResourceStrings.LookupString(110712)
            DB.HoleDaten(cmd, True, False)
            If DB.AnzahlZeilen > 0 Then
                ' The subfolder is created only when the query returned rows, so an empty result
                ' leaves no empty folder.
                If Not System.IO.Directory.Exists(NeuerPfad & FirstSubfolderName) Then System.IO.Directory.CreateDirectory(NeuerPfad & FirstSubfolderName)
            End If
            For Each art As DataRow In DB.Tabelle.Rows
                ' Rows that lack either the path or the file name are skipped completely and never
                ' count as missing.
                If Not art.Item(ResourceStrings.LookupString(59683)) Is DBNull.Value And Not art.Item(ResourceStrings.LookupString(59691)) Is DBNull.Value Then
                    quelle = art.Item(ResourceStrings.LookupString(59683)).ToString & art.Item(ResourceStrings.LookupString(59691)).ToString
                    ziel = NeuerPfad & FirstSubfolderName & ResourceStrings.LookupString(22235) & art.Item(ResourceStrings.LookupString(59691)).ToString
                    ' An existing target is never overwritten. Only when the file is actually
                    ' copied or moved does the path column get rewritten.
                    If File.Exists(quelle) = True And File.Exists(ziel) = False Then
                        If bMove = True Then
                            System.IO.File.Move(quelle, ziel)
                        Else
                            System.IO.File.Copy(quelle, ziel)
                        End If
                        ' The path column becomes the target folder with a trailing separator, so
                        ' path followed by file name rebuilds the target, in the same way that
                        ' quelle is built.
                        art.Item(ResourceStrings.LookupString(59683)) = NeuerPfad & FirstSubfolderName & ResourceStrings.LookupString(22235)
                    ElseIf System.IO.File.Exists(quelle) = True And File.Exists(ziel) = True And art.Item(ResourceStrings.LookupString(114739)).ToString.Contains(ResourceStrings.LookupString(111032)) Then
                        'anderer Ablageort einer schon kopierten Datei (kann mgl sein wenn bereits zuvor derselbe Datensatz kopiert wurde) , Datensatz fr Zielpfad frisch, die Datei gibt es schon
                        art.Item(ResourceStrings.LookupString(59683)) = NeuerPfad & FirstSubfolderName & ResourceStrings.LookupString(22235)
                    ElseIf bMove = True And System.IO.File.Exists(quelle) = False And File.Exists(ziel) = True And art.Item(ResourceStrings.LookupString(114739)).ToString.Contains(ResourceStrings.LookupString(111032)) Then 'Pfad wurde bereits verendert
                        ' In move mode a source that is already gone while the target exists
                        ' counts as an earlier move of a row whose field contains the marker, and
                        ' only the path column is updated.
                        art.Item(ResourceStrings.LookupString(59683)) = NeuerPfad & FirstSubfolderName & ResourceStrings.LookupString(22235)
                    Else
                        ' A row whose source and target both exist but whose field lacks the
                        ' marker falls through here with no change and no message.
                        If System.IO.File.Exists(quelle) = False Then
                            keinDoc = True
                            If (MitMeldung = True) Then
                                MsgBox(ResourceStrings.LookupString(111021) & quelle & ResourceStrings.LookupString(111007), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                            End If
                        End If
                    End If
                End If
            Next
            ' Speichern is called before HoleDaten reloads DB for the next query, so each pass's
            ' path edits are handled before the table is replaced.
            Call DB.Speichern("", Nothing)
            'Beispiele
            DB.HoleDaten(ResourceStrings.LookupString(111090), True, False)
            If DB.AnzahlZeilen > 0 Then
                If Not System.IO.Directory.Exists(NeuerPfad & DocumentFolderName) Then System.IO.Directory.CreateDirectory(NeuerPfad & DocumentFolderName)
            End If
            For Each art As DataRow In DB.Tabelle.Rows
                ' This pass has no DBNull check. A null path or name gives an empty string from
                ' ToString, and the file then counts as missing.
                quelle = art.Item(ResourceStrings.LookupString(59683)).ToString & art.Item(ResourceStrings.LookupString(59691)).ToString
                ziel = NeuerPfad & DocumentFolderName & ResourceStrings.LookupString(22235) & art.Item(ResourceStrings.LookupString(59691)).ToString
                If File.Exists(quelle) = True And File.Exists(ziel) = False Then
                    If (bMove = True) Then
                        System.IO.File.Move(quelle, ziel)
                    Else
                        System.IO.File.Copy(quelle, ziel)
                    End If
                    art.Item(ResourceStrings.LookupString(59683)) = NeuerPfad & DocumentFolderName & ResourceStrings.LookupString(22235)
                Else
                    If System.IO.File.Exists(quelle) = False Then
                        keinDoc = True
                        If (MitMeldung = True) Then
                            MsgBox(ResourceStrings.LookupString(111021) & quelle & ResourceStrings.LookupString(111007), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                        End If
                    End If
                End If
            Next

            Call DB.Speichern("", Nothing)
            ' The third pass runs only for version 2022. It targets FirstSubfolderName again and
            ' handles only files whose names begin with one of three resource prefixes.
            If (DatabaseUpdater.AmsVersion = 2022) Then
                DB.HoleDaten(ResourceStrings.LookupString(118304), True, False)
                If DB.AnzahlZeilen > 0 Then
                    If Not System.IO.Directory.Exists(NeuerPfad & FirstSubfolderName) Then System.IO.Directory.CreateDirectory(NeuerPfad & FirstSubfolderName)
                End If
                For Each art As DataRow In DB.Tabelle.Rows
                    quelle = art.Item(ResourceStrings.LookupString(59683)).ToString & art.Item(ResourceStrings.LookupString(59691)).ToString
                    ziel = NeuerPfad & FirstSubfolderName & ResourceStrings.LookupString(22235) & art.Item(ResourceStrings.LookupString(59691)).ToString
                    Dim sDateiName As String = art.Item(ResourceStrings.LookupString(59691)).ToString
                    If sDateiName.StartsWith(ResourceStrings.LookupString(111046)) Or sDateiName.StartsWith(ResourceStrings.LookupString(111048)) Or sDateiName.StartsWith(ResourceStrings.LookupString(110906)) Then
                        If File.Exists(quelle) = True And File.Exists(ziel) = False Then
                            If bMove = True Then
                                System.IO.File.Move(quelle, ziel)
                            Else
                                System.IO.File.Copy(quelle, ziel)
                            End If
                            art.Item(ResourceStrings.LookupString(59683)) = NeuerPfad & FirstSubfolderName & ResourceStrings.LookupString(22235)
                        Else
                            If System.IO.File.Exists(quelle) = False Then
                                keinDoc = True
                                If (MitMeldung = True) Then
                                    MsgBox(ResourceStrings.LookupString(111021) & quelle & ResourceStrings.LookupString(111007), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                                End If
                            End If
                        End If
                    End If
                Next
                Call DB.Speichern("", Nothing)
            End If

            ' The summary picks one of four messages from keinDoc and bMove, so a single missing
            ' file in any pass selects the missing-document text.
            If (MitMeldung = True) Then
                If keinDoc Then
                    If bMove Then
                        MsgBox(ResourceStrings.LookupString(110891), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        MsgBox(ResourceStrings.LookupString(110940), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    End If
                Else
                    If bMove Then
                        MsgBox(ResourceStrings.LookupString(112256), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    Else
                        MsgBox(ResourceStrings.LookupString(112361), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        Finally
            ' The cursor is reset in Finally, so it returns to default after an error as well.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Maps an external number to a control name, which is a one- or two-character prefix, a
    ''' separator and the character whose code is the remaining digits. Example: with the padding
    ''' marker in position 1, "Xm65" gives "X", the separator and Chr(65), which is "A". Failures
    ''' are reported and "" is returned.
    ''' </summary>
    Public Shared Function getCltNameFromExtNr(ByVal DokExt As String) As String
        getCltNameFromExtNr = ""
        Dim cop As String = ""
        Dim doc As String = ""
        Try
            ' A padding marker in position 1 means the prefix is a single character. The digits
            ' still start at index 2, so the marker itself is dropped.
            If DokExt(1) = ResourceStrings.LookupString(21510) Then
                cop = DokExt.Substring(0, 1)
            Else
                cop = DokExt.Substring(0, 2)
            End If
            doc = DokExt.Substring(2, DokExt.Length - 2)
            ' CInt throws on non-numeric text, and Chr throws on numbers outside its range. Either
            ' way the function returns "".
            doc = Chr(CInt(doc)).ToString
            getCltNameFromExtNr = cop & ResourceStrings.LookupString(22237) & doc
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' Reverses getCltNameFromExtNr. A one-character prefix is padded with the marker, and the code
    ''' of the first character after the separator is appended. Example: "X", the separator and "A"
    ''' gives "X", the marker and "65". A title without a separator returns "".
    ''' </summary>
    Private Shared Function ComposeExtCode(ByVal sCtlText As String) As String
        ComposeExtCode = ""
        Try
            Dim aCopTyp() As String = Split(sCtlText, ResourceStrings.LookupString(22237))
            If aCopTyp.Length < 2 Then Exit Function
            If aCopTyp(0).Length < 2 Then aCopTyp(0) &= ResourceStrings.LookupString(21510)
            ' Asc uses only the first character of the second part, so any further characters in
            ' the title are ignored.
            ComposeExtCode = aCopTyp(0) & Asc(aCopTyp(1).ToString)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' A linear search with case-sensitive, ordinal String.Equals that returns the first matching
    ''' control, or Nothing when no name matches.
    ''' </summary>
    Private Function FindControlByName(ByVal docCtlName As String) As AmsControl
        Dim imp As AmsControl = Nothing
        For i0 As Integer = 0 To AmsControls.Count - 1
            If String.Equals(AmsControls(i0).Name, docCtlName) Then
                imp = AmsControls(i0)
                Exit For
            End If
        Next
        Return imp
    End Function
    ''' <summary>
    ''' No value is assigned when no control matches, so the function returns the Integer default 0,
    ''' the same as a match at index 0.
    ''' </summary>
    Private Function FindControlIndex(ByVal LibCtlName As String) As Integer

        For i0 As Integer = 0 To AmsControls.Count - 1
            If String.Equals(AmsControls(i0).Name, LibCtlName) Then
                FindControlIndex = i0
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Resolves the base path from CheckPathState's result. The return value is never set to True
    ''' on any path, so the outcome shows only in InputBox, its colour and the stored path.
    ''' </summary>
    Private Function UpdatePathState() As Boolean
        Dim tPrgnTmpFD As String
        UpdatePathState = False
        Try
            ' The background is reset to white first, so a highlight from an earlier Case 1 does
            ' not stay after a later success.
            InputBox.BackColor = Color.White
            Select Case CheckPathState()
                Case 0 'bei jedem Init neu setzen
                    ' Code 0 means no path is stored, or the check failed. If AlreadyResolved is
                    ' False, the default marker is stored and the expanded default path gets its
                    ' subfolders.
                    If DatabaseUpdater.AlreadyResolved = False Then 'regulrer Start mit Neuanlage
                        Dim bAnsw As String = SaveStoredPath("")
                        CreateSubfolders(bAnsw)
                    Else 'wenn ersetzt wird und schon vorhandener Ordner, wird dieser als neuer Stammdatenpfad gesetzt
                        tPrgnTmpFD = GetCommonValue()
                        ' GetCommonValue returning the marker string stops the process with a
                        ' message. An empty result falls back to the stored default path.
                        If tPrgnTmpFD = ResourceStrings.LookupString(21510) Then
                            MsgBox(ResourceStrings.LookupString(112181))
                        Else
                            If tPrgnTmpFD = "" Then
                                tPrgnTmpFD = SaveStoredPath("")
                            End If
                            CreateSubfolders(tPrgnTmpFD)
                        End If
                    End If
                ' Code 1 means a path is stored but its parent is missing or its subfolders could
                ' not be ensured. The path is shown after a prefix, and the field is marked with
                ' colMndFld.
                Case 1
                    ShowSecondNotice()
                    InputBox.Text = ResourceStrings.LookupString(112241) & LoadStoredPath()
                    InputBox.BackColor = modShared.colMndFld
                Case 2  'Success 
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 when no path is stored or an error occurs, 1 when a stored path cannot be used,
    ''' and 2 when its subfolders exist or were created. Only code 2 writes the path into InputBox.
    ''' </summary>
    Private Function CheckPathState() As Integer
        CheckPathState = 0
        Dim neuerPfad As String = ""
        Try
            neuerPfad = LoadStoredPath()
            ' A stored default marker is expanded to AppDirectory, the marker, a separator and the
            ' database name.
            If neuerPfad = ResourceStrings.LookupString(68179) Then
                neuerPfad = DatabaseUpdater.AppDirectory & neuerPfad & ResourceStrings.LookupString(22235) & GetDatabaseName()
            End If
            If neuerPfad <> "" Then CheckPathState = 1
            If CheckPathState = 1 Then
                Dim diChk As New DirectoryInfo(neuerPfad)
                If diChk.Exists = False Then
                    ' When the folder is missing, its prefix up to the first occurrence of a
                    ' resource string must exist. If that string is absent, IndexOf returns -1,
                    ' Substring throws, and the catch turns the result into 0.
                    Dim sTmp As String = neuerPfad.Substring(0, neuerPfad.IndexOf(ResourceStrings.LookupString(115821)))
                    Dim di2 As New DirectoryInfo(sTmp)
                    If di2.Exists = False Then
                        Return 1
                    End If
                End If
                ' The getrennt argument True makes EnsureSubfolders accept a missing folder
                ' without the parent check.
                If EnsureSubfolders(neuerPfad, True) = True Then 'Verzeichnis kann angelegt werden
                    CheckPathState = 2
                    InputBox.Text = neuerPfad
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            CheckPathState = 0
        End Try

    End Function
    ''' <summary>
    ''' For the database type named by the resource string, the name is taken from DataSource,
    ''' between its last path separator and its last second separator. Example: with those at 7 and
    ''' 13, Substring(8, 5) returns characters 8 to 12. Other types use Verbindung.Database.
    ''' </summary>
    Private Function GetDatabaseName() As String
        GetDatabaseName = ""
        Try
            If AppGlobals.FDB.DBType.ToUpper = ResourceStrings.LookupString(36317) Then
                Dim iPos1, iPos2 As Integer
                iPos1 = AppGlobals.FDB.Verbindung.DataSource.LastIndexOf(ResourceStrings.LookupString(22235))
                iPos2 = AppGlobals.FDB.Verbindung.DataSource.LastIndexOf(ResourceStrings.LookupString(22237))
                ' If the second separator is missing or comes before the last path separator, the
                ' length is negative, Substring throws, and "" is returned.
                GetDatabaseName = AppGlobals.FDB.Verbindung.DataSource.Substring(iPos1 + 1, iPos2 - iPos1 - 1)
            Else
                GetDatabaseName = AppGlobals.FDB.Verbindung.Database
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            GetDatabaseName = ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the path column of the first row. A null or empty value gives "", and a result with no
    ''' rows throws on Rows(0), which is caught and also gives "".
    ''' </summary>
    Private Function LoadStoredPath() As String
        Dim getIt As Boolean = True
        LoadStoredPath = ""
        Dim dBdir As New DBDaten(AppGlobals.FDB)
        Try
            dBdir.HoleDaten(ResourceStrings.LookupString(112238), True, False)
            If Not dBdir.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)) Is DBNull.Value Then
                If dBdir.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)).ToString = "" Then getIt = False
            Else : getIt = False
            End If
            If getIt Then LoadStoredPath = dBdir.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)).ToString
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            LoadStoredPath = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns True at once when both subfolders exist. Otherwise it asks GetUniformValue for a
    ''' source value, and a marker answer fails only when getrennt is False. The folders are then
    ''' created by CreateSubfolders, whose result is returned.
    ''' </summary>
    Private Function EnsureSubfolders(ByVal BasisPfad As String, Optional getrennt As Boolean = True) As Boolean
        'Test Verzeichnis Ordner
        EnsureSubfolders = True
        Dim bPrg As Boolean = False
        Dim bGhl As Boolean = False
        Dim QtPrg As String = ""
        Try
            If Not Directory.Exists(BasisPfad & FirstSubfolderName) Then
                QtPrg = GetUniformValue(False)
                If getrennt = True Then
                    If QtPrg = ResourceStrings.LookupString(21510) Then
                        QtPrg = ""
                    End If
                End If
                If QtPrg = ResourceStrings.LookupString(21510) Then
                    EnsureSubfolders = False
                Else : bPrg = True
                End If
            End If
            If EnsureSubfolders = True Then
                If Not Directory.Exists(BasisPfad & DocumentFolderName) Then
                    ' When both folders are missing, this second answer overwrites QtPrg, so only
                    ' it is used for the parent check below.
                    QtPrg = GetUniformValue(True)
                    If getrennt = True Then
                        If QtPrg = ResourceStrings.LookupString(21510) Then
                            QtPrg = ""
                        End If
                    End If
                    If QtPrg = ResourceStrings.LookupString(21510) Then
                        EnsureSubfolders = False
                    Else : bGhl = True
                    End If
                End If
            End If
            If EnsureSubfolders = True Then
                If bPrg Or bGhl Then
                    Dim bChkParent As Boolean = True
                    If QtPrg <> "" Then
                        Dim sParentPrg As String = ""
                        ' The parent is found by removing a trailing separator and then cutting at
                        ' the last separator. Example: a value of the form base, separator, name,
                        ' separator reduces to base. A value without a trailing separator leaves
                        ' sParentPrg empty, Substring(0, -1) throws, and the result is False.
                        If QtPrg.EndsWith(ResourceStrings.LookupString(22235)) Then sParentPrg = QtPrg.Substring(0, QtPrg.Length - 1)
                        sParentPrg = sParentPrg.Substring(0, sParentPrg.LastIndexOf(ResourceStrings.LookupString(22235)))
                        If sParentPrg <> BasisPfad Then bChkParent = False
                    End If
                    ' With getrennt True the parent comparison is overridden, so folders are
                    ' always created under BasisPfad.
                    If getrennt = True Then bChkParent = True
                    If bChkParent = True Then
                        EnsureSubfolders = CreateSubfolders(BasisPfad)
                    Else
                        EnsureSubfolders = False
                    End If
                End If
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            EnsureSubfolders = False
        End Try

    End Function
    ''' <summary>
    ''' Stores aw, or the default marker when aw is empty, in the first row's path column and
    ''' returns the value read back. The marker is expanded to AppDirectory, a resource folder
    ''' string and the database name, and the result is also shown in InputBox.
    ''' </summary>
    Private Function SaveStoredPath(ByVal aw As String) As String
        SaveStoredPath = ""
        Dim dBdir As New DBDaten(AppGlobals.FDB)
        Try
            dBdir.HoleDaten(ResourceStrings.LookupString(112238), True, False)
            If aw = "" Then
                dBdir.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)) = ResourceStrings.LookupString(68179)
            Else
                dBdir.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)) = aw
            End If
            dBdir.Speichern("", Nothing)
            ' The value is read back from the row after Speichern rather than taken from aw, so
            ' the marker check below applies in both branches.
            SaveStoredPath = dBdir.Tabelle.Rows(0)(ResourceStrings.LookupString(112216)).ToString
            If SaveStoredPath = ResourceStrings.LookupString(68179) Then
                SaveStoredPath = DatabaseUpdater.AppDirectory & ResourceStrings.LookupString(112192) & GetDatabaseName()
            End If
            InputBox.Text = SaveStoredPath
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            ' Any failure, including a result with no first row, returns "" after the error is
            ' reported, which UpdatePathState then passes on to CreateSubfolders.
            SaveStoredPath = ""
        End Try
    End Function

End Class
