' Stand-in for combit List & Label 18 (namespace combit.ListLabel18), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect. It is no
' report renderer and no designer: Print checks the project file and writes a plain-text preview
' file (one line per variable and per data row) where the engine would write its preview; designer
' functions are registered but never evaluated, no table field is drawn; Design opens nothing.
' The project DOM (Dom.ProjectList) cannot read the engine's project format: Open leaves one empty
' page region and no objects, so the callers' measuring finds nothing and keeps its defaults.

Namespace combit.ListLabel18

    Public Enum LlProject
        List
    End Enum

    ' Preview is 512; the callers add bit 1 to it or pass 512/513 as numbers.
    <Flags>
    Public Enum LlPrintMode
        Export = 256
        Preview = 512
        DisplayModal = 1024
    End Enum

    Public Enum LlBoxType
        None
        NormalMeter
    End Enum

    Public Enum LlParamType
        [String]
        [Boolean]
        Bool = [Boolean]
    End Enum

    Public Enum LlExportOption
        ExportTarget
        ExportFile
        ExportPath
        ExportQuiet
    End Enum

    Public Enum LlTableLineType
        Body
        Data = Body
    End Enum

    Public Enum LlButtonState
        Visible
        All
    End Enum

    Public Class ListLabel
        Implements IDisposable

        Private ReadOnly m_Variables As New Variables
        Private ReadOnly m_DesignerFunctions As New DesignerFunctions
        Private ReadOnly m_ExportOptions As New ExportOptions

        ''' <summary>Raised for each table field the engine draws; this stand-in draws no table.</summary>
        Public Event DrawTableField(sender As Object, e As DrawTableFieldEventArgs)

        Public Property LicensingInfo As String
        Public Property DataSource As Object
        Public Property AutoShowPrintOptions As Boolean = True

        Public ReadOnly Property Variables As Variables
            Get
                Return m_Variables
            End Get
        End Property

        Public ReadOnly Property DesignerFunctions As DesignerFunctions
            Get
                Return m_DesignerFunctions
            End Get
        End Property

        Public ReadOnly Property ExportOptions As ExportOptions
            Get
                Return m_ExportOptions
            End Get
        End Property

        ''' <summary>
        ''' Prints the project file with the variables and the data source. Export writes to
        ''' ExportPath\ExportFile, every other mode to the preview file "&lt;project name&gt;.ll" in
        ''' ProjectPath. The file holds one line per variable ("name=value") and one per data row.
        ''' </summary>
        Public Sub Print(Project As LlProject, ProjectFile As String, ShowFileSelect As Boolean, PrintMode As LlPrintMode,
                         BoxType As LlBoxType, BoxText As String, ShowPrintOptions As Boolean, ProjectPath As String)
            If Not File.Exists(ProjectFile) Then Throw New FileNotFoundException("The project file does not exist.", ProjectFile)
            Dim Ziel As String
            If (PrintMode And LlPrintMode.Export) = LlPrintMode.Export Then
                Ziel = Path.Combine(m_ExportOptions.Item(LlExportOption.ExportPath), m_ExportOptions.Item(LlExportOption.ExportFile))
            Else
                Ziel = Path.Combine(ProjectPath, Path.GetFileNameWithoutExtension(ProjectFile) & ".ll")
            End If
            Dim Zeilen As New List(Of String)
            For Each Eintrag As KeyValuePair(Of String, Object) In m_Variables.Werte
                Zeilen.Add(Eintrag.Key & "=" & Convert.ToString(Eintrag.Value))
            Next
            Dim Daten As IEnumerable = Nothing
            If TypeOf DataSource Is DataProviders.ObjectDataProvider Then
                Daten = CType(DataSource, DataProviders.ObjectDataProvider).Rows
            ElseIf TypeOf DataSource Is IEnumerable Then
                Daten = CType(DataSource, IEnumerable)
            End If
            If Daten IsNot Nothing Then
                For Each Zeile As Object In Daten
                    Zeilen.Add(Convert.ToString(Zeile))
                Next
            End If
            File.WriteAllLines(Ziel, Zeilen)
        End Sub

        ''' <summary>Opens the designer for the project file; there is no designer here.</summary>
        Public Sub Design(Project As LlProject, ProjectFile As String)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Variables
        Friend ReadOnly Werte As New Dictionary(Of String, Object)

        Public Sub Add(Name As String, Value As Object)
            Werte(Name) = Value
        End Sub
    End Class

    Public Class DesignerFunctions
        Private ReadOnly m_Liste As New List(Of DesignerFunction)

        Public Sub Add(Funktion As DesignerFunction)
            m_Liste.Add(Funktion)
        End Sub

        Public Function Contains(Funktion As DesignerFunction) As Boolean
            Return m_Liste.Contains(Funktion)
        End Function
    End Class

    Public Class ExportOptions
        Private ReadOnly m_Werte As New Dictionary(Of LlExportOption, String)

        Public Sub Add(Option_ As LlExportOption, Value As String)
            m_Werte(Option_) = Value
        End Sub

        Friend ReadOnly Property Item(Option_ As LlExportOption) As String
            Get
                Dim Wert As String = Nothing
                Return If(m_Werte.TryGetValue(Option_, Wert), Wert, "")
            End Get
        End Property
    End Class

    ''' <summary>A function the layout can call; the stand-in has no layout interpreter to call it.</summary>
    Public Class DesignerFunction
        Public Event EvaluateFunction(sender As Object, e As EvaluateFunctionEventArgs)

        Public Property FunctionName As String
        Public Property GroupName As String
        Public Property MinimalParameters As Integer
        Public Property MaximumParameters As Integer
        Public Property ResultType As LlParamType
    End Class

    Public Class EvaluateFunctionEventArgs
        Inherits EventArgs
        Public Property Parameter1 As Object
        Public Property Parameter2 As Object
        Public Property Parameter3 As Object
        Public Property ResultValue As Object
    End Class

    Public Class DrawTableFieldEventArgs
        Inherits EventArgs
        Public Property Graphics As Graphics
        Public Property ClipRectangle As Rectangle
        Public Property FieldIndex As Integer
        Public Property LineType As LlTableLineType
    End Class

    ''' <summary>Raised when the user cancels the print progress box.</summary>
    Public Class LL_User_Aborted_Exception
        Inherits Exception
    End Class

    ''' <summary>A preview file the engine wrote.</summary>
    Public Class PreviewFile
        Implements IDisposable

        Private ReadOnly m_Pfad As String

        Public Sub New(FileName As String, ReadOnly_ As Boolean)
            If Not File.Exists(FileName) Then Throw New FileNotFoundException("The preview file does not exist.", FileName)
            m_Pfad = FileName
        End Sub

        ''' <summary>Appends the pages of another preview file to this one.</summary>
        Public Sub Append(Other As PreviewFile)
            File.AppendAllText(m_Pfad, File.ReadAllText(Other.m_Pfad))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Shows a preview file: here its text, with an Exit button (button ID 114).</summary>
    Public Class ListLabelPreviewControl
        Inherits Control

        Private Const ExitButtonID As Integer = 114

        Private ReadOnly m_Buttons As New ToolbarButtonStates
        Private ReadOnly m_Text As New TextBox
        Private ReadOnly m_Exit As New Button
        Private m_FileName As String

        Public Event ButtonPress(sender As Object, e As ButtonPressEventArgs)

        Public Class ButtonPressEventArgs
            Inherits EventArgs
            Public Property ButtonID As Integer
        End Class

        Public Sub New(Container As IContainer)
            Container.Add(Me)
            m_Text.Multiline = True
            m_Text.ReadOnly = True
            m_Text.ScrollBars = ScrollBars.Both
            m_Text.Dock = DockStyle.Fill
            m_Exit.Text = "Beenden"
            m_Exit.Dock = DockStyle.Top
            AddHandler m_Exit.Click, Sub() RaiseEvent ButtonPress(Me, New ButtonPressEventArgs With {.ButtonID = ExitButtonID})
            Controls.Add(m_Text)
            Controls.Add(m_Exit)
        End Sub

        Public Property AllowRbuttonUsage As Boolean
        Public Property CurrentPage As Integer
        Public Property ForceReadOnly As Boolean
        Public Property SlideshowMode As Boolean

        Public ReadOnly Property ToolbarButtons As ToolbarButtonStates
            Get
                Return m_Buttons
            End Get
        End Property

        Public Property FileName As String
            Get
                Return m_FileName
            End Get
            Set(value As String)
                m_FileName = value
                m_Text.Text = File.ReadAllText(value)
            End Set
        End Property
    End Class

    Public Class ToolbarButtonStates
        Public Property [Exit] As LlButtonState
        Public Property GotoFirst As LlButtonState
        Public Property GotoLast As LlButtonState
        Public Property GotoNext As LlButtonState
        Public Property GotoPrev As LlButtonState
        Public Property NextFile As LlButtonState
        Public Property PageRange As LlButtonState
        Public Property PreviousFile As LlButtonState
        Public Property PrintAllPages As LlButtonState
        Public Property PrintCurrentPage As LlButtonState
        Public Property PrintToFax As LlButtonState
        Public Property SaveAs As LlButtonState
        Public Property SearchNext As LlButtonState
        Public Property SearchOptions As LlButtonState
        Public Property SearchStart As LlButtonState
        Public Property SearchText As LlButtonState
        Public Property SendTo As LlButtonState
        Public Property SlideshowMode As LlButtonState
        Public Property ZoomCombo As LlButtonState
        Public Property ZoomReset As LlButtonState
        Public Property ZoomRevert As LlButtonState
        Public Property ZoomTimes2 As LlButtonState
    End Class

End Namespace

Namespace combit.ListLabel18.DataProviders

    ''' <summary>Hands an object list to the engine: its rows are the list's items.</summary>
    Public Class ObjectDataProvider
        Private ReadOnly m_Quelle As Object

        Public Sub New(Source As Object)
            m_Quelle = Source
        End Sub

        Friend ReadOnly Property Rows As IEnumerable
            Get
                If TypeOf m_Quelle Is IListSource Then Return CType(m_Quelle, IListSource).GetList()
                Return TryCast(m_Quelle, IEnumerable)
            End Get
        End Property
    End Class

End Namespace

Namespace combit.ListLabel18.Dom

    ''' <summary>The object model of a list project file.</summary>
    Public Class ProjectList
        Private ReadOnly m_Regions As New List(Of Region)
        Private ReadOnly m_Objects As New List(Of ObjectBase)

        Public Sub New(LL As ListLabel)
        End Sub

        ''' <summary>Reads a project; the engine's format can't be read here, so it stays one empty page.</summary>
        Public Sub Open(Stream As Stream)
            m_Regions.Clear()
            m_Objects.Clear()
            m_Regions.Add(New Region)
        End Sub

        Public Sub Close()
            m_Regions.Clear()
            m_Objects.Clear()
        End Sub

        Public ReadOnly Property Regions As List(Of Region)
            Get
                Return m_Regions
            End Get
        End Property

        Public ReadOnly Property Objects As List(Of ObjectBase)
            Get
                Return m_Objects
            End Get
        End Property
    End Class

    ' Lengths are formula strings in thousandths of a millimetre, as the project file holds them.
    Public Class Region
        Public ReadOnly Property Paper As New PropertyPaper
    End Class

    Public Class PropertyPaper
        Public ReadOnly Property PrintableArea As New PropertyArea
    End Class

    Public Class PropertyArea
        Public ReadOnly Property Offset As New PropertySize
        Public ReadOnly Property Extent As New PropertySize
    End Class

    Public Class PropertySize
        Public Property Horizontal As String = "0"
        Public Property Vertical As String = "0"
    End Class

    Public Class ObjectBase
    End Class

    Public Class ObjectReportContainer
        Inherits ObjectBase
        Public ReadOnly Property SubItems As New List(Of SubItemBase)
    End Class

    Public Class SubItemBase
    End Class

    Public Class SubItemTableBase
        Inherits SubItemBase
        Public ReadOnly Property DefaultFrame As New PropertyFrame
    End Class

    Public Class SubItemTable
        Inherits SubItemTableBase
        Public Property TableId As String = ""
        Public ReadOnly Property SubItems As New List(Of SubItemBase)
        Public ReadOnly Property Lines As New TableLines
    End Class

    Public Class PropertyFrame
        Public ReadOnly Property Top As New PropertyFrameLine
        Public ReadOnly Property Bottom As New PropertyFrameLine
    End Class

    Public Class PropertyFrameLine
        Public Property Space As String = "0"
    End Class

    Public Class TableLines
        Public ReadOnly Property Data As New List(Of TableLineBase)
        Public ReadOnly Property GroupHeader As New List(Of TableLineGroupHeader)
    End Class

    Public Class TableLineBase
        Public ReadOnly Property Fields As New List(Of TableFieldBase)
        Public ReadOnly Property ReservedSpace As New PropertyReservedSpace
    End Class

    Public Class TableLineGroupHeader
        Inherits TableLineBase
    End Class

    Public Class PropertyReservedSpace
        Public Property Top As String = "0"
        Public Property Bottom As String = "0"
    End Class

    Public Class TableFieldBase
        Public Property Width As String = "0"
    End Class

    Public Class TableFieldText
        Inherits TableFieldBase
        Public Property Contents As String = ""
        Public ReadOnly Property Font As New PropertyFont
    End Class

    Public Class PropertyFont
        Public Property FaceName As String = ""
        Public Property Size As String = "0"
        Public Property Bold As String = "False"
    End Class

End Namespace
