' Prepares and runs the full catalogue report through the List & Label engine, either as a preview
' or in the designer. Each public Bericht method first calls InitReport, which registers three
' designer functions, binds a TELRIRIXDataSet for the chosen edition and reads the widths, fonts
' and row spacings of the question and answer fields from the report file. While the report runs,
' the engine calls back Seitenumbruch, which fetches a question's answers from that dataset and
' measures the block with GDI+ to decide whether it still fits. After printing or designing, the
' engine instance is disposed and cleared, so the next call builds a fresh one.
Imports combit.ListLabel18
Public Class repGesamtkatalogLL
    ''' <summary>
    ''' Filled by InitReport and read by HoleAntwortenZufrage, so answer lookups only work once
    ''' InitReport has run.
    ''' </summary>
    Private ds As TELRIRIXDataSet

#Region "Designer Functions"
    ''' <summary>
    ''' The functions are configured in InitInstance and attached to the engine in InitReport;
    ''' Seitenumbruch is evaluated by Seitenumbruch_EvaluateFunction below.
    ''' </summary>
    Private WithEvents Seitenumbruch As New DesignerFunction
    Private WithEvents InhaltAuswahlSpalte As New DesignerFunction
    Private WithEvents Trennlinie As New DesignerFunction
#End Region

#Region "Variablendeklaration"
    Private WithEvents m_LL As ListLabel
    ''' <summary>
    ''' True selects the FK connection string and catalogue titles; the constructor taking a file
    ''' path leaves it False.
    ''' </summary>
    Private m_flagFK As Boolean
    Private m_Sachgebiete As IListSachgebiete
    ''' <summary>
    ''' Printable area of the first region's paper, in millimetres.
    ''' </summary>
    Private m_DruckbereichSeite_mm As RectangleF
    ''' <summary>
    ''' Widths in millimetres of the question and answer text columns, used as the wrap width when
    ''' measuring.
    ''' </summary>
    Private m_BreiteFrage, m_BreiteAntwort, m_BreiteFrageAntwort As Single
    Private m_PfadDateiReport As String
    Private m_FontNameFrage As String
    Private m_FontSizeFrage As Single
    Private m_FontBoldFrage As Boolean
    Private m_FontNameAntwort As String
    Private m_FontSizeAntwort As Single
    Private m_FontBoldAntwort As Boolean
    ''' <summary>
    ''' Extra vertical space in millimetres per question and per answer row, added to each measured
    ''' text height.
    ''' </summary>
    Private m_AbstandZeileFrage As Single
    Private m_AbstandZeileAntwort As Single
    Private m_idxDS As Integer

#End Region

#Region "Init"
    ''' <summary>
    ''' Uses the fixed report file Gesamtkatalog.lst under the application-data folder plus the
    ''' configured reports subfolder; the parts are only concatenated, so DataDirectoryReports must
    ''' start with a path separator.
    ''' </summary>
    Public Sub New(ByVal bFK As Boolean)
        m_flagFK = bFK
        m_PfadDateiReport = _
            System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) _
            & My.Settings.DataDirectoryReports _
            & "\Gesamtkatalog.lst"
        InitInstance()
    End Sub

    ''' <summary>
    ''' Takes any report file path; m_flagFK stays at its default False, so InitReport uses the MA
    ''' connection string and titles.
    ''' </summary>
    Public Sub New(strReportDatei As String)
        m_PfadDateiReport = strReportDatei
        InitInstance()
    End Sub

    ''' <summary>
    ''' Creates the engine and sets each designer function's name, group and allowed parameter
    ''' counts; the functions are not added to the engine until InitReport.
    ''' </summary>
    Private Sub InitInstance()
        m_LL = New ListLabel
        m_LL.LicensingInfo = My.Application.LLLic

#Region "Designer Functions Parameters"
        With Seitenumbruch
            .FunctionName = "Seitenumbruch"
            .GroupName = "Formatierung"
            .MinimalParameters = 2      ' Mindestzahl der Parameter (Voreinstellung = 0)
            .MaximumParameters = 3      ' Maximalzahl der Parameter (Voreinstellung = 0 = gleich Anzahl "Parameter...")
            ' Seitenumbruch takes a question number, the question text and an optional available
            ' height; see Seitenumbruch_EvaluateFunction.
            .ResultType = LlParamType.Boolean
        End With

        With InhaltAuswahlSpalte
            .FunctionName = "InhaltAuswahlSpalte"
            .GroupName = "Formatierung"
            .MinimalParameters = 0      ' Mindestzahl der Parameter (Voreinstellung = 0)
            .MaximumParameters = 0      ' Maximalzahl der Parameter (Voreinstellung = 0 = gleich Anzahl "Parameter...")
            .ResultType = LlParamType.String
        End With

        With Trennlinie
            .FunctionName = "Trennlinie"
            .GroupName = "Formatierung"
            .MinimalParameters = 1      ' Mindestzahl der Parameter (Voreinstellung = 0)
            .MaximumParameters = 1      ' Maximalzahl der Parameter (Voreinstellung = 0 = gleich Anzahl "Parameter...")
            .ResultType = LlParamType.Boolean
        End With
#End Region

    End Sub
#End Region

    ''' <summary>
    ''' An engine set here is kept by InitReport, which only creates one when this is Nothing; the
    ''' Bericht methods dispose and clear whichever instance is set.
    ''' </summary>
    Public Property LL As ListLabel
        Get
            Return m_LL
        End Get
        Set(value As ListLabel)
            m_LL = value
        End Set
    End Property

    Public Property Sachgebiete As IListSachgebiete
        Get
            Return m_Sachgebiete
        End Get
        Set(value As IListSachgebiete)
            m_Sachgebiete = value
        End Set
    End Property
    Public Property ReportDatei As String
        Get
            Return m_PfadDateiReport
        End Get
        Set(ByVal value As String)
            m_PfadDateiReport = value
        End Set
    End Property

    ''' <summary>
    ''' Prepares one run: ensures an engine exists, attaches the designer functions, opens the
    ''' dataset for the edition, sets the title variables and reads from the report file the layout
    ''' values that BerechneHoeheFrage_mm needs.
    ''' </summary>
    Private Sub InitReport()
        If m_LL Is Nothing Then
            m_LL = New ListLabel
            m_LL.LicensingInfo = My.Application.LLLic
        End If

        ' The Contains checks stop a reused engine from getting the same function twice when
        ' InitReport runs again after a user abort left m_LL in place.
        If Not m_LL.DesignerFunctions.Contains(Seitenumbruch) Then m_LL.DesignerFunctions.Add(Seitenumbruch)
        If Not m_LL.DesignerFunctions.Contains(InhaltAuswahlSpalte) Then m_LL.DesignerFunctions.Add(InhaltAuswahlSpalte)
        If Not m_LL.DesignerFunctions.Contains(Trennlinie) Then m_LL.DesignerFunctions.Add(Trennlinie)

        Dim strConnString As String
        ' The edition flag picks which database TELRIRIXDataSet reads.
        If m_flagFK Then
            strConnString = My.Settings.connStrSCCFK & ";Jet OLEDB:Database Password=DB_PASSWORD_FK_PLACEHOLDER"
        Else
            strConnString = My.Settings.connStrSCCMA & ";Jet OLEDB:Database Password=DB_PASSWORD_MA_PLACEHOLDER"
        End If

        ds = New TELRIRIXDataSet(strConnString)
        If m_flagFK Then
            ' Katalogtitel and Katalogversion become report variables with fixed texts per
            ' edition.
            m_LL.Variables.Add("Katalogtitel", "Führungskräfte der operativen Ebene")
            m_LL.Variables.Add("Katalogversion", "Führungskräfte")
        Else
            m_LL.Variables.Add("Katalogtitel", "operativ tätige Mitarbeiter")
            m_LL.Variables.Add("Katalogversion", "Mitarbeiter")
        End If
        m_LL.DataSource = ds

        ' Vorbereitung: Ermitteln der einzelnen Labels und Felder um Breiten realistisch zu setzen
        ' Da sich die Breiten unterscheiden können, wir aber die Angaben im Datensatz gleich behandeln
        ' müssen wir die Position eines Wertes von Fall zu Fall neu bestimmen
        Dim oProjekt As New Dom.ProjectList(m_LL)
        ' The file is opened before the Try, so a missing report file throws straight out of
        ' InitReport, and the Bericht methods, which catch only user aborts, pass the exception
        ' on.
        Dim flsProjekt As New System.IO.FileStream(m_PfadDateiReport, IO.FileMode.Open)
        Try
        oProjekt.Open(flsProjekt)
        Dim oReg As Dom.Region = oProjekt.Regions.Item(0)
        ' Layout values are divided by 1000 throughout to match the millimetre scale that
        ' BerechneHoeheFrage_mm measures in.
        m_DruckbereichSeite_mm.X = CSng(oReg.Paper.PrintableArea.Offset.Horizontal) / 1000
        m_DruckbereichSeite_mm.Y = CSng(oReg.Paper.PrintableArea.Offset.Vertical) / 1000
        m_DruckbereichSeite_mm.Width = CSng(oReg.Paper.PrintableArea.Extent.Horizontal) / 1000
        m_DruckbereichSeite_mm.Height = CSng(oReg.Paper.PrintableArea.Extent.Vertical) / 1000

        Dim oObj As Dom.ObjectBase
        Dim objCont As Dom.ObjectReportContainer
        Dim oItem As Dom.SubItemBase
        Dim tblItem As Dom.SubItemTable
        Dim oTdlGroupHeader As Dom.TableLineGroupHeader
        Dim btrTFB As Dom.TableFieldBase
        Dim tfTextSachgebiet As Dom.TableFieldText
        Dim tfTextFrage As Dom.TableFieldText
        Dim tfTextAntwort As Dom.TableFieldText
        Dim tblSachgebiete As Dom.SubItemTable
        Dim tblThemen As Dom.SubItemTable
        Dim tblLernziele As Dom.SubItemTable
        Dim tblFragen As Dom.SubItemTable
        Dim tblAntworten As Dom.SubItemTable

        tblSachgebiete = Nothing
        tblThemen = Nothing
        tblLernziele = Nothing
        tblFragen = Nothing
        tfTextFrage = Nothing
        tblAntworten = Nothing
        tfTextAntwort = Nothing

        ' Only the first report container in the project is searched; the loop exits after it
        ' whether or not a TELRIRIXSachgebiete table was found there.
        For Each oObj In oProjekt.Objects
            If TypeOf oObj Is Dom.ObjectReportContainer Then
                objCont = oObj
                For Each oItem In objCont.SubItems
                    If TypeOf oItem Is Dom.SubItemTable Then
                        tblItem = oItem
                        If tblItem.TableId = "TELRIRIXSachgebiete" Then
                            tblSachgebiete = tblItem
                            Exit For
                        End If
                    End If
                Next
                Exit For
            End If
        Next

        ' The tables are found by walking down the nesting TELRIRIXSachgebiete, TELRIRIXThemen,
        ' TELRIRIXLernziele, TELRIRIXFragen and TELRIRIXAntworten. If any level is missing, the widths, fonts and
        ' spacings below it keep their default values.
        If Not tblSachgebiete Is Nothing Then
            For Each oItem In tblSachgebiete.SubItems
                If TypeOf oItem Is Dom.SubItemTable Then
                    tblItem = oItem
                    If tblItem.TableId = "TELRIRIXThemen" Then
                        tblThemen = tblItem
                        Exit For
                    End If
                End If
            Next
        End If

        If Not tblThemen Is Nothing Then
            For Each oItem In tblThemen.SubItems
                If TypeOf oItem Is Dom.SubItemTable Then
                    tblItem = oItem
                    If tblItem.TableId = "TELRIRIXLernziele" Then
                        tblLernziele = tblItem
                        Exit For
                    End If
                End If
            Next
        End If

        If Not tblLernziele Is Nothing Then
            For Each oItem In tblLernziele.SubItems
                If TypeOf oItem Is Dom.SubItemTable Then
                    tblItem = oItem
                    If tblItem.TableId = "TELRIRIXFragen" Then
                        tblFragen = tblItem
                        Exit For
                    End If
                End If
            Next
        End If

        If Not tblFragen Is Nothing Then ' hole den Frage-Text, um die Breite zu ermitteln
            ' The question text is looked for in the first group-header line of the questions
            ' table, matched by the field's exact contents.
            oTdlGroupHeader = tblFragen.Lines.GroupHeader.Item(0)
            For Each btrTFB In oTdlGroupHeader.Fields
                If TypeOf btrTFB Is Dom.TableFieldText Then
                    tfTextSachgebiet = btrTFB
                    If tfTextSachgebiet.Contents = "TELRIRIXFragen.FrageText" Then
                        tfTextFrage = tfTextSachgebiet
                        Exit For
                    End If
                End If
            Next
            ' Ermitteln der Unter-Tabelle mit den Antworten, deren Position und Inhalt vieleicht auch von Bedr. sind
            For Each oItem In tblFragen.SubItems
                If TypeOf oItem Is Dom.SubItemTable Then
                    tblItem = oItem
                    If tblItem.TableId = "TELRIRIXAntworten" Then
                        tblAntworten = tblItem
                        Exit For
                    End If
                End If
            Next

            ' Example: a reserved top of 1000, a bottom of 500 and frame spaces of 250 each give
            ' 2000, i.e. 2 mm per question.
            m_AbstandZeileFrage = CSng(tblFragen.Lines.Data.Item(0).ReservedSpace.Top)
            m_AbstandZeileFrage = m_AbstandZeileFrage + CSng(tblFragen.Lines.Data.Item(0).ReservedSpace.Bottom)
            m_AbstandZeileFrage = m_AbstandZeileFrage + CSng(tblFragen.DefaultFrame.Top.Space)
            m_AbstandZeileFrage = m_AbstandZeileFrage + CSng(tblFragen.DefaultFrame.Bottom.Space)
            m_AbstandZeileFrage = m_AbstandZeileFrage / 1000
        End If

        If Not tblAntworten Is Nothing Then
            For Each btrTFB In tblAntworten.Lines.Data.Item(0).Fields
                If TypeOf btrTFB Is Dom.TableFieldText Then
                    tfTextSachgebiet = btrTFB
                    If tfTextSachgebiet.Contents = "TELRIRIXAntworten.AntwortText" Then
                        tfTextAntwort = tfTextSachgebiet
                        Exit For
                    End If
                End If
            Next
            ' The answer spacing is the data line's top reserve plus a fixed 3000 and both frame
            ' spaces; for example, a top of 500 and frame spaces of 250 each give 4000, i.e. 4 mm
            ' per answer.
            m_AbstandZeileAntwort = CSng(tblAntworten.Lines.Data.Item(0).ReservedSpace.Top)
            m_AbstandZeileAntwort = m_AbstandZeileAntwort + 3000
            m_AbstandZeileAntwort = m_AbstandZeileAntwort + CSng(tblAntworten.DefaultFrame.Top.Space)
            m_AbstandZeileAntwort = m_AbstandZeileAntwort + CSng(tblAntworten.DefaultFrame.Bottom.Space)
            m_AbstandZeileAntwort = m_AbstandZeileAntwort / 1000
        End If

        ' The width, face name, size and boldness of the matched field become the wrap width and
        ' Font used later in BerechneHoeheFrage_mm.
        If Not tfTextFrage Is Nothing Then
            m_BreiteFrage = CSng(tfTextFrage.Width) / 1000
            m_FontNameFrage = tfTextFrage.Font.FaceName
            ' 06.02.2014: Beide Umwandlungen nötig, weil die Font.size in der lst-Datei als 9.0 steht
            ' 23.12.2016: Statt reine Integer werden halbe Punkt unterstützt, mit der Replace
            ' wird der Punkt jetzt an das nationale Dezimalzeichen angepasst
            m_FontSizeFrage = CSng(Replace(tfTextFrage.Font.Size, ".", Attendant.Dezimaltrennzeichen))
            m_FontBoldFrage = CBool(tfTextFrage.Font.Bold)
        End If

        If Not tfTextAntwort Is Nothing Then
            m_BreiteAntwort = CSng(tfTextAntwort.Width) / 1000
            m_FontNameAntwort = tfTextAntwort.Font.FaceName
            ' 06.02.2014: Beide Umwandlungen nötig, weil die Font.size in der lst-Datei als 9.0 steht
            ' 23.12.2016: Statt reine Integer werden halbe Punkt unterstützt, mit der Replace
            ' wird der Punkt jetzt an das nationale Dezimalzeichen angepasst
            m_FontSizeAntwort = CSng(Replace(tfTextAntwort.Font.Size, ".", Attendant.Dezimaltrennzeichen))
            m_FontBoldAntwort = CBool(tfTextAntwort.Font.Bold)
        End If

        Finally
            ' Releases the project and the file stream even when a lookup such as Item(0) throws.
            oProjekt.Close()
            flsProjekt.Close()
        End Try

        m_idxDS = 1 ' Übeschriften und weitere Tabellen überspringen
    End Sub

    ''' <summary>
    ''' Called by the engine whenever a layout formula uses Seitenumbruch. Returns True when the
    ''' question block is taller than the height passed in Parameter3, given in thousandths of a
    ''' millimetre, so the layout can break before it; an empty third parameter yields False without
    ''' measuring.
    ''' </summary>
    Private Sub Seitenumbruch_EvaluateFunction(ByVal sender As Object, ByVal e As  _
     EvaluateFunctionEventArgs) Handles Seitenumbruch.EvaluateFunction
        ' ermittelt notwendige Zeilen
        ' weist einen Seitenumbruch zu, falls die Anzahl der notwendigen Zeilen zuviel für die
        ' definierte Restseite sind

        Dim idxFrage As Integer = CInt(e.Parameter1)
        Dim FrageText As String = CStr(e.Parameter2)
        Dim g As Graphics
        Dim lngPruefHoeheFrage As Single
        If String.IsNullOrEmpty(CStr(e.Parameter3)) Then
            e.ResultValue = False
            Exit Sub
        End If
        ' CInt throws on non-numeric text; only an empty value or Nothing is handled above.
        Dim Hoehe As Integer = CInt(e.Parameter3)
        Dim listAnt As List(Of String)

        listAnt = HoleAntwortenZufrage(idxFrage)
        ' A graphics context for the screen (window handle zero) supplies the measuring surface;
        ' it is disposed right after measuring.
        g = Graphics.FromHwnd(IntPtr.Zero)
        lngPruefHoeheFrage = BerechneHoeheFrage_mm(g, FrageText, listAnt) * 1000
        g.Dispose()

        ' Example: a block of 42.5 mm becomes 42500, which gives True against a height of 40000
        ' and False against 45000.
        If lngPruefHoeheFrage > Hoehe Then
            e.ResultValue = True
        Else
            e.ResultValue = False
        End If
    End Sub

    ''' <summary>
    ''' Sums the wrapped height of the question text and of each answer, adding the matching row
    ''' spacing after each, all in millimetres. Example: a 10 mm question plus 2 mm spacing, then
    ''' two 5 mm answers plus 4 mm spacing each, give 12 + 9 + 9 = 30 mm.
    ''' </summary>
    Private Function BerechneHoeheFrage_mm(g As Graphics, _
            FrageText As String, _
            Antworten As List(Of String)) As Single

        ' Setting the page unit to millimetres makes MeasureString report heights in the same unit
        ' as the widths and spacings read from the report file.
        g.PageUnit = GraphicsUnit.Millimeter
        Dim lngHoehe As Single
        Dim AntText As String
        Dim SizeF As SizeF
        Dim SizeFMax As SizeF
        Dim s As String
        Dim fontFrage As Font
        Dim fontAntwort As Font
        Dim FontStileFrage As FontStyle
        Dim FontStileAntwort As FontStyle

        If m_FontBoldFrage Then
            FontStileFrage = FontStyle.Bold
        Else
            FontStileFrage = FontStyle.Regular
        End If
        fontFrage = New Font(m_FontNameFrage, m_FontSizeFrage, FontStileFrage)

        If m_FontBoldAntwort Then
            FontStileAntwort = FontStyle.Bold
        Else
            FontStileAntwort = FontStyle.Regular
        End If
        fontAntwort = New Font(m_FontNameAntwort, m_FontSizeAntwort, FontStileAntwort)

        ' A height of 0 leaves the height unlimited, so the text wraps at the column width and
        ' grows downward as far as needed.
        SizeFMax.Width = m_BreiteFrage
        SizeFMax.Height = 0
        s = FrageText
        SizeF = g.MeasureString(s, fontFrage, SizeFMax)
        lngHoehe = SizeF.Height + m_AbstandZeileFrage
        For Each AntText In Antworten
            s = AntText
            SizeFMax.Width = m_BreiteAntwort
            SizeFMax.Height = 0
            SizeF = g.MeasureString(s, fontAntwort, SizeFMax)
            lngHoehe = lngHoehe + SizeF.Height + m_AbstandZeileAntwort
        Next
        fontFrage.Dispose()
        fontAntwort.Dispose()
        BerechneHoeheFrage_mm = lngHoehe
    End Function

    ''' <summary>
    ''' Returns the AntwortText of every row that FindByFrageNr yields for the question number, in
    ''' that order; with no rows the list is empty and only the question is measured.
    ''' </summary>
    Private Function HoleAntwortenZufrage(iFrageNr As Integer) As List(Of String)
        Dim dtAntworten As TELRIRIXDataSet.TELRIRIXAntwortenDataTable
        Dim objRows() As TELRIRIXDataSet.TELRIRIXAntwortenRow
        Dim objRow As TELRIRIXDataSet.TELRIRIXAntwortenRow
        Dim ListAntworten As New List(Of String)

        dtAntworten = ds.TELRIRIXAntworten
        objRows = dtAntworten.FindByFrageNr(iFrageNr)
        For Each objRow In objRows
            ListAntworten.Add(objRow.AntwortText)
        Next
        HoleAntwortenZufrage = ListAntworten
    End Function

    ''' <summary>
    ''' Previews the report with an extra print-mode flag combined into Preview. Returns True after
    ''' the engine is disposed, or False when the user aborts; after an abort, m_LL stays set and is
    ''' reused by the next InitReport.
    ''' </summary>
    Public Function BerichtVorschau() As Boolean
        Try
            InitReport()
            m_LL.Print(LlProject.List,
                       m_PfadDateiReport,
                       False,
                       LlPrintMode.Preview Or CType(1, LlPrintMode),
                       LlBoxType.NormalMeter,
                       "Gesamtkatalog wird erstellt ...",
                       False,
                       System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports)
            ' Clearing m_LL makes the next InitReport build a new engine, so an engine set through
            ' LL is used for one run only.
            m_LL.Dispose()
            m_LL = Nothing
            Return True
        Catch ex As LL_User_Aborted_Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as BerichtVorschau but passes plain Preview as the print mode.
    ''' </summary>
    Public Function BerichtVorschauDatei() As Boolean
        Try
            InitReport()
            m_LL.Print(LlProject.List,
                       m_PfadDateiReport,
                       False,
                       LlPrintMode.Preview,
                       LlBoxType.NormalMeter,
                       "Gesamtkatalog wird erstellt ...",
                       False,
                       System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports)
            m_LL.Dispose()
            m_LL = Nothing
            Return True
        Catch ex As LL_User_Aborted_Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the report file in the designer after the same preparation, so the designer functions
    ''' and dataset are available while editing.
    ''' </summary>
    Public Function BerichtDesigner() As Boolean
        Try
            InitReport()
            m_LL.Design(LlProject.List,
                    m_PfadDateiReport)
            m_LL.Dispose()
            m_LL = Nothing
            Return True
        Catch ex As LL_User_Aborted_Exception
            Return False
        End Try
    End Function

End Class
