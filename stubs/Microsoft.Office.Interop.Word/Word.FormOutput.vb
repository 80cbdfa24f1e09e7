' Stand-in for Word automation (namespace Microsoft.Office.Interop.Word), which can't be had here:
' what the program's form output, mail merge and print code use beside Word.DocumentModel.vb's document model.
' There is no Word behind it, so opening a document ends with the host's "not available" error,
' as adding one does; the members below only carry what the callers set.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    Public Enum WdProtectionType
        wdNoProtection = -1
        wdAllowOnlyRevisions = 0
        wdAllowOnlyComments = 1
        wdAllowOnlyFormFields = 2
        wdAllowOnlyReading = 3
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

    <ProgId("Word.Application")>
    Partial Public Class Application
        ''' <summary>No document can be open without Word, so there is none.</summary>
        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property NormalTemplate As New Template
        Public Property WindowState As WdWindowState = WdWindowState.wdWindowStateNormal
        Public Property DisplayAlerts As Object
        Public Sub Activate()
        End Sub
        Public Sub PrintOut(Optional Background As Object = Nothing)
        End Sub
    End Class

    Public Class Template
        Public Property Saved As Boolean
    End Class

    Partial Public Class Documents
        ''' <summary>Word is needed to open a document; it is not on this host.</summary>
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Document
            Throw New COMException("Microsoft Word is not available on this host: " & CStr(FileName))
        End Function
    End Class

    Partial Public Class Document
        Public Property ProtectionType As WdProtectionType = WdProtectionType.wdNoProtection
        Public ReadOnly Property MailMerge As New MailMerge
        Public Property ActiveWindow As Object
        Public Property Fields As Object
        Public Property Parent As Object
        Public Sub Protect(Type As WdProtectionType, Optional NoReset As Object = Nothing, Optional Password As Object = Nothing)
            ProtectionType = Type
        End Sub
        Public Sub Unprotect(Optional Password As Object = Nothing)
            ProtectionType = WdProtectionType.wdNoProtection
        End Sub
        Public Sub Activate()
        End Sub
        Public Sub PrintOut(Optional Background As Object = Nothing)
        End Sub
        ''' <summary>Saving with Word's save options; there is nothing to write without Word.</summary>
        Public Sub SaveAs(FileName As Object, ReadOnlyRecommended As Object, Optional EmbedTrueTypeFonts As Object = Nothing, Optional SaveNativePictureFormat As Object = Nothing, Optional SaveFormsData As Object = Nothing, Optional SaveAsAOCELetter As Object = Nothing, Optional Encoding As Object = Nothing, Optional InsertLineBreaks As Object = Nothing, Optional AllowSubstitutions As Object = Nothing, Optional LineEnding As Object = Nothing, Optional AddBiDiMarks As Object = Nothing)
            SaveAs(FileName)
        End Sub
    End Class

    Partial Public Class Section
        Private ReadOnly _Kopfzeilen As New Dictionary(Of WdHeaderFooterIndex, HeaderFooter)
        Public ReadOnly Property Headers(ByVal Index As WdHeaderFooterIndex) As HeaderFooter
            Get
                If Not _Kopfzeilen.ContainsKey(Index) Then _Kopfzeilen(Index) = New HeaderFooter(Nothing)
                Return _Kopfzeilen(Index)
            End Get
        End Property
    End Class

    Partial Public Class Cell
        Public Property Height As Single
        Public Sub [Select]()
        End Sub
    End Class

    Partial Public Class Table
        Public Sub [Select]()
        End Sub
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

End Namespace
