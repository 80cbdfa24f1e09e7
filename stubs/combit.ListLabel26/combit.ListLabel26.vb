' Stand-in for combit List & Label 26 (namespaces combit.ListLabel26 and combit.Reporting), which can't be had here.
' A plain stand-in for the report engine: it keeps the variables, the data source, the project file and the
' options it is given, and Design and Print ask for the print options as the engine does, but there is no
' designer and no renderer, so no page is drawn and nothing is printed or exported.
Namespace combit.Reporting

    Public Class ListLabel
        Implements IDisposable

        Private ReadOnly _variables As New VariableCollection
        Private ReadOnly _exportOptions As New ExportOptionCollection
        Private ReadOnly _core As New LlCore

        ''' <summary>Raised before printing, so the caller can set the print and export options.</summary>
        Public Event DefinePrintOptions As EventHandler
        ''' <summary>Raised for each page the engine draws.</summary>
        Public Event DrawPage As EventHandler(Of DrawPageEventArgs)

        Public Property LicensingInfo As String = ""
        Public Property DataSource As Object
        Public Property AutoProjectFile As String = ""
        Public Property AutoShowSelectFile As Boolean = True
        Public Property AutoShowPrintOptions As Boolean = True

        Public ReadOnly Property Variables As VariableCollection
            Get
                Return _variables
            End Get
        End Property

        Public ReadOnly Property ExportOptions As ExportOptionCollection
            Get
                Return _exportOptions
            End Get
        End Property

        Public ReadOnly Property Core As LlCore
            Get
                Return _core
            End Get
        End Property

        ''' <summary>Opens the designer. Here only the print options are asked for.</summary>
        Public Sub Design()
            RaiseEvent DefinePrintOptions(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Prints the project. Here only the print options are asked for; no page is drawn.</summary>
        Public Sub Print()
            RaiseEvent DefinePrintOptions(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnDrawPage(ByVal e As DrawPageEventArgs)
            RaiseEvent DrawPage(Me, e)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _variables.Clear()
            _exportOptions.Clear()
        End Sub
    End Class

    ''' <summary>The report variables by name. Reading an unknown name gives Nothing.</summary>
    Public Class VariableCollection
        Private ReadOnly _values As New Dictionary(Of String, Object)

        Public Sub Add(ByVal name As String, ByVal value As Object)
            _values(name) = value
        End Sub

        Default Public Property Item(ByVal name As String) As Object
            Get
                Dim value As Object = Nothing
                _values.TryGetValue(name, value)
                Return value
            End Get
            Set(ByVal value As Object)
                _values(name) = value
            End Set
        End Property

        Public Sub Clear()
            _values.Clear()
        End Sub
    End Class

    Public Class ExportOptionCollection
        Private ReadOnly _values As New Dictionary(Of LlExportOption, String)

        Public Sub Add(ByVal opt As LlExportOption, ByVal value As String)
            _values(opt) = value
        End Sub

        Public Sub Clear()
            _values.Clear()
        End Sub
    End Class

    ''' <summary>The engine's option calls. The string options are kept; numeric print options read 0.</summary>
    Public Class LlCore
        Private ReadOnly _options As New Dictionary(Of LlOptionString, String)
        Private ReadOnly _printOptions As New Dictionary(Of LlPrintOptionString, String)

        Public Sub LlSetOptionString(ByVal opt As LlOptionString, ByVal value As String)
            _options(opt) = value
        End Sub

        Public Sub LlPrintSetOptionString(ByVal opt As LlPrintOptionString, ByVal value As String)
            _printOptions(opt) = value
        End Sub

        Public Function LlPrintGetOption(ByVal opt As LlPrintOption) As Integer
            Return 0
        End Function
    End Class

    Public Class DrawPageEventArgs
        Inherits EventArgs
    End Class

    Public Enum LlExportOption
        None = 0
    End Enum

    Public Enum LlOptionString
        None = 0
    End Enum

    Public Enum LlPrintOptionString
        None = 0
    End Enum

    Public Enum LlPrintOption
        None = 0
    End Enum

End Namespace
