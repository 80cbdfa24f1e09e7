Option Explicit On
Option Strict On

Partial Public Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form


#Region "Öffentliche Variable"
#End Region

#Region "Private Variable"

    Private _currentContent As clsCpMass.cpMasContent
    Private _measureContents As List(Of clsCpMass.cpMasContent)
    Private Class MeasureCounts
        Public firstCount As Integer
        Public secondCount As Integer
        Public thirdCount As Integer
    End Class


#End Region

    Private Sub LoadSelectedMeasure(e As System.Object, f As System.EventArgs)

        Try

            Dim cpmAnz = _currentContent.cpmCountItems(_currentContent)

            If cpmAnz = 0 Then
                If bMehrfach Then
                    MsgBox(StringTable.aya(63227), MsgBoxStyle.Information, StringTable.aya(13649))
                Else
                    MsgBox(StringTable.aya(61813), MsgBoxStyle.Information, StringTable.aya(13649))
                End If
                Exit Sub
            End If


            If Not bMehrfach Then

                _hasPendingMeasureUpdate = True

                EmployeeComboBox.Text = _currentContent.Ma
                SubcontractorComboBox.Text = _currentContent.Nu

                If _currentContent.Dat <> "@" Then
                    datRealisierung.Datum.CustomFormat = GefGlobales.HoleDatumsFormat()
                    datRealisierung.Datum.Value = CDate(_currentContent.Dat)
                End If

                cbRegelmäßigkeit.Text = _currentContent.Snstg
                txtKommentar.Text = _currentContent.Kmmnt
                chkUnterw.Checked = _currentContent.bUntrwg
                chkBetriebsa.Checked = _currentContent.bBAnwg

                _measureContents.Clear()

            Else

                For Each it As clsCpMass.cpMasContent In _measureContents

                    If it.idMas = DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).StammNr Then
                        MsgBox(StringTable.aya(61829))
                        Exit Sub
                    End If

                Next


                ' Keine Maßnahme-Zeile: Maßnahme aus dem Formular hinzufügen
                If DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr <> ZeilenTyp.Maßnahme Then
                    AddMeasureFromForm()
                End If


                If DirectCast(e, Control).Tag.ToString.Contains("cod") Then

                    EmployeeComboBox.Text = _currentContent.Ma
                    SubcontractorComboBox.Text = _currentContent.Nu

                    If _currentContent.Dat = "@" Then
                        datRealisierung.Datum.Format = DateTimePickerFormat.Custom
                        datRealisierung.Datum.CustomFormat = "@"
                    Else
                        datRealisierung.Datum.CustomFormat = GefGlobales.HoleDatumsFormat()
                        datRealisierung.Datum.Value = CDate(_currentContent.Dat)
                    End If

                    cbRegelmäßigkeit.Text = _currentContent.Snstg
                    txtKommentar.Text = _currentContent.Kmmnt
                    chkUnterw.Checked = _currentContent.bUntrwg
                    chkBetriebsa.Checked = _currentContent.bBAnwg

                Else

                    If _currentContent.Ma <> "" Then
                        EmployeeComboBox.Text = _currentContent.Ma
                    End If
                    If _currentContent.Nu <> "" Then
                        SubcontractorComboBox.Text = _currentContent.Nu
                    End If

                    If _currentContent.Dat <> "@" Then
                        datRealisierung.Datum.CustomFormat = GefGlobales.HoleDatumsFormat()
                        datRealisierung.Datum.Value = CDate(_currentContent.Dat)
                    End If

                    If _currentContent.Snstg <> "" Then
                        cbRegelmäßigkeit.Text = _currentContent.Snstg
                    End If
                    If _currentContent.Kmmnt <> "" Then
                        txtKommentar.Text = _currentContent.Kmmnt
                    End If
                    If _currentContent.bUntrwg = True Then
                        chkUnterw.Checked = _currentContent.bUntrwg
                    End If
                    If _currentContent.bBAnwg = True Then
                        chkBetriebsa.Checked = _currentContent.bBAnwg
                    End If

                End If

                If DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Maßnahme Then

                    _hasPendingRiskUpdate = True

                    SaveMeasuresForSelection()

                    MeasureGroup.Select()
                    MeasureGroup.Enabled = True

                    _hasPendingRiskUpdate = False

                End If

            End If


            If Not DirectCast(e, Control).Focused Then
                DirectCast(e, Control).Select()
            End If


        Catch ex As Exception

            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))

        End Try

    End Sub
    Private Sub ConfirmAndSaveChanges(ByVal e As System.Object, ByVal f As System.EventArgs)


        If bMehrfach Then

            MsgBox(StringTable.aya(61946), MsgBoxStyle.Information, StringTable.aya(13649))
            Exit Sub

        End If


        Select Case _measureContents.Count

            Case Is > 0

                If MsgBox("Sollen die Maßnahmen für die " _
                          & _measureContents.Count & " markierten Zeilen entfernt werden?", MsgBoxStyle.OkCancel, "Wirklich?") =
                 MsgBoxResult.Ok Then

                    SaveAllMeasures()

                    _measureContents.Clear()

                    _currentContent.cpmClearItems(_currentContent)

                End If

            Case Else
                MsgBox(StringTable.aya(61569), MsgBoxStyle.Information, StringTable.aya(13649))
        End Select

    End Sub

    Private Sub AddMeasureFromForm()

        Try

            Dim dieMas As New clsCpMass.cpMasContent

            With dieMas

                .idMas = DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).StammNr
                .fkModId = FindParentModuleId(HazardTree.SelectedNode)
                .Ma = EmployeeComboBox.Text
                .Nu = SubcontractorComboBox.Text
                .Snstg = cbRegelmäßigkeit.Text
                .Kmmnt = txtKommentar.Text
                .bUntrwg = chkUnterw.Checked
                .bBAnwg = chkBetriebsa.Checked

                If datRealisierung.Datum.CustomFormat <> "@" Then
                    .Dat = datRealisierung.Datum.Value.ToShortDateString()
                End If

            End With

            _measureContents.Add(dieMas)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    Private Sub LoadMeasureFromDatabase(ByVal idMas As Integer, ByVal fkModId As Integer,
                                       ByVal knoten As TreeNode, ByVal bOhneDaten As Boolean)

        Try

            Dim LoDB As New lorreVel.DBDaten(GefGlobales.GefVerbindung)

            Dim dieMas As New clsCpMass.cpMasContent

            With dieMas

                .idMas = idMas
                .fkModId = fkModId
                .Node = knoten

                If bOhneDaten = False Then
                    LoDB.HoleDaten("Select * From tbStamm Where tbStamm.GBA_ID = " &
                                idMas.ToString & " AND GBU_ID = " & fkModId.ToString(), True, False)
                    If LoDB.Tabelle.Rows.Count > 0 Then

                        .Ma = LoDB.Tabelle.Rows(0)("GBA_Grundlage").ToString
                        .Nu = LoDB.Tabelle.Rows(0)("Maßnahmen/Prüfungsumfang").ToString
                        .Snstg = LoDB.Tabelle.Rows(0)("Regelmäßigkeit").ToString
                        .Kmmnt = LoDB.Tabelle.Rows(0)("Kommentar").ToString
                        If LoDB.Tabelle.Rows(0)("GBA_PrüfTerminZykl") Is System.DBNull.Value Then
                            .Dat = "@"
                        Else
                            .Dat = LoDB.Tabelle.Rows(0)("GBA_PrüfTerminZykl").ToString
                        End If

                        .bUntrwg = CBool(LoDB.Tabelle.Rows(0)("bUnterweisung"))
                        .bBAnwg = CBool(LoDB.Tabelle.Rows(0)("bBetrAnw"))

                    End If
                End If

            End With

            _measureContents.Add(dieMas)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    Private Sub SaveAllMeasures()

        Dim LoDB As New lorreVel.DBDaten(GefGlobales.GefVerbindung)

        Dim cplmas As String = EmployeeComboBox.Text.Replace("'", "''")

        Dim nukmen As String

        Try

            For Each it As clsCpMass.cpMasContent In _measureContents

                If it.cpmCountItems(it) > 0 Then

                    Dim GlSqlStr As String = StringTable.aya(50786)

                    cplmas = it.Ma.Replace("'", "''")

                    If Not _firstFieldCodes.Keys.Contains(it.Ma) Then

                        GlSqlStr &= StringTable.aya(50836) & cplmas & StringTable.aya(50875)
                        GlSqlStr &= StringTable.aya(50879)

                    Else

                        GlSqlStr &= StringTable.aya(50836) & cplmas & StringTable.aya(50875)
                        GlSqlStr &= StringTable.aya(50853) & _firstFieldCodes(it.Ma) & StringTable.aya(6206)

                    End If

                    nukmen = it.Nu.Replace("'", "''")
                    If Not _codeIndex.Keys.Contains(it.Nu) Then

                        GlSqlStr &= StringTable.aya(50889) & nukmen & StringTable.aya(50875)
                        GlSqlStr &= StringTable.aya(50926)

                    Else

                        GlSqlStr &= StringTable.aya(50889) & nukmen & StringTable.aya(50875)
                        GlSqlStr &= StringTable.aya(49414) & _codeIndex(it.Nu) & StringTable.aya(6206)

                    End If

                    If it.Dat = "@" Then
                        GlSqlStr &= StringTable.aya(61664)
                    Else
                        GlSqlStr &= StringTable.aya(49474) & it.Dat & StringTable.aya(50875)
                    End If

                    GlSqlStr &= StringTable.aya(49526) & it.Snstg.Replace("'", "''") & StringTable.aya(50875)
                    GlSqlStr &= StringTable.aya(49566) & it.Kmmnt.Replace("'", "''") & StringTable.aya(50875)
                    GlSqlStr &= StringTable.aya(62222) & it.bUntrwg & StringTable.aya(62270)
                    GlSqlStr &= StringTable.aya(62258) & it.bBAnwg
                    GlSqlStr &= StringTable.aya(62247) & it.idMas & StringTable.aya(49203) & it.fkModId & StringTable.aya(46264)

                    LoDB.pfcSqlCmd(GlSqlStr, False)

                Else

                    MarkLastChange(it.idMas, it.fkModId)

                    With it.Node

                        If .Text <> "" Then

                            UpdateAncestorNodes(it.Node)

                            If .Text.StartsWith(StringTable.aya(55621)) Then
                                .Parent.Nodes.Remove(it.Node)
                            Else
                                .ImageKey = GefGlobales.GefZeilen(18).ZName
                                .SelectedImageKey = GefGlobales.GefZeilen(18).ZName
                                CType(.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Maßnahme
                            End If

                        End If

                    End With

                End If

            Next

            GemeinsameMaßnahmenLesen()
            Massnahmeanzeigen()

            If DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Maßnahme Then
                MeasureGroup.Enabled = False
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Sub
    Private Function FindParentModuleId(ByVal knoten As TreeNode) As Integer

        Try

            While Not DirectCast(knoten.Tag, ClKnotenInhalt).TypNr <= ZeilenTyp.Überschrift2

                knoten = knoten.Parent

            End While

            Return CInt(knoten.Name)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try

    End Function
    Private Sub ShowMultipleWarning(ByVal e As System.Object, ByVal f As System.EventArgs)

        If bMehrfach Then
            MsgBox("Die Funktion steht nicht zur Verfügung" & vbLf &
                   "Es dürfen keine Std.-Maßnahmen bei mehrfach Zeilen eingetragen werden! " & vbLf &
                   "Nehmen Sie welche raus, um Sie zu ändern.", MsgBoxStyle.Information, "Std.-Maßnahmen")
        End If

    End Sub
    Private Function GetCheckmarkText(ByVal bNurAenderungen As Boolean) As String

        Dim slk As String = "Klicke auf " & vbLf

        If bNurAenderungen Then
            slk &= "- Änderungen zurücknehmen" & vbLf & _
                "- bzw. wählen Sie eine andere Zeile aus" & vbLf & _
                "und wiederholen die Angaben für die anderen markierten Zeilen bzw. Maßnahmen."
        Else

            slk &= "- Std.-Maßnahmen verwerfen " & vbLf & _
                "- Änderungen zurücknehmen " & vbLf & _
                "-/bzw. wählen Sie eine andere Zeile aus " & vbLf & _
                "und wiederholen die Angaben für die anderen markierten Zeilen bzw. Maßnahmen."

        End If

        Return slk
    End Function
    Private Sub ReadMultipleFlag()

        If bMehrfach Then

        End If
    End Sub
    Private Sub UpdateButtonVisibility(sender As Object, e As EventArgs) Handles MeasureGroup.EnabledChanged
        ' Rechte Buttons nur bei einer einzelnen Maßnahme-Zeile und gesperrter Gruppe anzeigen
        bnRechts1.Visible = False
        bnRechts2.Visible = False
        bnRechts3.Visible = False

        If HazardTree.SelectedNode IsNot Nothing AndAlso Not bMehrfach AndAlso
           DirectCast(HazardTree.SelectedNode.Tag, ClKnotenInhalt).TypNr = ZeilenTyp.Maßnahme AndAlso
           Not MeasureGroup.Enabled Then

            bnRechts1.Visible = True
            bnRechts2.Visible = True
            bnRechts3.Visible = True

        End If

    End Sub

#Region "Ereignis-Delegaten"
    Public Delegate Sub BegehungBearbeitenEventHandler(ByVal GefBunr As Integer, ByVal bGef As Boolean, ByVal Name As String)
    Public Delegate Sub DokumenteverknuepfenEventHandler(ByVal GefBunr As Integer, ByVal Name As String, ByVal dokTyp As String)
    Public Delegate Sub MitarbeiterBearbeitenEventHandler()
    Public Delegate Sub ModulauswahlEventHandler(ByVal LiNeue As List(Of String), ByRef DicNeueModule As Dictionary(Of String, String), ByVal GefBuname As String)
    Public Delegate Sub NachunternehmerBearbeitenEventHandler()
    Public Delegate Sub WirdGeschlossenEventHandler(ByVal GefBUID As Integer)
    Public Delegate Sub gbDoksDruckenEventHandler(ByVal _extNr As String, ByVal Aufruftext As String, ByVal selIndex As Integer)
    Public Delegate Sub gbEventDragDropEventHandler(ByVal dateiName As String, ByVal _tabelle As String, ByVal _extNr As String, ByVal gefBaumFullPath As String, ByVal bBa As Boolean, ByVal iDent As Integer)
#End Region

End Class
