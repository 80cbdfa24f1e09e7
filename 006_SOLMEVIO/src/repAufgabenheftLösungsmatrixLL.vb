' Prints, exports or designs a solution-matrix list of an Aufgabenheft's questions, drawing answer
' circles on each row and filling the circle of each question's correct answer. InitReport
' registers the Trennlinie function, binds Fragen as data source, adds the header variables and
' resets the row counter m_idxDS to -1. While List & Label draws the table, m_LL_DrawTableField
' advances that counter on field 0 of each body line and uses it to look up the current question,
' so rows must arrive in list order. Each Bericht method disposes m_LL and sets it to Nothing, so
' the next InitReport creates a new one.
Imports combit.ListLabel18
Imports combit.ListLabel18.DataProviders

Public Class repAufgabenheftLösungsmatrixLL

    ''' <summary>
    ''' Registered in InitReport; Trennlinie_EvaluateFunction answers its calls from report
    ''' expressions.
    ''' </summary>
    Private WithEvents Trennlinie As New combit.ListLabel18.DesignerFunction
    Private WithEvents m_LL As combit.ListLabel18.ListLabel

    Private m_Aufgabenheft As IAufgabenheft
    Private m_PfadDateiReport As String
    ''' <summary>
    ''' Zero-based index of the question whose body line is being drawn; it is -1 before the first
    ''' line.
    ''' </summary>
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
    ''' The default project file AufgabenheftLoesungsmatrix.lst lies in the application-data folder
    ''' under the DataDirectoryReports setting.
    ''' </summary>
    Sub New()
        m_PfadDateiReport = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports + "\AufgabenheftLoesungsmatrix.lst"
        InitInstance()
    End Sub

    Sub New(ByVal strReportDatei As String)
        m_PfadDateiReport = strReportDatei
        InitInstance()
    End Sub

    Sub New(ByVal objAufgabenheft As IAufgabenheft)
        m_PfadDateiReport = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports + "\AufgabenheftLoesungsmatrix.lst"
        m_Aufgabenheft = objAufgabenheft
        InitInstance()
    End Sub

    Sub New(ByVal strReportDatei As String, ByVal objAufgabenheft As IAufgabenheft)
        m_PfadDateiReport = strReportDatei
        m_Aufgabenheft = objAufgabenheft
        InitInstance()
    End Sub

    Private Sub InitInstance()
        m_LL = New combit.ListLabel18.ListLabel
        m_LL.LicensingInfo = My.Application.LLLic

        ' Funktionen anmelden
        Trennlinie.FunctionName = "Trennlinie"
        Trennlinie.GroupName = "Formatierung"
        Trennlinie.MinimalParameters = 1
        Trennlinie.MaximumParameters = 1
        Trennlinie.ResultType = LlParamType.Boolean
    End Sub

    ''' <summary>
    ''' No layout values are read from the project file here; only the function, the data, the
    ''' variables and the counter are prepared.
    ''' </summary>
    Private Sub InitReport()

        ' Wenn ListLabel noch nicht instanziiert ist, dann neu anlegen.
        If m_LL Is Nothing Then
            m_LL = New combit.ListLabel18.ListLabel
            m_LL.LicensingInfo = My.Application.LLLic
        End If

        ' Designer Funktionen anmelden
        If Not m_LL.DesignerFunctions.Contains(Trennlinie) Then
            m_LL.DesignerFunctions.Add(Trennlinie)
        End If

        ' Without a booklet, its questions or an existing project file, the method returns before
        ' binding data, and the later Print or Design runs without them.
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
        ' Padded to at least four digits, so 42 becomes 0042.
        Dim strHeftNr As String = m_Aufgabenheft.HeftNr.ToString
        Do While strHeftNr.Length < 4
            strHeftNr = "0" & strHeftNr
        Loop
        m_LL.Variables.Add("Kopfdaten.HeftNr", strHeftNr)
        m_LL.Variables.Add("Kopfdaten.HeftGUID", m_Aufgabenheft.HeftGUID.ToString)
        m_LL.Variables.Add("Optionen.b_Freigabe", My.Application.Attendant.Freigabe)

        ' Rückzähler init.
        m_idxDS = -1
    End Sub

    ''' <summary>
    ''' Returns True for every fifth question number: 5 and 10 give True, 7 gives False.
    ''' </summary>
    Private Sub Trennlinie_EvaluateFunction(ByVal sender As Object, ByVal e As combit.ListLabel18.EvaluateFunctionEventArgs) Handles Trennlinie.EvaluateFunction
        Dim intAktuelleFragenNr As Integer

        intAktuelleFragenNr = e.Parameter1

        If intAktuelleFragenNr Mod 5 = 0 Then
            e.ResultValue = True
        Else
            e.ResultValue = False
        End If
    End Sub

    Private Sub m_LL_DrawTableField(ByVal sender As Object, ByVal e As DrawTableFieldEventArgs) Handles m_LL.DrawTableField
        ' Field 0 starts a new body line, so the counter moves on to the next question; the first
        ' line takes it from -1 to Fragen(0).
        If e.FieldIndex = 0 AndAlso e.LineType = LlTableLineType.Body Then m_idxDS += 1
        ' Fields 3 to 6 are the answer columns a to d, and each gets a 400 by 400 circle centred
        ' in its cell. Example: a cell at X 1000 with width 1200 gives X = 1000 + (1200 - 400) \ 2
        ' = 1400.
        If e.FieldIndex > 2 AndAlso e.FieldIndex < 7 AndAlso e.LineType = LlTableLineType.Body Then
            Dim p As New System.Drawing.Pen(System.Drawing.Color.Black, 50)
            Dim circle_rect As Rectangle
            circle_rect.Width = 400
            circle_rect.Height = 400
            circle_rect.X = e.ClipRectangle.X + (e.ClipRectangle.Width - circle_rect.Width) \ 2
            circle_rect.Y = e.ClipRectangle.Y + (e.ClipRectangle.Height - circle_rect.Height) \ 2
            e.Graphics.DrawEllipse(p, circle_rect)
            p.Dispose()
            ' Only the column that matches RichtigeAntwort is filled; any value other than a to d
            ' leaves all four circles empty.
            If m_Aufgabenheft.Fragen(m_idxDS).RichtigeAntwort = "a" AndAlso e.FieldIndex = 3 Then e.Graphics.FillEllipse(Brushes.Black, circle_rect)
            If m_Aufgabenheft.Fragen(m_idxDS).RichtigeAntwort = "b" AndAlso e.FieldIndex = 4 Then e.Graphics.FillEllipse(Brushes.Black, circle_rect)
            If m_Aufgabenheft.Fragen(m_idxDS).RichtigeAntwort = "c" AndAlso e.FieldIndex = 5 Then e.Graphics.FillEllipse(Brushes.Black, circle_rect)
            If m_Aufgabenheft.Fragen(m_idxDS).RichtigeAntwort = "d" AndAlso e.FieldIndex = 6 Then e.Graphics.FillEllipse(Brushes.Black, circle_rect)
        End If
        ' Fields after 6 get a square instead. It is centred vertically, but placed horizontally
        ' from a fixed width of 538 rather than the cell width, which puts it 69 units from the
        ' cell's left edge.
        If e.FieldIndex > 6 AndAlso e.LineType = LlTableLineType.Body Then
            Dim p As New System.Drawing.Pen(System.Drawing.Color.Black, 50)
            Dim circle_rect As Rectangle
            circle_rect.Width = 400
            circle_rect.Height = 400
            circle_rect.X = e.ClipRectangle.X + (538 - circle_rect.Width) \ 2
            circle_rect.Y = e.ClipRectangle.Y + (e.ClipRectangle.Height - circle_rect.Height) \ 2
            e.Graphics.DrawRectangle(p, circle_rect)
            p.Dispose()
        End If
    End Sub

    Public Sub BerichtVorschau()
        InitReport()
        ' Finally disposes and clears m_LL even if Print throws, so the next call gets a fresh
        ' instance from InitReport.
        Try
            m_LL.Print(LlProject.List, m_PfadDateiReport, False, LlPrintMode.Preview Or CType(1, LlPrintMode), LlBoxType.NormalMeter, "Aufgabenheft wird erstellt ...", False, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports)
        Finally
            m_LL.Dispose()
            m_LL = Nothing
        End Try
    End Sub

    Public Sub BerichtVorschauDatei()
        InitReport()
        'Datei erzeugen
        m_LL.AutoShowPrintOptions = False
        ' A quiet export to the preview format writes AufgabenheftLoesungsmatrix.ll into the
        ' DataDirectory setting without showing dialogs.
        m_LL.ExportOptions.Add(LlExportOption.ExportTarget, "PRV")
        m_LL.ExportOptions.Add(LlExportOption.ExportFile, "AufgabenheftLoesungsmatrix.ll")
        m_LL.ExportOptions.Add(LlExportOption.ExportPath, My.Settings.DataDirectory)
        m_LL.ExportOptions.Add(LlExportOption.ExportQuiet, "1")
        m_LL.Print(LlProject.List, m_PfadDateiReport, False, LlPrintMode.Export, LlBoxType.None, "", False, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports)
        m_LL.Dispose()
        m_LL = Nothing
    End Sub

    Public Sub BerichtDesigner()
        InitReport()
        m_LL.Design(LlProject.List, m_PfadDateiReport)
        m_LL.Dispose()
        m_LL = Nothing
    End Sub

End Class
