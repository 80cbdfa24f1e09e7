' Windows form that looks up authority addresses for an advance notice and lets the user collect
' participating companies and save an RTF template copy. On load it fills the state list, the
' active construction sites and the external carriers, then fills the second list through
' verantwortlich. Picking a state refills that second list, whose item tags hold three
' semicolon-separated values, and selects its first entry. That selection drives
' aktuellerAussteller, which uses the AussAdr mode set by the radio buttons to query one record
' and show its address, phone, mail and link. AktAusst, AussAdr and wwLandkreis carry state
' between these handlers.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports lorreVel
Public Class frmVorankuendigung

    Private Const oGröße As Single = 40
    ''' <summary>
    ''' Background paint size scaled by the global factor, e.g. a factor of 1.5 gives 60 by 300;
    ''' CShort throws an OverflowException if a product leaves the Int16 range.
    ''' </summary>
    Private BCKWidth As Int16 = CShort(oGröße * cs_ScaleFactor)
    Private Const maxVarForm As Single = 200
    Private BCKHeight As Int16 = CShort(maxVarForm * cs_ScaleFactor)

    Private AussAdr As Integer
    Private AktAusst As String
    Private tblBundeslandBaustelle As DataTable
    Private wwLandkreis As String = ""

    ''' <summary>
    ''' The cmdWord click handler is attached here in code rather than with a Handles clause.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler cmdWord.Click, AddressOf cmdWord_Click
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Painting is delegated to the shared background routine with the scaled width and height.
        modShared.sbBckCol(Me, e, BCKWidth, BCKHeight, 0)
    End Sub

    Private Sub frmVorankuendigung_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window position in the user settings so it persists across sessions.
        My.Settings.frmVorankuendigung = Me.Location
        My.Settings.Save()
        Application.DoEvents()
    End Sub

    Private Sub frmVorankuendigung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim activTabelle As DBDaten
            Dim lvwListItem As ListViewItem

            If cs_FontAuswahl Then
                ctlSelectFont(Name)
            End If

            If Not loadFormSize(Me, "") Then
                Me.CenterToParent()
            End If
            Me.Icon = My.Resources.pvf
            Panel1.BackgroundImage = My.Resources.pte.GetThumbnailImage(CInt(cs_ScaleWidth / 2), CInt(cs_ScaleHeight / 2), ThumbnailAbort, IntPtr.Zero)

            ' Without an open oLvWeg connection the form stays empty: no lists, radio default or
            ' combo entries are set up.
            If oLvWeg.IstVerbunden = False Then Exit Sub

            activTabelle = New DBDaten(oLvWeg)
            Call activTabelle.HoleDaten(oSQL.Sql_VorAnk_1_00_Bundesland, True, False)
            Me.lvwBundesländer.Items.Clear()
            For Each iLst As DataRow In activTabelle.Tabelle.Rows
                lvwListItem = New ListViewItem
                lvwListItem.Text = iLst("Bundesländer").ToString
                ' The tag holds the state's id, which the selection handler converts with CInt and
                ' passes on as the filter for verantwortlich.
                lvwListItem.Tag = iLst(sql_BestimmtesBundesland).ToString
                lvwBundesländer.Items.Add(lvwListItem)
            Next
            'Aussteller-Adressen aufzeigen
            Call setAusstellerAdresse(AusstText)
            ' Address mode starts at 1, matching the default radio button, so the first selection
            ' uses the first query in aktuellerAussteller.
            rbLandkreis.Checked = True
            AussAdr = 1
            ' Two-column table with a Decimal and a String column.
            tblBundeslandBaustelle = New DataTable("tblBundeslandBaustelle")
            tblBundeslandBaustelle.Columns.Add("SPALTE1", GetType(Decimal))
            tblBundeslandBaustelle.Columns.Add("SPALTE3", Type.GetType("System.String"))
            'Aktive Baustellen hinzufügen
            Dim dbBaustell As New DBDaten(VTX)
            Call dbBaustell.HoleDaten(oSQL.Sql_VorAnk_5_00_AktBst, True, False)
            ' A blank item with id -1 heads the list so the combo can show an empty choice.
            cboAktbaustelle.Items.Add(New BaustellenItem(-1, ""))
            For z As Integer = 0 To dbBaustell.AnzahlZeilen - 1
                cboAktbaustelle.Items.Add(New BaustellenItem(dbBaustell.Tabelle.Rows(z)("SPALTE1"), dbBaustell.Tabelle.Rows(z)("SPALTE4").ToString))
            Next
            'Beteiligte externe Leitungsträger hinzufügen
            Call dbBaustell.HoleDaten(oSQL.Sql_VorAnk_3_00_Träger, True, False)
            For x As Integer = 0 To dbBaustell.AnzahlZeilen - 1
                cboBeteiligt.Items.Add(dbBaustell.Tabelle.Rows(x)("SPALTE2"))
            Next
            'Font einsetzen
            Me.lblTtl2.ForeColor = colorJVSachHead
            Me.lblTtl2.Font = fontJVSachHead
        Catch e1 As Exception
            ' Any failure during loading is reported through the shared error handler and the form
            ' stays open.
            Call clsJvErr.jvErr(e1, True, "", "", False)
        End Try
    End Sub
    Private Sub setAusstellerAdresse(ByVal sender As String)
        ' Forwards directly to verantwortlich; the argument becomes part of its SQL filter.
        Call verantwortlich(sender)
    End Sub
    Private Sub lvwBundesländer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwBundesländer.SelectedIndexChanged
        Dim listSelectedIndex As Integer
        Dim ItemVl As Integer

        ' An empty selection (count 0) does nothing, which also covers the transient deselect when
        ' the user switches items.
        Select Case lvwBundesländer.SelectedItems.Count
            Case 0
            Case Else
                ' zeige die ID des Bundeslandes an, das in der Listview ausgewählt ist
                ItemVl = CInt(lvwBundesländer.SelectedItems(0).Tag)
                listSelectedIndex = ItemVl

                ' Ids of 0 or below are ignored, so such an entry neither changes the radio
                ' buttons nor reloads the list.
                If listSelectedIndex > 0 Then
                    Select Case lvwBundesländer.SelectedItems(0).Text
                        ' Only the federal entry allows choosing between the two address modes;
                        ' any other state forces the first mode and locks both buttons.
                        Case "Bundesrepublik Deutschland"
                            Me.rbLandkreis.Enabled = True
                            Me.rbRegierung.Enabled = True
                        Case Else
                            Me.rbLandkreis.Checked = True
                            Me.rbLandkreis.Enabled = False
                            Me.rbRegierung.Enabled = False
                    End Select
                    ' zeige die Adressfelder des Bundeslandes an
                    Call setAusstellerAdresse(listSelectedIndex.ToString)
                    ' Selecting the first item raises lvwLandkreise_SelectedIndexChanged, which
                    ' loads that entry's address at once.
                    If Me.lvwLandkreise.Items.Count > 0 Then
                        Me.lvwLandkreise.Items(0).Selected = True
                    End If
                End If
        End Select
    End Sub

    Private Sub lvwLandkreise_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwLandkreise.SelectedIndexChanged
        Dim listSelectedIndex As String

        Select Case lvwLandkreise.SelectedItems.Count
            Case 0
            Case Else
                listSelectedIndex = lvwLandkreise.SelectedItems(0).Tag.ToString
                Select Case listSelectedIndex
                    ' For strings, Case Nothing also matches an empty tag, so an entry without a
                    ' tag loads nothing.
                    Case Nothing
                        Exit Select
                    Case Else
                        aktuellerAussteller(listSelectedIndex)
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Rerunning the lookup with the stored tag refreshes the shown address in the newly chosen
    ''' mode; an empty AktAusst compares equal to Nothing and is skipped.
    ''' </summary>
    Private Sub rbRegierung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRegierung.CheckedChanged
        Me.adressfeldAuswahl()
        If AktAusst <> Nothing Then
            aktuellerAussteller(AktAusst)
        End If
    End Sub

    Private Sub adressfeldAuswahl()

        ' Both checks run in turn; if neither button is checked AussAdr keeps its previous value.
        If rbLandkreis.Checked Then
            AussAdr = 1
        End If
        If rbRegierung.Checked Then
            AussAdr = 2
        End If

    End Sub
    ''' <summary>
    ''' The tag is split on ";": mode 1 uses the second part and mode 2 the third, e.g. "X;17;42"
    ''' queries with 17 or 42. The tag needs at least three parts.
    ''' </summary>
    Private Sub aktuellerAussteller(ByVal landkreis As String)
        Dim splittlandkreis() As String
        Dim activTabelle As DBDaten
        Dim sqlString As String
        Dim row4 As DataRow

        ' Stored so a later change of address mode can repeat the lookup.
        AktAusst = landkreis

        splittlandkreis = Split(landkreis, ";")
        ' All output fields are cleared first, so when no row is found the form shows nothing
        ' instead of the previous address.
        lstAdresse.Items.Clear()
        Me.txtTelefon.Text = ""
        Me.txtFax.Text = ""
        Me.txtEMail.Text = ""
        lblStand.Text = ""
        wwLandkreis = ""
        ToolTip2.SetToolTip(LinkLabel1, "")

        Select Case AussAdr
            Case 0 ' wird nicht verwendet, nur Sicherheitscase
                Exit Sub
            Case 1
                activTabelle = New DBDaten(oLvWeg)
                sqlString = oSQL.Sql_VorAnk_2_00_Regierungen & splittlandkreis(1)
                Call activTabelle.HoleDaten(sqlString, True, False)
                If activTabelle.AnzahlZeilen > 0 Then
                    row4 = activTabelle.Tabelle.Rows(0)
                    If row4(sql_Bundesland) IsNot System.DBNull.Value Then lstAdresse.Items.Add(row4(sql_Bundesland))
                    If row4(sql_Strasse) IsNot System.DBNull.Value Then lstAdresse.Items.Add(row4(sql_Strasse).ToString)
                    If row4(sql_Strasse2) IsNot System.DBNull.Value Then lstAdresse.Items.Add(row4(sql_Strasse2).ToString)
                    'Postfach?
                    If row4(sql_Postfach) Is System.DBNull.Value Or row4(sql_Postfach).ToString = Nothing Then
                        ' Without a PO box the street address is completed by place, then postcode
                        ' plus district name; otherwise the PO box line and its own postcode are
                        ' used.
                        lstAdresse.Items.Add(row4(sql_Ort))
                        lstAdresse.Items.Add(row4(sql_PLZ).ToString & " " & row4(sql_LandkreisName).ToString)
                    Else
                        lstAdresse.Items.Add("Postfach : " & row4(sql_Postfach).ToString)
                        lstAdresse.Items.Add(row4(sql_PLZPostfach).ToString & " " & row4(sql_LandkreisName).ToString)
                    End If
                    'Telefon + Fax
                    If row4(sql_Telefon) IsNot System.DBNull.Value Then
                        If row4(sql_Fax) IsNot System.DBNull.Value Then Me.txtTelefon.Text = row4(sql_Telefon).ToString & " / " & row4(sql_Fax).ToString
                        If row4(sql_FaxRG) IsNot System.DBNull.Value Then Me.txtFax.Text = row4(sql_Telefon).ToString & " / " & row4(sql_FaxRG).ToString
                    End If
                    If row4(sql_LandkreisE_Mail) IsNot System.DBNull.Value Then Me.txtEMail.Text = row4(sql_LandkreisE_Mail).ToString
                    If row4(sql_webLink) IsNot System.DBNull.Value Then
                        ' The stored address is what LinkLabel1 opens and also shows as the
                        ' tooltip.
                        wwLandkreis = row4(sql_webLink).ToString
                        ToolTip2.SetToolTip(LinkLabel1, wwLandkreis)
                    Else
                        wwLandkreis = ""
                        ToolTip2.SetToolTip(LinkLabel1, "")
                    End If
                    If row4(sql_Stand) IsNot System.DBNull.Value Then
                        ' The value is parsed from its text with CDate and shown in the current
                        ' culture's short date format.
                        lblStand.Text = "Stand: " & CDate(row4(sql_Stand).ToString).ToShortDateString
                    Else
                        lblStand.Text = ""
                    End If
                    row4 = Nothing

                End If

            ' This mode fills address, phone and mail only; the web link and Stand label stay as
            ' cleared above.
            Case 2
                activTabelle = New DBDaten(oLvWeg)
                sqlString = oSQL.Sql_VorAnk_4_00_Landkreis & splittlandkreis(2)
                Call activTabelle.HoleDaten(sqlString, True, False)
                If activTabelle.AnzahlZeilen > 0 Then
                    row4 = activTabelle.Tabelle.Rows(0)
                    If row4(sql_Bundesland) IsNot System.DBNull.Value Then lstAdresse.Items.Add(row4(sql_Bundesland))
                    If row4(sql_Strasse) IsNot System.DBNull.Value Then lstAdresse.Items.Add(row4(sql_Strasse))
                    If row4(sql_Strasse2) IsNot System.DBNull.Value Then lstAdresse.Items.Add(row4(sql_Strasse2))
                    'Postfach?
                    If row4(sql_Postfach) Is System.DBNull.Value Or row4(sql_Postfach).ToString = Nothing Then
                        lstAdresse.Items.Add(row4(sql_Ort))
                        lstAdresse.Items.Add(row4(sql_PLZ).ToString & " " & row4(sql_LandkreisName).ToString)
                    Else
                        lstAdresse.Items.Add("Postfach : " & row4(sql_Postfach).ToString)
                        lstAdresse.Items.Add(row4(sql_PLZPostfach).ToString & " " & row4(sql_LandkreisName).ToString)

                    End If

                    'Telefon + Fax
                    If row4(sql_Telefon) IsNot System.DBNull.Value Then
                        If row4(sql_Fax) IsNot System.DBNull.Value Then Me.txtTelefon.Text = row4(sql_Telefon).ToString & " / " & row4(sql_Fax).ToString
                        If row4(sql_FaxRG) IsNot System.DBNull.Value Then Me.txtFax.Text = row4(sql_Telefon).ToString & " / " & row4(sql_FaxRG).ToString
                    End If
                    If row4(sql_LandkreisE_Mail) IsNot System.DBNull.Value Then Me.txtEMail.Text = row4(sql_LandkreisE_Mail).ToString
                    row4 = Nothing
                End If
        End Select

    End Sub
    Private Sub cmdRTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRTF.Click
        Dim objVorlage As FileStream
        Dim filInpTmp As FileStream
        Dim strInpTmp As StreamReader
        Dim objWrkTmp As StreamWriter

        Dim loesch As Integer
        Dim f1 As Integer       'SeldarioUnternehmen
        Dim d1 As Integer
        Dim e1 As Integer
        Dim f2 As Integer
        Dim g1 As Integer
        Dim kopie As String

        ' Cancelling the save dialog ends the handler before any file is touched.
        With SFDVoran
            .Title = "Auswahl RTF-Datei"
            .Filter = "RTF-Datei|*.rtf"
            .FilterIndex = 0
            .FileName = "Vorankündigung_AG-Aussteller"
            .DefaultExt = "rtf"
            .OverwritePrompt = True
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
        End With
        Dim vvStr As String = SFDVoran.FileName

        'kopieren der Vorlage-Datei aus dem Arbeitsverzeichnis in ein ausgewähltes Verzeichnis
        FileCopy(Application.StartupPath & "\Vorankündigung.rtf", vvStr)
        'Bearbeitung der Kopie
        'Schreiben und Lesen der Kopie
        objVorlage = File.Open(vvStr, FileMode.Create)          'Kopie der Vorlage
        objWrkTmp = New StreamWriter(objVorlage, Encoding.Default)

        'Lesen der Vorlage im Arbeitsverzeichnis
        filInpTmp = File.Open(Application.StartupPath & "\Vorankündigung.rtf", FileMode.Open)      'Vorlage in Arbeitsverzeichnis
        strInpTmp = New StreamReader(filInpTmp, Encoding.Default)
        ' Every template line is written unchanged with the same default encoding used for
        ' reading, so the output matches the template line by line.
        While strInpTmp.EndOfStream <> True             'Zeilen aufnehmen bis zum Ende der Quelldatei
            kopie = strInpTmp.ReadLine
            'suchen nach "\par "
            loesch = InStr(kopie, "\par ", CompareMethod.Binary)
            '_Bu suchen
            f1 = InStr(kopie, "_Bu", CompareMethod.Binary)
            '_Fl suchen
            d1 = InStr(kopie, "_Fl", CompareMethod.Binary)
            '_Bl suchen
            e1 = InStr(kopie, "_Bl", CompareMethod.Binary)
            '_Ap suchen
            f2 = InStr(kopie, "_Ap", CompareMethod.Binary)
            '_Ko suchen
            g1 = InStr(kopie, "_Ko", CompareMethod.Binary)

            'Zeilen in Kopie schreiben
            objWrkTmp.WriteLine(kopie)
        End While
        ' Closing the reader and writer also closes their underlying file streams and flushes the
        ' written lines.
        strInpTmp.Close()
        objWrkTmp.Close()

    End Sub
    ''' <summary>
    ''' Herstellung der Liste der letzten Vorankündigungen
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)
        ' The worker argument carries the same selection text that verantwortlich expects.
        Dim Auswahl As String = CStr(e.Argument)
        verantwortlich(Auswahl)
    End Sub
    ''' <summary>
    ''' hier werden die letzten Vorankündigungen, so wie Sie das zuerst im Excel-Sheet vorgesehen haben, aufgelistet.
    ''' </summary>
    ''' <param name="auswahl">Art der Öffentlichen Stellen, Bundesland, Regierung, Landkreise</param>
    Private Sub verantwortlich(ByVal auswahl As String)
        Dim retSQL As New DBDaten(oLvWeg)
        Dim TblZeile As DataRow

        Dim item As ListViewItem

        Dim sqlString As String

        Try
            sqlString = oSQL.Sql_VorAnk_6_00_Verantwort
            sqlString = sqlString & oSQL.Sql_VorAnk_6_01
            ' The selection is placed into the query text after an opening parenthesis; the
            ' closing part comes from Sql_VorAnk_6_02.
            sqlString = sqlString & "(" & auswahl & " "
            sqlString = sqlString & oSQL.Sql_VorAnk_6_02
            Call retSQL.HoleDaten(sqlString, True, False)
            Me.lvwLandkreise.Items.Clear()
            For Each TblZeile In retSQL.Tabelle.Rows
                item = New ListViewItem
                item.Text = TblZeile.Item("Text").ToString
                ' Tag layout is date; issuer id; order number, the three parts aktuellerAussteller
                ' splits on ";".
                item.Tag = TblZeile(sql_Datum).ToString & ";" & TblZeile(sql_AussID).ToString & ";" & TblZeile(sql_Auftragsnummer).ToString
                lvwLandkreise.Items.Add(item)
            Next
        Catch ex As Exception
            ' On failure the list may stay cleared or partly filled; the error goes to the shared
            ' handler.
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub
    Private Sub addToList(ByVal sender As ListView, ByVal addList As List(Of ListViewItem))
        Dim arrayListViewItem As ListViewItem()
        ' The view is hidden while its items are replaced and shown again once the whole array is
        ' added.
        sender.Visible = False
        sender.Items.Clear()
        arrayListViewItem = New ListViewItem(addList.Count) {}
        arrayListViewItem = addList.ToArray()
        sender.Items.AddRange(arrayListViewItem)
        sender.Visible = True
    End Sub

    Private Sub cboBeteiligt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBeteiligt.SelectedIndexChanged
        ' Adds the chosen carrier only if it is not yet in the list and its text has more than one
        ' character, so duplicates and blank entries are skipped.
        If lstFirmen.Items.Contains(cboBeteiligt.SelectedItem) <> True And cboBeteiligt.SelectedItem.ToString.Length > 1 Then
            lstFirmen.Items.Add(cboBeteiligt.SelectedItem)
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Without a selected entry the user is told to pick one first and nothing is removed.
        If lstFirmen.SelectedItems.Count = 0 Then
            MsgBox("Bitte vorab den zu löschenden Eitrag aussuchen!", MsgBoxStyle.OkOnly, "Achtung!")
            Exit Sub
        End If
        lstFirmen.Items.Remove(lstFirmen.SelectedItem)
    End Sub


    Private Sub frmVorankuendigung_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 opens the help document at the destination named after this form.
                Call Hilfe.pdfNamedDest(Me.Name, "")
        End Select
    End Sub

    Private Sub picF1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picF1.Click
        Call showHilfeText(Me.Name)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' wwLandkreis is set only by the first address mode, so in the second mode this branch
        ' always shows the message.
        If wwLandkreis <> "" Then
            Call startExecute(wwLandkreis)
        Else

            MsgBox("Hier ist keine Adresse in der Vorankündigung festgehalten!")
        End If

    End Sub
End Class
