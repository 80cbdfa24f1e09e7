' Stand-in for combit List & Label 16 (namespace combit.ListLabel16), which can't be had here.
' A plain stand-in: only the members the parts call. It is no report renderer and no designer:
' Print checks the project file, hands the page variables over once (AutoDefineNewPage) and
' produces no pages; Design opens nothing. MailJob has no mail transport on this host.

Imports System.Data

Namespace combit.ListLabel16

    Public Enum LlProject
        List
    End Enum

    Public Enum LlPrintMode
        Normal
        Preview
        Export
    End Enum

    <Flags>
    Public Enum LlDebug
        Enabled = 1
    End Enum

    Public Enum LlAutoMasterMode
        None
    End Enum

    Public Enum LlBoxType
        None
    End Enum

    Public Enum LlExportOption
        None
    End Enum

    Public Enum LlTableColoring
        None
    End Enum

    Public Enum LlTableLineType
        None
    End Enum

    Public Class ListLabel

        Private ReadOnly _Variables As New Variables
        Private ReadOnly _ExportOptions As New ExportOptions
        Private _DataSource As Object
        Private _DataMember As String = ""

        Public Event AutoDefineNewPage(sender As Object, e As AutoDefineNewPageEventArgs)
        Public Event DrawTableField(sender As Object, e As DrawTableFieldEventArgs)
        Public Event DrawTableLine(sender As Object, e As DrawTableLineEventArgs)

        Public Property Debug As LlDebug
        Public Property AutoMasterMode As LlAutoMasterMode
        Public Property AutoBoxType As LlBoxType
        Public Property AutoShowPrintOptions As Boolean
        Public Property AddVarsToFields As Boolean
        Public Property TableColoring As LlTableColoring

        ''' <summary>The variables handed to the report, by name.</summary>
        Public ReadOnly Property Variables As Variables
            Get
                Return _Variables
            End Get
        End Property

        Public ReadOnly Property ExportOptions As ExportOptions
            Get
                Return _ExportOptions
            End Get
        End Property

        Public Sub SetDataBinding(DataSource As Object, Optional DataMember As String = "")
            If DataSource Is Nothing Then Throw New ArgumentNullException(NameOf(DataSource))
            _DataSource = DataSource
            _DataMember = DataMember
        End Sub

        ''' <summary>Prints the project file with the bound data; here: the page variables are defined, no page is rendered.</summary>
        Public Sub Print(Project As LlProject, ProjectFile As String, ShowFileSelect As Boolean, PrintMode As LlPrintMode)
            If _DataSource Is Nothing Then Throw New InvalidOperationException("No data is bound.")
            If Not IO.File.Exists(ProjectFile) Then Throw New IO.FileNotFoundException("The project file does not exist.", ProjectFile)
            _Variables.Leeren()
            RaiseEvent AutoDefineNewPage(Me, New AutoDefineNewPageEventArgs)
        End Sub

        ''' <summary>Opens the designer for the project file; there is no designer here.</summary>
        Public Sub Design(Title As String, Project As LlProject, ProjectFile As String, ShowFileSelect As Boolean)
            If _DataSource Is Nothing Then Throw New InvalidOperationException("No data is bound.")
        End Sub
    End Class

    Public Class Variables
        Private ReadOnly _Werte As New Dictionary(Of String, Object)

        Public Sub Add(Name As String, Value As Object)
            _Werte(Name) = Value
        End Sub

        Friend Sub Leeren()
            _Werte.Clear()
        End Sub
    End Class

    Public Class ExportOptions
        Private ReadOnly _Werte As New Dictionary(Of LlExportOption, String)

        Default Public Property Item(Option_ As LlExportOption) As String
            Get
                Dim Wert As String = Nothing
                Return If(_Werte.TryGetValue(Option_, Wert), Wert, "")
            End Get
            Set(value As String)
                _Werte(Option_) = value
            End Set
        End Property
    End Class

    Public Class AutoDefineNewPageEventArgs
        Inherits EventArgs
    End Class

    Public Class DrawTableFieldEventArgs
        Inherits EventArgs
        Public Property Graphics As Graphics
        Public Property ClipRectangle As Rectangle
        Public Property FieldIndex As Integer
        Public Property LineType As LlTableLineType
        Public Property LineDefinition As Integer
    End Class

    Public Class DrawTableLineEventArgs
        Inherits EventArgs
        Public Property LineType As LlTableLineType
        Public Property LineIndex As Integer
    End Class

    ''' <summary>Raised when the user cancels a print or mail dialog.</summary>
    Public Class LL_User_Aborted_Exception
        Inherits Exception
    End Class

    Public Class MailJob

        Private ReadOnly _AttachmentList As New List(Of String)

        Public Property [To] As String = ""
        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property ShowDialog As Boolean

        Public ReadOnly Property AttachmentList As List(Of String)
            Get
                Return _AttachmentList
            End Get
        End Property

        ''' <summary>Sends the mail; there is no mail transport on this host.</summary>
        Public Sub Send()
            If [To] = "" Then Throw New InvalidOperationException("The mail has no recipient.")
            For Each Anhang As String In _AttachmentList
                If Not IO.File.Exists(Anhang) Then Throw New IO.FileNotFoundException("The attachment does not exist.", Anhang)
            Next
            Throw New InvalidOperationException("There is no mail transport on this host; the mail to " & [To] & " was not sent.")
        End Sub
    End Class

End Namespace
