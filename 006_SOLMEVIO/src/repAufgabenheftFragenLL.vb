' Prints, exports or opens in the designer a List & Label list report of an Aufgabenheft's
' questions with their answer choices. It also gives the report a Seitenumbruch function that
' decides whether a question still fits on the page. A constructor creates the ListLabel object
' and describes that function. Each public Bericht method first runs InitReport, which registers
' the function, binds Fragen as data source, adds the header variables and reads column widths,
' fonts and line spacing from the project file. When the report evaluates Seitenumbruch, the event
' handler measures the question with those stored values and compares the result with the height
' passed in.
Imports combit.ListLabel18
Imports combit.ListLabel18.DataProviders

Public Class repAufgabenheftFragenLL

    ''' <summary>
    ''' Exposed to report expressions once InitReport adds it to DesignerFunctions; WithEvents lets
    ''' Seitenumbruch_EvaluateFunction answer its calls.
    ''' </summary>
    Private WithEvents Seitenumbruch As New combit.ListLabel18.DesignerFunction
    Private WithEvents m_LL As combit.ListLabel18.ListLabel

    ' Der Rahmen der Freifläche der verfügbaren Seite in Millimeter
    Private m_Aufgabenheft As IAufgabenheft
    ''' <summary>
    ''' The layout values below are filled from the project file by InitReport, converted to
    ''' millimetres, and read by BerechneHoeheFrage_mm; until InitReport has found the matching
    ''' tables and fields they keep their defaults of zero or Nothing.
    ''' </summary>
    Private m_DruckbereichSeite_mm As RectangleF
    Private m_BreiteFrage As Single
    Private m_BreiteAntwort As Single
    Private m_PfadDateiReport As String
    Private m_FontNameFrage As String
    Private m_FontSizeFrage As Single
    Private m_FontBoldFrage As Boolean
    Private m_FontNameAntwort As String
    Private m_FontSizeAntwort As Single
    Private m_FontBoldAntwort As Boolean
    Private m_AbstandZeileFrage As Single
    Private m_AbstandZeileAntwort As Single
    Private m_idxDS As Integer

    Public Property LL() As combit.ListLabel18.ListLabel
        Get
            Return m_LL
        End Get
        Set(ByVal value As combit.ListLabel18.ListLabel)
            m_LL = value
        End Set
    End Property

    Public Property Aufgabenheft() As IAufgabenheft
        Get
            Return m_Aufgabenheft
        End Get
        Set(ByVal value As IAufgabenheft)
            m_Aufgabenheft = value
        End Set
    End Property

    Public Property ReportDatei() As String
        Get
            Return m_PfadDateiReport
        End Get
        Set(ByVal value As String)
            m_PfadDateiReport = value
        End Set
    End Property

    ''' <summary>
    ''' Without an explicit path, AufgabenheftFragen.lst is looked up in the application-data folder
    ''' under the DataDirectoryReports setting; every constructor ends with InitInstance so m_LL
    ''' exists before any Bericht method runs.
    ''' </summary>
    Sub New()
        m_PfadDateiReport = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports + "\AufgabenheftFragen.lst"
        InitInstance()
    End Sub

    Sub New(ByVal strReportDatei As String)
        m_PfadDateiReport = strReportDatei
        InitInstance()
    End Sub

    Sub New(ByVal objAufgabenheft As IAufgabenheft)
        m_PfadDateiReport = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports + "\AufgabenheftFragen.lst"
        m_Aufgabenheft = objAufgabenheft
        InitInstance()
    End Sub

    Sub New(ByVal strReportDatei As String, ByVal objAufgabenheft As IAufgabenheft)
        m_PfadDateiReport = strReportDatei
        m_Aufgabenheft = objAufgabenheft
        InitInstance()
    End Sub


    ''' <summary>
    ''' Returns the printed height in millimetres of one question block: the wrapped question text
    ''' at m_BreiteFrage plus question spacing, then for each answer choice its wrapped height at
    ''' m_BreiteAntwort plus answer spacing. Example: question 8.2 mm with spacing 1.4 mm and two
    ''' answers of 4.1 mm with spacing 1.0 mm give 9.6 + 5.1 + 5.1 = 19.8 mm.
    ''' </summary>
    Private Function BerechneHoeheFrage_mm(ByVal g As System.Drawing.Graphics, ByVal objFrage As IFrage) As Single
        Dim sizedFrage, sizedAntwort, sizedLayout As SizeF
        Dim frmFrage, frmAntwort As Font
        Dim objAntwort As IAntwort
        Dim strText As String
        Dim FontStyleFrage, FontStyleAntwort As System.Drawing.FontStyle

        ' MeasureString reports sizes in the page unit, so millimetres make the heights comparable
        ' with the millimetre fields.
        g.PageUnit = GraphicsUnit.Millimeter

        If m_FontBoldFrage Then
            FontStyleFrage = FontStyle.Bold
        Else
            FontStyleFrage = FontStyle.Regular
        End If
        frmFrage = New Font(m_FontNameFrage, m_FontSizeFrage, FontStyleFrage)

        If m_FontBoldAntwort Then
            FontStyleAntwort = FontStyle.Bold
        Else
            FontStyleAntwort = FontStyle.Regular
        End If
        frmAntwort = New Font(m_FontNameAntwort, m_FontSizeAntwort, FontStyleAntwort)

        ' A layout height of 0 leaves the height unbounded, so the text wraps at the given width
        ' and the measured height covers all its lines.
        sizedLayout.Width = m_BreiteFrage
        sizedLayout.Height = 0
        strText = objFrage.Text.ToString
        sizedFrage = g.MeasureString(strText, frmFrage, sizedLayout)
        BerechneHoeheFrage_mm = sizedFrage.Height + m_AbstandZeileFrage

        For Each objAntwort In objFrage.AuswahlAntworten
            strText = objAntwort.Text
            sizedLayout.Width = m_BreiteAntwort
            sizedLayout.Height = 0
            sizedAntwort = g.MeasureString(strText, frmAntwort, sizedLayout)
            BerechneHoeheFrage_mm = BerechneHoeheFrage_mm + sizedAntwort.Height + m_AbstandZeileAntwort
        Next
        ' The fonts are created per call and released here; the Graphics object belongs to the
        ' caller.
        frmFrage.Dispose()
        frmAntwort.Dispose()
    End Function

    Public Sub BerichtVorschau()
        InitReport()
        m_LL.Print(LlProject.List, m_PfadDateiReport, False, LlPrintMode.Preview Or CType(1, LlPrintMode), LlBoxType.NormalMeter, "Aufgabenheft wird erstellt ...", False, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports)
        m_LL.Dispose()
    End Sub

    Public Sub BerichtVorschauDatei()
        InitReport()
        'Datei erzeugen
        m_LL.AutoShowPrintOptions = False
        ' A quiet export to the preview format writes AufgabenheftFragen.ll into the DataDirectory
        ' setting without showing print options or a progress box.
        m_LL.ExportOptions.Add(LlExportOption.ExportTarget, "PRV")
        m_LL.ExportOptions.Add(LlExportOption.ExportFile, "AufgabenheftFragen.ll")
        m_LL.ExportOptions.Add(LlExportOption.ExportPath, My.Settings.DataDirectory)
        m_LL.ExportOptions.Add(LlExportOption.ExportQuiet, "1")
        m_LL.Print(LlProject.List, m_PfadDateiReport, False, LlPrintMode.Export, LlBoxType.None, "", False, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports)
        m_LL.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the project in the designer with the same data and variables as a print, so fields and
    ''' the Seitenumbruch function are available there.
    ''' </summary>
    Public Sub BerichtDesigner()
        InitReport()
        m_LL.Design(LlProject.List, m_PfadDateiReport)
        m_LL.Dispose()
    End Sub

    ''' <summary>
    ''' Only describes Seitenumbruch, with exactly two parameters and a Boolean result under the
    ''' group Formatierung; InitReport does the registration with m_LL.
    ''' </summary>
    Private Sub InitInstance()
        m_LL = New combit.ListLabel18.ListLabel
        m_LL.LicensingInfo = My.Application.LLLic

        ' Funktionen anmelden
        Seitenumbruch.FunctionName = "Seitenumbruch"
        Seitenumbruch.GroupName = "Formatierung"
        Seitenumbruch.MinimalParameters = 2
        Seitenumbruch.MaximumParameters = 2
        Seitenumbruch.ResultType = LlParamType.Boolean
    End Sub

    Private Sub InitReport()
        Dim Steam As IO.FileStream
        Dim Projectlist As combit.ListLabel18.Dom.ProjectList
        Dim objLlRegion As combit.ListLabel18.Dom.Region
        Dim objLlObject As combit.ListLabel18.Dom.ObjectBase, objContainer As combit.ListLabel18.Dom.ObjectReportContainer
        Dim objTableItem As combit.ListLabel18.Dom.SubItemBase, objTable As combit.ListLabel18.Dom.SubItemTable
        Dim objFieldFrage As combit.ListLabel18.Dom.TableFieldText, objFieldFrageField As combit.ListLabel18.Dom.TableFieldText
        Dim objTableFrage, objTableAntwort As combit.ListLabel18.Dom.SubItemTable
        Dim objLineFieldFrage As combit.ListLabel18.Dom.TableFieldBase, objFieldAntwort As combit.ListLabel18.Dom.TableFieldText, objFieldAntwortField As combit.ListLabel18.Dom.TableFieldText


        ' Wenn ListLabel noch nicht instanziiert ist, dann neu anlegen.
        If m_LL Is Nothing Then
            m_LL = New combit.ListLabel18.ListLabel
            m_LL.LicensingInfo = My.Application.LLLic
        End If

        ' Designer Funktionen anmelden
        If Not m_LL.DesignerFunctions.Contains(Seitenumbruch) Then
            ' The Contains check keeps repeated InitReport calls on the same ListLabel from adding
            ' the function twice.
            m_LL.DesignerFunctions.Add(Seitenumbruch)
        End If

        ' Without a booklet, its questions or an existing project file, only the function is
        ' registered; the caller's Print or Design still runs, but without data source, variables
        ' or measured layout values.
        If m_Aufgabenheft Is Nothing Then Exit Sub
        If m_Aufgabenheft.Fragen Is Nothing Then Exit Sub
        If Not FileIO.FileSystem.FileExists(m_PfadDateiReport) Then Exit Sub

        'ObjectDataProvider binden
        m_LL.DataSource = New ObjectDataProvider(m_Aufgabenheft.Fragen)

        'Kopfdaten im Report bereitstellen
        m_LL.Variables.Add("Kopfdaten.HeftTyp", m_Aufgabenheft.HeftTyp)
        m_LL.Variables.Add("Kopfdaten.Titel", m_Aufgabenheft.Titel)
        m_LL.Variables.Add("Kopfdaten.Untertitel", m_Aufgabenheft.Untertitel)
        m_LL.Variables.Add("Kopfdaten.Seitentitel", m_Aufgabenheft.Seitentitel)
        m_LL.Variables.Add("Kopfdaten.Ort", m_Aufgabenheft.Ort)
        m_LL.Variables.Add("Kopfdaten.Datum", m_Aufgabenheft.Datum)
        m_LL.Variables.Add("Kopfdaten.Pruefer", m_Aufgabenheft.Pruefer)
        ' HeftNr is left-padded with zeros to at least four characters: 7 becomes 0007, while
        ' 12345 stays unchanged.
        Dim strHeftNr As String = m_Aufgabenheft.HeftNr.ToString
        Do While strHeftNr.Length < 4
            strHeftNr = "0" & strHeftNr
        Loop
        m_LL.Variables.Add("Kopfdaten.HeftNr", strHeftNr)
        m_LL.Variables.Add("Kopfdaten.HeftGUID", m_Aufgabenheft.HeftGUID.ToString)
        m_LL.Variables.Add("Optionen.b_Freigabe", My.Application.Attendant.Freigabe)

        'ListProjekt-Datei öffnen
        Projectlist = New Dom.ProjectList(m_LL)
        Steam = New IO.FileStream(m_PfadDateiReport, IO.FileMode.Open)
        Projectlist.Open(Steam)

        ' Bereich der verfügbaren Seitengröße berechnen
        objLlRegion = Projectlist.Regions(0)
        ' Dividing by 1000 turns the project's values into the millimetres kept in
        ' m_DruckbereichSeite_mm; only the first region is read.
        m_DruckbereichSeite_mm.X = CSng(objLlRegion.Paper.PrintableArea.Offset.Horizontal) / 1000
        m_DruckbereichSeite_mm.Y = CSng(objLlRegion.Paper.PrintableArea.Offset.Vertical) / 1000
        m_DruckbereichSeite_mm.Width = CSng(objLlRegion.Paper.PrintableArea.Extent.Horizontal) / 1000
        m_DruckbereichSeite_mm.Height = CSng(objLlRegion.Paper.PrintableArea.Extent.Vertical) / 1000

        'Hoehe Frage und Antworten setzen
        objTableFrage = Nothing
        objFieldFrage = Nothing
        objTableAntwort = Nothing
        objFieldAntwort = Nothing
        ' Looks for the table with TableId ListFragen inside the first report container; the outer
        ' Exit For stops after that container whether or not the table was found.
        For Each objLlObject In Projectlist.Objects
            If TypeOf objLlObject Is Dom.ObjectReportContainer Then
                objContainer = CType(objLlObject, Dom.ObjectReportContainer)
                For Each objTableItem In objContainer.SubItems
                    If TypeOf objTableItem Is combit.ListLabel18.Dom.SubItemTable Then
                        objTable = CType(objTableItem, Dom.SubItemTable)
                        If objTable.TableId = "ListFragen" Then
                            objTableFrage = objTable
                            Exit For
                        End If
                    End If
                Next
                Exit For
            End If
        Next objLlObject
        If Not objTableFrage Is Nothing Then
            ' Only the first data line of ListFragen is searched for the text field whose contents
            ' are ListFragen.Text; that field supplies the width and font used for measuring.
            For Each objLineFieldFrage In CType(objTableFrage.Lines.Data(0), Dom.TableLineBase).Fields
                If TypeOf objLineFieldFrage Is Dom.TableFieldText Then
                    objFieldFrageField = CType(objLineFieldFrage, Dom.TableFieldText)
                    If objFieldFrageField.Contents = "ListFragen.Text" Then
                        objFieldFrage = objFieldFrageField
                        Exit For
                    End If
                End If
            Next
            ' The answer table is looked for as a direct sub-table of the question table,
            ' identified by TableId AuswahlAntworten.
            For Each objTableItem In objTableFrage.SubItems
                If TypeOf objTableItem Is combit.ListLabel18.Dom.SubItemTable Then
                    objTable = CType(objTableItem, Dom.SubItemTable)
                    If objTable.TableId = "AuswahlAntworten" Then
                        objTableAntwort = objTable
                        Exit For
                    End If
                End If
            Next
            ' The spacing per question is the line's reserved space above and below plus the
            ' default frame spacing at top and bottom, divided by 1000. Example: 500 + 500 + 200 +
            ' 200 gives 1.4 mm.
            m_AbstandZeileFrage = CSng(CType(objTableFrage.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Top)
            m_AbstandZeileFrage += CSng(CType(objTableFrage.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Bottom)
            m_AbstandZeileFrage += CSng(CType(objTableFrage, Dom.SubItemTableBase).DefaultFrame.Top.Space)
            m_AbstandZeileFrage += CSng(CType(objTableFrage, Dom.SubItemTableBase).DefaultFrame.Bottom.Space)
            m_AbstandZeileFrage = m_AbstandZeileFrage / 1000
        End If
        If Not objTableAntwort Is Nothing Then
            For Each objLineFieldFrage In CType(objTableAntwort.Lines.Data(0), Dom.TableLineBase).Fields
                If TypeOf objLineFieldFrage Is Dom.TableFieldText Then
                    objFieldAntwortField = CType(objLineFieldFrage, Dom.TableFieldText)
                    If objFieldAntwortField.Contents = "AuswahlAntworten.Text" Then
                        objFieldAntwort = objFieldAntwortField
                        Exit For
                    End If
                End If
            Next
            ' The same spacing rule applies to each answer line, taken from the first data line of
            ' AuswahlAntworten.
            m_AbstandZeileAntwort = CSng(CType(objTableAntwort.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Top)
            m_AbstandZeileAntwort += CSng(CType(objTableAntwort.Lines.Data(0), Dom.TableLineBase).ReservedSpace.Bottom)
            m_AbstandZeileAntwort += CSng(CType(objTableAntwort, Dom.SubItemTableBase).DefaultFrame.Top.Space)
            m_AbstandZeileAntwort += CSng(CType(objTableAntwort, Dom.SubItemTableBase).DefaultFrame.Bottom.Space)
            m_AbstandZeileAntwort = m_AbstandZeileAntwort / 1000
        End If
        If Not objFieldFrage Is Nothing Then
            m_BreiteFrage = CSng(CType(objFieldFrage, Dom.TableFieldBase).Width) / 1000
            m_FontNameFrage = CType(objFieldFrage.Font, Dom.PropertyFont).FaceName
            ' The size string uses a point as decimal mark; replacing it with
            ' Attendant.Dezimaltrennzeichen lets CSng parse it under the current culture, e.g.
            ' 10.5 becomes 10,5 where the separator is a comma.
            m_FontSizeFrage = CSng(Replace(CType(objFieldFrage.Font, Dom.PropertyFont).Size, ".", Attendant.Dezimaltrennzeichen))
            m_FontBoldFrage = CBool(CType(objFieldFrage.Font, Dom.PropertyFont).Bold)
        End If
        If Not objFieldAntwort Is Nothing Then
            m_BreiteAntwort = CSng(CType(objFieldAntwort, Dom.TableFieldBase).Width) / 1000
            m_FontNameAntwort = CType(objFieldAntwort.Font, Dom.PropertyFont).FaceName
            m_FontSizeAntwort = CSng(Replace(CType(objFieldAntwort.Font, Dom.PropertyFont).Size, ".", Attendant.Dezimaltrennzeichen))
            m_FontBoldAntwort = CBool(CType(objFieldAntwort.Font, Dom.PropertyFont).Bold)
        End If

        'ListProjekt schliessen
        Projectlist.Close()
        ' Closing the DOM and then the stream frees the project file again before Print or Design
        ' loads it.
        Steam.Close()

        ' RückZähler init.
        m_idxDS = 1
    End Sub

    ''' <summary>
    ''' The report calls Seitenumbruch with a question number and an available height. The handler
    ''' returns True when the question block is taller than that height, so the report can break the
    ''' page before the question.
    ''' </summary>
    Private Sub Seitenumbruch_EvaluateFunction(ByVal sender As Object, ByVal e As combit.ListLabel18.EvaluateFunctionEventArgs) Handles Seitenumbruch.EvaluateFunction
        Dim objFrage As IFrage
        Dim intAktuelleFragenNr As Integer
        Dim intVerfuegbareHoeheInMM As Integer
        Dim g As System.Drawing.Graphics

        intAktuelleFragenNr = e.Parameter1
        intVerfuegbareHoeheInMM = e.Parameter2

        ' The screen Graphics serves only as a measuring surface and is disposed at the end.
        g = System.Drawing.Graphics.FromHwnd(0)
        ' The first parameter counts questions from 1, while the Fragen list counts from 0.
        objFrage = m_Aufgabenheft.Fragen(intAktuelleFragenNr - 1)
        ' The millimetre height times 1000 is compared with the second parameter in the project's
        ' thousandth units: 19.8 mm gives 19800, which exceeds 15000 and yields True.
        If BerechneHoeheFrage_mm(g, objFrage) * 1000 > intVerfuegbareHoeheInMM Then
            e.ResultValue = True
        Else
            e.ResultValue = False
        End If
        g.Dispose()
    End Sub

End Class
