' Stand-in for Word automation (namespace Microsoft.Office.Interop.Word): the members 002_Wegweiser's
' frmWwDebug calls when it cleans a document (revision tracking, built-in properties) and the
' _Document/_Application views it closes and quits through. They only hold what is set on them.
Namespace Microsoft.Office.Interop.Word

    Public Interface _Document
        Sub Close(Optional ByVal SaveChanges As Object = Nothing)
    End Interface

    Public Interface _Application
        Sub Quit(Optional ByVal SaveChanges As Object = Nothing)
    End Interface

    Partial Public Class Document
        Implements _Document

        Public Property TrackRevisions As Boolean
        Public ReadOnly Property Revisions As New Revisions

        Private ReadOnly _builtInProperties As New Dictionary(Of String, DocumentProperty)

        ''' <summary>A built-in property by name or number; the first read creates it empty.</summary>
        Public ReadOnly Property BuiltInDocumentProperties(ByVal index As Object) As DocumentProperty
            Get
                Dim key As String = CStr(index)
                If Not _builtInProperties.ContainsKey(key) Then _builtInProperties(key) = New DocumentProperty
                Return _builtInProperties(key)
            End Get
        End Property

        Private Sub CloseDocument(Optional ByVal SaveChanges As Object = Nothing) Implements _Document.Close
            Close(SaveChanges)
        End Sub
    End Class

    Partial Public Class Application
        Implements _Application

        Private Sub QuitApplication(Optional ByVal SaveChanges As Object = Nothing) Implements _Application.Quit
            Quit(SaveChanges)
        End Sub
    End Class

    Public Class Revisions
        Private _count As Integer

        Public ReadOnly Property Count As Integer
            Get
                Return _count
            End Get
        End Property

        ''' <summary>Accepting all revisions leaves none.</summary>
        Public Sub AcceptAll()
            _count = 0
        End Sub
    End Class

    Public Class DocumentProperty
        Public Property Value As Object
    End Class

End Namespace

' Stand-in for Word automation (namespace Microsoft.Office.Interop.Word): the document variables
' 002_Wegweiser's clsFormularausgabe writes the chosen contact, site/object and recipient into.
' They only hold what is set on them.
Namespace Microsoft.Office.Interop.Word

    Partial Public Class Document
        Public ReadOnly Property Variables As New Variables
    End Class

    Public Class Variables
        Private ReadOnly _Liste As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The variable of that name; like Word, reading a missing one fails.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Variable
            Get
                Return _Liste(CStr(Index))
            End Get
        End Property

        Public Function Add(ByVal Name As String, Optional ByVal Value As Object = Nothing) As Variable
            Dim v As New Variable With {.Name = Name, .Value = If(Value Is Nothing, "", CStr(Value))}
            _Liste.Add(Name, v)
            Return v
        End Function
    End Class

    Public Class Variable
        Public Property Name As String
        Public Property Value As String
    End Class

End Namespace
