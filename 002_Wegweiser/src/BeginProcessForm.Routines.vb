Imports lorreVel

''' <summary>
''' What the inspection window's callers and pieces use and no piece had: the names frmSigeDirektstart
''' and frmUeber set when they open it (they called it frmBegProAuswahl), the inspection list shown
''' inside SiGePlan direct, the mobile state helpers of the sync button and the texts of the pieces.
''' </summary>
Partial Public Class BeginProcessForm

    ''' <summary>The name of the caller or of the record the inspection belongs to.</summary>
    Public Hauptname As String = ""
    ''' <summary>frmUeber sets False: it shows the window itself after preparing it.</summary>
    Public meShow As Boolean = True
    ''' <summary>True when the window is the inspection view inside SiGePlan direct.</summary>
    Public bAusSige As Boolean = False

    ''' <summary>Logged with the window's errors.</summary>
    Private Const Hinweis31 As String = "BeginProcessForm"
    ''' <summary>Appended to the window's name for its help topic and film.</summary>
    Private Const FilmBegProUebersicht As String = "Uebersicht"
    ''' <summary>Font family of the marked radio button (the window's standard face).</summary>
    Private Const FixedFontAllBasic As String = "Microsoft Sans Serif"
    ''' <summary>Documents tables of the three record kinds the documents button serves.</summary>
    Private Const DokuLok As String = "Gefaehrdungsbeurteilung"
    Private Const Doku As String = "tblBaustelle"
    Private Const Dokupro As String = "Projekt"
    ''' <summary>
    ''' The markers of the field texts: CoUml12, CoUml18 and CoUml101 are the texts the inspection
    ''' rows (AddTagRows) use for the same replacement; CoUml16 is dropped before a cell is shown.
    ''' </summary>
    Private ReadOnly CoUml12 As String = ResourceStrings.LookupString(40711)
    Private ReadOnly CoUml18 As String = ResourceStrings.LookupString(165099)
    Private ReadOnly CoUml101 As String = ResourceStrings.LookupString(40729)
    Private Const CoUml16 As String = vbNullChar

    ''' <summary>Closes the inspection view (the SiGePlan direct button under it calls this).</summary>
    Public Sub Schliessen()
        Close()
    End Sub

    ''' <summary>
    ''' Fills the inspection list of SiGePlan direct: the inspections (documents 3a/3b) recorded
    ''' for the record HauptNr, as frmSigeDirektstart reads them.
    ''' </summary>
    Public Sub FuerSigeDirektFuellen()
        Try
            BereicheList.Items.Clear()
            Dim sqlQuery As String = "SELECT D.BefID, B.Name, B.Begehungs_Nr FROM Dok_Det as D" &
                " LEFT JOIN Dok_BefKopf as B on B.ID = D.BefID" &
                " WHERE (D.Code = '3a' OR D.Code = '3b') And Ziel_ID = " & HauptNr.ToString
            Dim beg As New DBDaten(AppGlobals.FDB)
            beg.HoleDaten(sqlQuery, True, False)
            For Each row As DataRow In beg.Tabelle.Rows
                BereicheList.Items.Add(New AppGlobals.ComboItem(row("BefID"), row("Name").ToString & " - Begehung " & row("Begehungs_Nr").ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the people of the record's inspections (participants by inspection) into dicPers,
    ''' which the export writes to the mobile database.
    ''' </summary>
    Public Sub Personenlisteladen()
        Try
            dicPers.Clear()
            For Each item As AppGlobals.ComboItem In BereicheList.Items
                Dim pers As New DBDaten(AppGlobals.FDB)
                pers.HoleDaten("SELECT ID, Teilnehmer FROM Dok_BefKopf WHERE ID = " & CInt(item.Value).ToString, True, False)
                If pers.AnzahlZeilen = 1 AndAlso Not dicPers.ContainsKey(item.Value.ToString) Then
                    dicPers.Add(item.Value.ToString, pers.Tabelle.Rows(0)("Teilnehmer").ToString)
                End If
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try
    End Sub

    ''' <summary>Colours the areas panel and its list in the window's colours once they are loaded.</summary>
    Public Sub FlexFormen()
        pnlBereiche.BackColor = AppGlobals.TabColor
        BereicheList.ForeColor = AppGlobals.ButtonColor
        lblBereichHeader.BringToFront()
    End Sub

    ''' <summary>Opens the inspection chosen in the list (Begehung, with this window's right).</summary>
    Private Sub BereicheList_DoubleClick(sender As Object, e As EventArgs) Handles BereicheList.DoubleClick
        If BereicheList.SelectedItem Is Nothing Then Exit Sub
        Dim frm As New BeginProcessForm
        frm.HauptNr = CInt(CType(BereicheList.SelectedItem, AppGlobals.ComboItem).Value)
        frm.BegartPara = DatabaseUpdater.HighlightKind.iBegehung
        frm.Hauptname = Hauptname
        frm.PermissionLevel = PermissionLevel
        frm.ShowDialog()
        FuerSigeDirektFuellen()
    End Sub

    ''' <summary>Shows the mobile state of the record (button text, groups) as RefreshStatusDisplay does.</summary>
    Private Sub sollAPISachstand(ByVal bStill As Boolean)
        RefreshStatusDisplay()
    End Sub

    ''' <summary>
    ''' The licence part of the module query: a licensed installation gets none, an unlicensed one
    ''' a condition no row meets, so it sees no licensed content.
    ''' </summary>
    Private Function GetLicenseFilter() As String
        If AppGlobals.IsLicensed Then Return String.Empty
        Return " AND 1 = 0"
    End Function

    ''' <summary>
    ''' The comparison table of the hazard texts: a copy of the rows with every RTF text turned into
    ''' its plain text, so that the responsible/other filters match the words and not the RTF codes.
    ''' </summary>
    Private Function HilfsfunktionRTFAbgleichDB(ByVal daten As DBDaten) As DataTable
        Dim dt As DataTable = daten.Tabelle.Clone()
        Dim conv As New RtfText
        For Each row As DataRow In daten.Tabelle.Rows
            Dim neu As DataRow = dt.NewRow()
            For i As Integer = 0 To dt.Columns.Count - 1
                Dim v As Object = row(i)
                If TypeOf v Is String AndAlso CStr(v).StartsWith("{\rtf") Then
                    conv.Rtf = CStr(v)
                    v = conv.Text
                End If
                neu(i) = v
            Next
            dt.Rows.Add(neu)
        Next
        Return dt
    End Function

    ''' <summary>Reloads the grid of the record as the load builds it for the window's kind.</summary>
    Private Sub RefreshData(ByVal bAlles As Boolean)
        Try
            DataGrid.Rows.Count = DataGrid.Rows.Fixed
            DataGrid.MergedRanges.Clear()
            Select Case _mode
                Case DatabaseUpdater.HighlightKind.iBegehung
                    BuildPlanGridCompact()
                Case DatabaseUpdater.HighlightKind.iActiv
                    BuildPlanGrid()
                Case DatabaseUpdater.HighlightKind.iPruefliste
                    LoadTree()
            End Select
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the record after the mobile data came back or was reset (RefreshData); bFehler marks
    ''' the state as failed so the sync button offers the reset. True when the reload ran.
    ''' </summary>
    Private Function LoadServerData(ByVal bLaden As Boolean, ByVal datei As String, ByVal bFehler As Boolean) As Boolean
        Try
            _forceErrorState = bFehler
            If bLaden Then RefreshData(True)
            RefreshStatusDisplay()
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
            Return False
        End Try
    End Function

    ''' <summary>The mobile state of the record (the device's answer for the record's key).</summary>
    Private Function GetMobileStatus(ByVal id As Integer) As String
        Return httpUpCall(id.ToString)
    End Function

    ''' <summary>The customer's cloud paths (customer id, folder, SQLite key) for the record's customer.</summary>
    Private Function GetCustomerPaths() As List(Of String)
        Return clsMbl.mblFillLiCust(_recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString, AppGlobals.FDB)
    End Function

    ''' <summary>Takes the record's customer and loads its cloud paths.</summary>
    Private Sub LoadCustomer(ByVal kunde As String)
        _currentCustomerId = kunde
        Paths = clsMbl.mblFillLiCust(kunde, AppGlobals.FDB)
    End Sub

    ''' <summary>The transfer id of the export: the record's customer id, "" when it has none.</summary>
    Private Function CreateExportTransfer() As String
        Dim id As Object = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(135791))
        If id Is DBNull.Value Then Return ""
        Return id.ToString
    End Function

    ''' <summary>Puts the export file into the customer's cloud folder.</summary>
    Private Function UploadFile(ByVal benutzer As String, ByVal kennwort As String, ByVal url As String,
                                ByVal kunde As String, ByVal ziel As String, ByVal datei As String) As String
        Return clsWeb.httpWebRqPut(benutzer, kennwort, ziel, datei, kunde, "")
    End Function

    ''' <summary>Makes sure the customer's folder exists in the cloud; the cloud's answer.</summary>
    Private Function BuildDirectoryTree(ByVal kunde As String) As String
        Paths = clsMbl.mblFillLiCust(kunde, AppGlobals.FDB)
        _cloudSettings = clsMbl.mblChkCloud(AppGlobals.FDB, False)
        Dim ordner As String = Paths(1) & ResourceStrings.LookupString(58318) & kunde & ResourceStrings.LookupString(58318)
        Dim rslt As String = clsWeb.httpWebRqHead(_cloudSettings(2), _cloudSettings(3), _cloudSettings(1) & ordner)
        If Not rslt.StartsWith(ResourceStrings.LookupString(603)) Then
            rslt = clsWeb.httpWebRqMkDir(_cloudSettings(2), _cloudSettings(3), _cloudSettings(1), ordner, "")
        End If
        Return rslt
    End Function

    ''' <summary>Stores the record's mobile state (the column RefreshStatusDisplay reads).</summary>
    Private Sub SetMobileStatus(ByVal zustand As Integer, ByVal kunde As String)
        Try
            _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(144341)) = zustand
            _recordData.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Hinweis31)
        End Try
    End Sub

End Class
