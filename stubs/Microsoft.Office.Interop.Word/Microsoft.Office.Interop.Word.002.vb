' Stand-in for Word automation (namespace Microsoft.Office.Interop.Word), which can't be had here:
' the document objects the program's form output, mail merge and print code use. There is no Word
' behind it, so opening or adding a document ends with the host's "not available" error; the objects
' below only carry the members the callers name.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    Public Enum WdProtectionType
        wdNoProtection = -1
        wdAllowOnlyRevisions = 0
        wdAllowOnlyComments = 1
        wdAllowOnlyFormFields = 2
        wdAllowOnlyReading = 3
    End Enum
    Public Enum WdHeaderFooterIndex
        wdHeaderFooterPrimary = 1
        wdHeaderFooterFirstPage = 2
        wdHeaderFooterEvenPages = 3
    End Enum
    Public Enum WdViewType
        wdNormalView = 1
        wdPrintView = 3
    End Enum
    Public Enum WdWindowState
        wdWindowStateNormal = 0
        wdWindowStateMaximize = 1
        wdWindowStateMinimize = 2
    End Enum
    Public Enum WdMailMergeMainDocType
        wdFormLetters = 0
        wdEMail = 4
    End Enum
    Public Enum WdMailMergeDestination
        wdSendToNewDocument = 0
        wdSendToPrinter = 1
        wdSendToEmail = 2
    End Enum
    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
        wdSaveChanges = -1
        wdPromptToSaveChanges = -2
    End Enum

    <ProgId("Word.Application")>
    Partial Public Class Application
        Public ReadOnly Property Documents As New Documents
        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Documents.Active
            End Get
        End Property
        Public ReadOnly Property NormalTemplate As New Template
        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateNormal
        Public Property DisplayAlerts As Object
        Public ReadOnly Property Selection As Object
            Get
                Return Nothing
            End Get
        End Property
        Public Sub Activate()
        End Sub
        Public Sub PrintOut(Optional Background As Object = Nothing)
        End Sub
    End Class

    Public Class Template
        Public Property Saved As Boolean
    End Class

    ''' <summary>The open documents; with no Word here none can be opened or added.</summary>
    Public Class Documents
        Implements IEnumerable
        Private ReadOnly _open As New List(Of Document)
        Friend ReadOnly Property Active As Document
            Get
                Return If(_open.Count = 0, Nothing, _open(_open.Count - 1))
            End Get
        End Property
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Document
            Throw New COMException("Word ist auf diesem Rechner nicht verfügbar: " & CStr(FileName))
        End Function
        Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing) As Document
            Throw New COMException("Word ist auf diesem Rechner nicht verfügbar.")
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return _open.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _open.GetEnumerator()
        End Function
    End Class

    Public Class _Document
        Public Property ProtectionType As WdProtectionType = WdProtectionType.wdNoProtection
        Public ReadOnly Property MailMerge As New MailMerge
        Public Property Saved As Boolean
        Public Property ActiveWindow As Object
        Public Property Fields As Object
        Public Property Parent As Object
        Public Property Sections As Object
        Public Property Shapes As Object
        Public Property InlineShapes As Object
        Public Property Tables As Object
        Public Property Bookmarks As Object
        Public Property FormFields As Object
        Public Property Content As Object
        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Object
            Return Content
        End Function
        Public Sub Protect(Type As WdProtectionType, Optional NoReset As Object = Nothing, Optional Password As Object = Nothing)
            ProtectionType = Type
        End Sub
        Public Sub Unprotect(Optional Password As Object = Nothing)
            ProtectionType = WdProtectionType.wdNoProtection
        End Sub
        Public Sub SaveAs(Optional FileName As Object = Nothing, Optional FileFormat As Object = Nothing)
            Saved = True
        End Sub
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional OriginalFormat As Object = Nothing, Optional RouteDocument As Object = Nothing)
        End Sub
        Public Sub Activate()
        End Sub
        Public Sub PrintOut(Optional Background As Object = Nothing)
        End Sub
    End Class

    Public Class Document
        Inherits _Document
    End Class

    Public Class MailMerge
        Public Property MainDocumentType As WdMailMergeMainDocType
        Public Property Destination As WdMailMergeDestination
        Public Property MailAddressFieldName As String = ""
        Public Property MailSubject As String = ""
        Public Property MailAsAttachment As Boolean
        Public Property SuppressBlankLines As Boolean
        Public Property DataSourceName As String = ""
        Public Sub OpenDataSource(Name As String, Optional Format As Object = Nothing, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional LinkToSource As Object = Nothing, Optional AddToRecentFiles As Object = Nothing, Optional PasswordDocument As Object = Nothing, Optional PasswordTemplate As Object = Nothing, Optional Revert As Object = Nothing, Optional WritePasswordDocument As Object = Nothing, Optional WritePasswordTemplate As Object = Nothing, Optional Connection As Object = Nothing, Optional SQLStatement As Object = Nothing, Optional SQLStatement1 As Object = Nothing, Optional OpenExclusive As Object = Nothing, Optional SubType As Object = Nothing)
            DataSourceName = Name
        End Sub
        Public Sub Execute(Optional Pause As Object = Nothing)
        End Sub
    End Class

    Public Class Paragraph
        Public Property Range As Object
    End Class

    Public Class Shape
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property LockAspectRatio As Object
        Public Property WrapFormat As Object
        Public Property RelativeHorizontalPosition As Object
        Public Property RelativeVerticalPosition As Object
        Public Property Parent As Object
    End Class

End Namespace
