' Builds a multiple-choice booklet report with List & Label 18: the booklet's question collection
' becomes the table data source, and its header fields become report variables. Each constructor
' sets the report file path, optionally stores the booklet, and calls InitInstance to create the
' ListLabel instance and describe the designer function. Each public output method first calls
' InitReport, then runs one List & Label job, then disposes the instance and sets the field to
' Nothing, so the next call's InitReport creates a fresh one. While printing, the event handlers
' draw answer marks into table cells and evaluate the designer function.
Imports combit.ListLabel18
Imports combit.ListLabel18.DataProviders

Public Class repAufgabenheftMultChoiceLL
    ' Eigenschaften
    Private WithEvents Trennlinie As New Combit.ListLabel18.DesignerFunction

    Private WithEvents m_LL As Combit.ListLabel18.ListLabel    ' LL-Instanz
    Dim m_Aufgabenheft As IAufgabenheft
    Dim m_PfadDateiReport As String ' Pfad zur Report-Datei
    Public Property LL() As Combit.ListLabel18.ListLabel
        Get
            Return m_LL
        End Get
        Set(ByVal value As Combit.ListLabel18.ListLabel)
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

    Public Sub New()
        ' The strings are joined without inserting a separator before the setting value, so the
        ' setting has to supply the leading backslash.
        m_PfadDateiReport = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports + "\AufgabenheftMultChoice.lst"
        InitInstance()
    End Sub
    Public Sub New(ByVal strReportDatei As String)
        m_PfadDateiReport = strReportDatei
        InitInstance()
    End Sub
    Public Sub New(ByVal objAufgabenheft As IAufgabenheft)
        m_PfadDateiReport = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports + "\AufgabenheftMultChoice.lst"
        m_Aufgabenheft = objAufgabenheft
        InitInstance()
    End Sub
    Public Sub New(ByVal strReportDatei As String, ByVal objAufgabenheft As IAufgabenheft)
        m_PfadDateiReport = strReportDatei
        m_Aufgabenheft = objAufgabenheft
        InitInstance()
    End Sub
    ''' <summary>
    ''' Used only by the constructors; the ListLabel created here is replaced by InitReport after
    ''' each output method has disposed it.
    ''' </summary>
    Private Sub InitInstance()
        m_LL = New Combit.ListLabel18.ListLabel
        m_LL.LicensingInfo = My.Application.LLLic
        ' Pro Instanz einmalig auszuführen
        With Trennlinie
            .FunctionName = "Trennlinie"
            .GroupName = "Formatierung"
            .MinimalParameters = 1
            .MaximumParameters = 1                                    ' Parameter-Anzahl >=0: festgelegt; < 0: unbegrenzt
            .ResultType = LlParamType.Boolean
        End With
    End Sub
    ''' <summary>
    ''' The Contains check stops the same function from being registered twice on one instance. If
    ''' the booklet or its questions are Nothing, or the report file is missing, this returns before
    ''' any data source or variables are set, and the caller's Print or Design still runs.
    ''' </summary>
    Private Sub InitReport()
        ' Für jedes Print() einzeln auszuführen
        If m_LL Is Nothing Then     ' primär um zu verhindern, dass nach LL-Help noch vorhandene ListLabel wieder verwendet wird
            m_LL = New Combit.ListLabel18.ListLabel
            m_LL.LicensingInfo = My.Application.LLLic
        End If
        If Not m_LL.DesignerFunctions.Contains(Trennlinie) Then
            m_LL.DesignerFunctions.Add(Trennlinie)
        End If
        ' Prüfung auf vorhandene Daten:
        If m_Aufgabenheft Is Nothing Then Exit Sub
        If m_Aufgabenheft.Fragen Is Nothing Then Exit Sub
        ' Prüfung auf vorhandene Reportdateien:
        If Not FileIO.FileSystem.FileExists(m_PfadDateiReport) Then Exit Sub

        With m_LL
            .DataSource = New ObjectDataProvider(m_Aufgabenheft.Fragen)
            .Variables.Add("Kopfdaten.HeftTyp", m_Aufgabenheft.HeftTyp)
            .Variables.Add("Kopfdaten.Titel", m_Aufgabenheft.Titel)
            .Variables.Add("Kopfdaten.Untertitel", m_Aufgabenheft.Untertitel)
            .Variables.Add("Kopfdaten.Seitentitel", m_Aufgabenheft.Seitentitel)
            .Variables.Add("Kopfdaten.Ort", m_Aufgabenheft.Ort)
            .Variables.Add("Kopfdaten.Datum", m_Aufgabenheft.Datum)
            .Variables.Add("Kopfdaten.Pruefer", m_Aufgabenheft.Pruefer)
            ' Left-pads the number with zeros to four characters: 42 becomes "0042", while 12345
            ' stays as it is.
            Dim strHeftNr As String = m_Aufgabenheft.HeftNr.ToString()
            While strHeftNr.Length < 4
                strHeftNr = "0" + strHeftNr
            End While
            .Variables.Add("Kopfdaten.HeftNr", strHeftNr)
            .Variables.Add("Kopfdaten.HeftGUID", m_Aufgabenheft.HeftGUID.ToString)
            .Variables.Add("Optionen.b_Freigabe", My.Application.Attendant.Freigabe)
        End With
    End Sub

    ''' <summary>
    ''' Returns True when the single parameter, converted to Integer, is a multiple of five: 10 and
    ''' 0 give True, 7 gives False. A parameter that cannot be converted makes CType throw.
    ''' </summary>
    Private Sub Trennlinie_EvaluateFunction(sender As Object, e As EvaluateFunctionEventArgs) Handles Trennlinie.EvaluateFunction
        Dim i_Fragen As Integer
        i_Fragen = CType(e.Parameter1, Integer)
        If (i_Fragen Mod 5 = 0) Then
            e.ResultValue = True
        Else
            e.ResultValue = False
        End If
    End Sub

    ''' <summary>
    ''' Draws only in data lines. Columns 1 to 4 get a 400x400 circle centred in the cell, and
    ''' columns from 5 on get a square. Column 0 gets nothing. For a cell at X=1000 with Width=800,
    ''' the circle starts at 1000+(800-400)\2=1200. The square is centred in a fixed width of 538
    ''' instead, so it starts at 1000+(538-400)\2=1069, whatever the cell's width.
    ''' </summary>
    Private Sub m_LL_DrawTableField(sender As Object, e As DrawTableFieldEventArgs) Handles m_LL.DrawTableField
        If e.FieldIndex > 0 AndAlso e.FieldIndex < 5 AndAlso e.LineType = LlTableLineType.Data Then
            With e
                Dim antwortPen As New Pen(Color.Black, 50.0F)
                Dim ellipse As Rectangle
                ellipse.Width = 400
                ellipse.Height = 400
                ellipse.X = .ClipRectangle.X + (.ClipRectangle.Width - ellipse.Width) \ 2
                ellipse.Y = .ClipRectangle.Y + (.ClipRectangle.Height - ellipse.Height) \ 2
                .Graphics.DrawEllipse(antwortPen, ellipse)
                antwortPen.Dispose()
            End With
        End If
        If e.FieldIndex > 4 AndAlso e.LineType = LlTableLineType.Data Then
            With e
                Dim antwortPen As New Pen(Color.Black, 50.0F)
                Dim viereck As Rectangle
                viereck.Width = 400
                viereck.Height = 400
                viereck.X = .ClipRectangle.X + (538 - viereck.Width) \ 2
                viereck.Y = .ClipRectangle.Y + (.ClipRectangle.Height - viereck.Height) \ 2
                .Graphics.DrawRectangle(antwortPen, viereck)
                antwortPen.Dispose()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shows a modal preview with a progress meter. The Finally block disposes and clears the
    ''' instance even when Print throws, so a later call still gets a new instance.
    ''' </summary>
    Public Sub BerichtVorschau()
        InitReport() ' Variablen belegen
        Try
            m_LL.Print(LlProject.List, m_PfadDateiReport, False, LlPrintMode.DisplayModal, LlBoxType.NormalMeter, "Aufgabenheft wird erstellt ...", False, System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports)
        Finally
            m_LL.Dispose()
            m_LL = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Exports without user interaction to the preview file AufgabenheftMultChoice.ll in the
    ''' DataDirectory setting, instead of showing the preview.
    ''' </summary>
    Public Sub BerichtVorschauDatei()
        InitReport() ' Variablen belegen
        m_LL.AutoShowPrintOptions = False
        m_LL.ExportOptions.Add(LlExportOption.ExportTarget, "PRV")
        m_LL.ExportOptions.Add(LlExportOption.ExportFile, "AufgabenheftMultChoice.ll")
        m_LL.ExportOptions.Add(LlExportOption.ExportPath, My.Settings.DataDirectory)
        m_LL.ExportOptions.Add(LlExportOption.ExportQuiet, "1")
        m_LL.Print(LlProject.List, m_PfadDateiReport, False, LlPrintMode.Export, LlBoxType.None, "", False, System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + My.Settings.DataDirectoryReports)
        m_LL.Dispose()
        m_LL = Nothing
    End Sub
    ''' <summary>
    ''' Opens the designer on the report file. The data source and variables set in InitReport are
    ''' those available to the designer.
    ''' </summary>
    Public Sub BerichtDesigner()
        ' Initialisierungen für nur EINMALIGE Ausführung!
        InitReport()
        m_LL.Design(LlProject.List, m_PfadDateiReport)
        m_LL.Dispose()
        m_LL = Nothing
    End Sub

End Class
