Imports System.Data.SqlClient
Imports lorreVel._modGlobalMethoden
Imports lorreVel._modGlobalvariablen
Imports lorreVel.ModLibGlob
Imports C1.Win.C1SpellChecker
Imports Wegweiser.LangTranslator

Partial Public Class frmSigeCL2Moduleditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Listbox-Eintrag löschen
    ''' </summary>
    Private Sub DeleteSelectedModules()
        Try
            Dim sTest As Integer = PrimaryListBox.SelectedIndex
            If sTest = -1 Then
                MsgBox(ResourceStrings.LookupString(180159), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            sTest = PrimaryListBox.SelectedIndex
            Dim oErgebnis As List(Of Integer) = GetSelectedIds()
            If oErgebnis.Count = 0 Then Exit Sub
            Dim iWert As Integer
            If Integer.TryParse(DirectCast(PrimaryListBox.SelectedItem, AppGlobals.ComboItem).Value.ToString, iWert) = False Then iWert = -1
            Dim tabgtxkom As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim gmkopf As Integer
            For Each gmkopf In oErgebnis
                tabgtxkom.HoleDaten(ResourceStrings.LookupString(180214) & gmkopf & ResourceStrings.LookupString(179995) & iWert, True, False)

                If tabgtxkom.AnzahlZeilen > 0 Then
                    If MsgBox(ResourceStrings.LookupString(180082), vbYesNo, ResourceStrings.LookupString(29299)) <> vbYes Then Exit Sub
                End If

                ' Verknüpfung löschen 
                Dim tabGmVerknKomponenten As New lorreVel.DBDaten(AppGlobals.FDB)
                tabGmVerknKomponenten.HoleDaten(ResourceStrings.LookupString(196039) & gmkopf & ResourceStrings.LookupString(179244) & iWert, True, False)
                If tabGmVerknKomponenten.AnzahlZeilen = 0 Then Continue For
                tabGmVerknKomponenten.Tabelle.Rows(0).Delete()
                tabGmVerknKomponenten.Speichern("", Nothing)
            Next
            PrimaryListBox.Items.RemoveAt(sTest)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Gefährdung/Maßnahmen löschen
    ''' </summary>
    Private Sub DeleteListEntry()
        Try
            Dim iGefMn As Integer
            Dim sWert As String
            Dim tabGmPlatz As New lorreVel.DBDaten(AppGlobals.FDB)
            If ModuleListBox.SelectedItems.Count = 0 Then
                MsgBox(ResourceStrings.LookupString(180159), vbInformation, ResourceStrings.LookupString(29299))
                Exit Sub
            End If
            iGefMn = GetSelectedNodeNumber()
            If iGefMn = 0 Then Exit Sub

            Dim oCv As AppGlobals.ComboItem = ModuleListBox.SelectedItem
            sWert = oCv.Value.ToString
            tabGmPlatz.HoleDaten(ResourceStrings.LookupString(179229) & iGefMn & ResourceStrings.LookupString(179619) & sWert, True, False)
            If tabGmPlatz.AnzahlZeilen > 0 Then
                If MsgBox(ResourceStrings.LookupString(179609), vbYesNo, ResourceStrings.LookupString(29299)) <> vbYes Then Exit Sub
            End If

            Dim tabGmVerknJobprofil As New lorreVel.DBDaten(AppGlobals.FDB)
            tabGmVerknJobprofil.HoleDaten(ResourceStrings.LookupString(195885) & iGefMn & ResourceStrings.LookupString(172731) & sWert, True, False)
            If tabGmVerknJobprofil.AnzahlZeilen = 0 Then Exit Sub
            tabGmVerknJobprofil.Tabelle.Rows(0).Delete()
            tabGmVerknJobprofil.Speichern("", Nothing)
            ModuleListBox.Items.RemoveAt(ModuleListBox.SelectedIndex)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Komponente anzeigen
    ''' </summary>
    Private Sub AddRowsForSelectedIds(sender As Object, e As EventArgs) Handles FirstButton2.Click
        Try
            If SecondListBox.Items.Count > 0 Then Exit Sub
            Dim sKopf As List(Of Integer) = GetSelectedIds()
            If sKopf.Count = 0 Then Exit Sub

            For Each oKopf As Integer In sKopf
                If oKopf > 0 Then
                    ' Komponente zuordnen
                    Dim tabGltx As New lorreVel.DBDaten(AppGlobals.FDB)
                    tabGltx.HoleDaten(ResourceStrings.LookupString(179753), True, False)

                    Dim ltxrow As DataRow
                    ltxrow = tabGltx.Tabelle.NewRow
                    ltxrow.Item(ResourceStrings.LookupString(95363)) = oKopf
                    ltxrow.Item(ResourceStrings.LookupString(95727)) = ResourceStrings.LookupString(172715)
                    ltxrow.Item(ResourceStrings.LookupString(179780)) = ResourceStrings.LookupString(172690)
                    ltxrow.Item(ResourceStrings.LookupString(179785)) = ResourceStrings.LookupString(29313)
                    tabGltx.Tabelle.Rows.Add(ltxrow)
                    tabGltx.Speichern("", Nothing)

                    SecondListBox.Items.Add(ResourceStrings.LookupString(172715))
                End If

            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub AddItemRecords()
        Try

            Dim sKopf As List(Of Integer) = GetSelectedIds()
            If sKopf.Count = 0 Then Exit Sub

            Dim sTestFusa As String
            Dim lGefBer As String = sTestFusa.Substring(sTestFusa.IndexOf(ResourceStrings.LookupString(172702)) + (ResourceStrings.LookupString(172702)).Length, 3)
            Dim sName As String = sTestFusa.Substring(sTestFusa.IndexOf(ResourceStrings.LookupString(172702)) + (ResourceStrings.LookupString(172702)).Length + (ResourceStrings.LookupString(172697)).Length + 3)
            Dim lHierarchie As String = lGefBer & ResourceStrings.LookupString(34798) & sName
            SecondListBox.Items.Add(sTestFusa)
            For Each oKopf As Integer In sKopf


                ' Tätigkeitshierarchie/Maßnahmen zuordnen
                Dim tabGmVerknTaetigkeit As New lorreVel.DBDaten(AppGlobals.FDB)
                tabGmVerknTaetigkeit.HoleDaten(ResourceStrings.LookupString(172675), True, False)
                Dim gmVerknTaetigkeitrow As DataRow
                gmVerknTaetigkeitrow = tabGmVerknTaetigkeit.Tabelle.NewRow
                gmVerknTaetigkeitrow.Item(ResourceStrings.LookupString(59192)) = oKopf
                gmVerknTaetigkeitrow.Item(ResourceStrings.LookupString(95727)) = lHierarchie
                gmVerknTaetigkeitrow.Item(ResourceStrings.LookupString(179780)) = lGefBer
                gmVerknTaetigkeitrow.Item(ResourceStrings.LookupString(179785)) = sName
                tabGmVerknTaetigkeit.Tabelle.Rows.Add(gmVerknTaetigkeitrow)
                tabGmVerknTaetigkeit.Speichern("", Nothing)
            Next
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Function MoveToSortedList() As Boolean
        Dim bErfolg As Boolean = True
        Try

            Dim itxbez As Integer
            itxbez = SecondComboBox.SelectedIndex
            If itxbez = -1 Then
                bErfolg = False
                Exit Try
            End If
            Dim sTaetigkeit As List(Of Integer) = GetSelectedIds()
            If sTaetigkeit.Count > 0 Then
                SecondComboBox.Text = ""
                Dim ItxCv = DirectCast(SecondComboBox.SelectedItem, AppGlobals.ComboItem)
                SecondComboBox.Items.RemoveAt(itxbez)

                Dim sKey As String = ItxCv.DisplayText
                Dim Gmkeyzahl As Integer
                Gmkeyzahl = clsSigePlanTools.GmKeyzahlErmitteln(sKey)
                Dim j As Integer = 0
                For i As Integer = 0 To PrimaryListBox.Items.Count - 1
                    Dim sKeyi As String = DirectCast(PrimaryListBox.Items(i), AppGlobals.ComboItem).DisplayText
                    Dim GmkeyzahlI As Integer
                    GmkeyzahlI = clsSigePlanTools.GmKeyzahlErmitteln(sKeyi)
                    If GmkeyzahlI > Gmkeyzahl Then
                        Exit For
                    End If
                    j = i + 1
                Next
                PrimaryListBox.Items.Insert(j, ItxCv)

                Dim tabgtxkom As New lorreVel.DBDaten(AppGlobals.FDB)
                Dim lKpznr As Integer
                For Each lKpznr In sTaetigkeit
                    tabgtxkom.HoleDaten(ResourceStrings.LookupString(179963), True, False)
                    Dim ltxkomrow As DataRow
                    ltxkomrow = tabgtxkom.Tabelle.NewRow
                    ltxkomrow.Item(ResourceStrings.LookupString(95330)) = ItxCv.Value
                    ltxkomrow.Item(ResourceStrings.LookupString(172777)) = lKpznr
                    tabgtxkom.Tabelle.Rows.Add(ltxkomrow)
                    tabgtxkom.Speichern("", Nothing)
                Next
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return bErfolg
    End Function

    Private Function MoveToSelectedList() As Boolean
        Dim bErfolg As Boolean = True
        Try

            Dim igmopfnr As Integer
            Dim sGefMn As String

            igmopfnr = ModuleComboBox.SelectedIndex
            If igmopfnr = -1 Then
                bErfolg = False
                Exit Try
            End If
            Dim oErgebnis As List(Of Integer) = GetSelectedIds()
            If oErgebnis.Count > 0 Then
                Dim CvKopf = DirectCast(ModuleComboBox.SelectedItem, AppGlobals.ComboItem)

                sGefMn = CvKopf.DisplayText
                Dim iWert As Integer
                If Integer.TryParse(CvKopf.Value.ToString, iWert) = False Then iWert = -1
                ModuleComboBox.Items.RemoveAt(igmopfnr)

                ' Arbeitsplatz in Liste anzeigen
                ModuleListBox.Items.Add(New AppGlobals.ComboItem(CvKopf.Value, sGefMn))

                Dim tabGmOeVerknArbplatz As New lorreVel.DBDaten(AppGlobals.FDB)
                tabGmOeVerknArbplatz.HoleDaten(ResourceStrings.LookupString(172753), True, False)
                Dim gOeVerknaParow As DataRow
                Dim lKpznr As Integer
                For Each lKpznr In oErgebnis
                    gOeVerknaParow = tabGmOeVerknArbplatz.Tabelle.NewRow
                    gOeVerknaParow.Item(ResourceStrings.LookupString(95280)) = iWert
                    gOeVerknaParow.Item(ResourceStrings.LookupString(95363)) = lKpznr
                    tabGmOeVerknArbplatz.Tabelle.Rows.Add(gOeVerknaParow)
                    tabGmOeVerknArbplatz.Speichern("", Nothing)
                Next
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return bErfolg
    End Function

    ''' <summary>
    ''' Sofortige Eingabe der Maßnahme in Combo durch Enter
    ''' </summary>
    Private Sub OnMoveKeyDown(sender As Object, e As KeyEventArgs) Handles ModuleComboBox.KeyUp

        If e.KeyCode = Keys.Enter Then
            If MoveToSelectedList() = False Then Exit Sub
            If Me._hintShown = False Then
                Me._hintShown = True
                MsgBox(ResourceStrings.LookupString(172601), vbInformation, ResourceStrings.LookupString(29299))
            Else
                Me._hintShown = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ausschalten Dropdown
    ''' </summary>
    Private Sub CloseMoveDropDown(sender As Object, e As EventArgs) Handles ModuleComboBox.TextUpdate
        If ModuleComboBox.DroppedDown = True Then ModuleComboBox.DroppedDown = False
    End Sub


    Private Sub OnSortKeyDown(sender As Object, e As KeyEventArgs) Handles SecondComboBox.KeyUp
        If e.KeyCode = Keys.Enter Then
            If MoveToSortedList() = False Then Exit Sub
            If Me._hintShown = False Then
                Me._hintShown = True
                MsgBox(ResourceStrings.LookupString(172601), vbInformation, ResourceStrings.LookupString(29299))
            Else
                Me._hintShown = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ausschalten Dropdown
    ''' </summary>
    Private Sub CloseSortDropDown(sender As Object, e As EventArgs) Handles SecondComboBox.TextUpdate
        If SecondComboBox.DroppedDown = True Then SecondComboBox.DroppedDown = False
    End Sub

    Private Function GetSelectedNodeNumber() As Integer
        Dim iGefMn As Integer = 0
        If ModuleTree.SelectedNode Is Nothing Then
            MsgBox(ResourceStrings.LookupString(172548), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
            Return iGefMn
        End If

        If Not String.Equals(Mid(ModuleTree.SelectedNode.Name, 1, 1), ResourceStrings.LookupString(7962)) Then
            MsgBox(ResourceStrings.LookupString(172548), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
            Return iGefMn
        End If
        Dim wert_gefmn As Boolean = Integer.TryParse(Mid(ModuleTree.SelectedNode.Name, 2), iGefMn)

        GetSelectedNodeNumber = iGefMn
    End Function

    ''' <summary>
    ''' Bestimmung der selektierten Knoten in _selectedNodes
    ''' </summary>
    Private Function GetSelectedIds() As List(Of Integer)
        Dim sErgebnis As New List(Of Integer)
        Try

            If ModuleTree.SelectedNode Is Nothing Then
                MsgBox(ResourceStrings.LookupString(172174), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                Exit Try
            Else
                If Not String.Equals(Mid(ModuleTree.SelectedNode.Name, 1, 1), ResourceStrings.LookupString(7962)) Then
                    MsgBox(ResourceStrings.LookupString(172548), MsgBoxStyle.Exclamation, ResourceStrings.LookupString(29299))
                    Exit Try
                End If

                Dim iWert As Integer
                For Each oNode As TreeNode In _selectedNodes
                    If Integer.TryParse(Mid(oNode.Name, 2), iWert) = True Then sErgebnis.Add(iWert)
                Next
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return sErgebnis
    End Function

    Private Sub SetControlsEnabled(e As Boolean)
        If Me._accessLevel = 2 Then
            PrimaryListBox.Enabled = e
            ModuleComboBox.Enabled = e
            SecondComboBox.Enabled = e
            ThirteenthButton.Enabled = e
            SecondListBox.Enabled = e
            FirstButton2.Enabled = e
            SecondButton2.Enabled = e
        End If
        If e = False Then
            PrimaryListBox.Items.Clear()
            SecondComboBox.Items.Clear()
            SecondListBox.Items.Clear()
            ModuleComboBox.Items.Clear()
            ModuleComboBox.Text = ""
        End If
        If Me._accessLevel = 2 Then
            ModuleListBox.Enabled = e
            SixthButton.Enabled = e
        End If
    End Sub


    Private Sub CopyRecordsBetweenDatabases(ByVal iKopfnr As Integer, ByVal lGefBer As Integer, ByVal tab As lorreVel.DatenbankVerbindung)
        Try
            Dim sQuelle As String
            Dim bQuelleDataSource As Boolean
            If String.Equals(tab.DBType.ToUpper, ResourceStrings.LookupString(36317)) = True Then
                sQuelle = tab.Verbindung.DataSource
                bQuelleDataSource = True
            Else
                sQuelle = tab.Verbindung.Database
                bQuelleDataSource = False
            End If

            Dim sZiel As String
            If String.Equals(AppGlobals.SecondaryConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                sZiel = AppGlobals.SecondaryConnection.Verbindung.DataSource
            Else
                sZiel = AppGlobals.SecondaryConnection.Verbindung.Database
            End If

            Dim sHaupt As String
            Dim bHauptDataSource As Boolean
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                sHaupt = AppGlobals.FDB.Verbindung.DataSource
                bHauptDataSource = True
            Else
                sHaupt = AppGlobals.FDB.Verbindung.Database
                bHauptDataSource = False
            End If

            Dim tabZiel As New lorreVel.DBDaten(AppGlobals.FDB)

            If String.Equals(sQuelle, sZiel) Then
                If String.Equals(AppGlobals.SecondaryConnection.DBType.ToUpper, ResourceStrings.LookupString(36317)) Then
                    tabZiel.pfcSqlCmd(ResourceStrings.LookupString(172621) & lGefBer.ToString & ResourceStrings.LookupString(172954) & AppGlobals.SecondaryConnection.Verbindung.DataSource & ResourceStrings.LookupString(83571) & iKopfnr, False)
                Else
                    tabZiel.pfcSqlCmd(ResourceStrings.LookupString(172621) & lGefBer.ToString & ResourceStrings.LookupString(173038) & AppGlobals.SecondaryConnection.Verbindung.Database & ResourceStrings.LookupString(173007) & iKopfnr, False)
                End If
                Exit Try
            End If

            If bQuelleDataSource And bHauptDataSource Or Not bQuelleDataSource And Not bHauptDataSource Then
                ' Kontext übertragen 
                Dim tabSoll As New lorreVel.DBDaten(tab)
                tabSoll.HoleDaten(ResourceStrings.LookupString(172845) & lGefBer & ResourceStrings.LookupString(172820) & iKopfnr, True, False)
                Dim rows As DataRow
                For Each rows In tabSoll.Tabelle.Rows
                    Dim wert As String = ""
                    If rows(1) Is System.DBNull.Value Then
                        wert = ResourceStrings.LookupString(95157)
                    Else
                        wert = rows(1).ToString
                    End If
                    tabZiel.pfcSqlCmd(ResourceStrings.LookupString(172909) & rows(0).ToString & ResourceStrings.LookupString(19217) & wert & ResourceStrings.LookupString(54824), False)
                Next
                Exit Try
            End If

            Dim sTstandtx As New lorreVel.DBDaten(AppGlobals.FDB)
            Dim sHdl As New lorreVel.DBDaten(tab)
            sTstandtx.HoleDaten(ResourceStrings.LookupString(172753), False, False)
            sHdl.HoleDaten(ResourceStrings.LookupString(172217) & iKopfnr, True, False)

            Dim stdtxrow As DataRow
            Dim srow As DataRow
            For Each srow In sHdl.Tabelle.Rows
                stdtxrow = sTstandtx.Tabelle.NewRow
                stdtxrow.Item(ResourceStrings.LookupString(95363)) = lGefBer
                stdtxrow.Item(ResourceStrings.LookupString(95280)) = srow.Item(ResourceStrings.LookupString(95280))
                sTstandtx.Tabelle.Rows.Add(stdtxrow)
            Next
            sTstandtx.Speichern("", Nothing)

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub UpdateSelectionLabels()
        If ModuleTree.SelectedNode IsNot Nothing Then
            Me._selectedKey = ModuleTree.SelectedNode.Name
            Select Case Mid(Me._selectedKey, 1, 1)
                Case ResourceStrings.LookupString(7966)
                    MenuItemFifth.Text = ResourceStrings.LookupString(178084)
                Case ResourceStrings.LookupString(7962)
                    MenuItemFifth.Text = ResourceStrings.LookupString(172236)
                Case ResourceStrings.LookupString(7964)
                    MenuItemFifth.Text = ResourceStrings.LookupString(172077)
            End Select
            If Me._accessLevel = 2 Then
                MenuItemFifth.Enabled = True
                TenthButton.Enabled = True
            End If
        End If
    End Sub

End Class
