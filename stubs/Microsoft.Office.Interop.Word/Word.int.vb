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
