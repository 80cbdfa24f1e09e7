''' <summary>
''' Texts frmNachunternehmer uses for its messages and button captions.
''' </summary>
Partial Public Class frmNachunternehmer

    ''' <summary>Context the error log gets for this window.</summary>
    Private Const sMsgBox As String = "frmNachunternehmer"
    ''' <summary>Title of the window's questions.</summary>
    Private Const csCancel As String = "Nachunternehmer"
    ''' <summary>Question before unsaved changes are lost.</summary>
    Private Const csYesNoDiscard As String = "Die Änderungen wurden noch nicht gespeichert. Jetzt speichern?"
    ''' <summary>Break between a button's caption and its shortcut.</summary>
    Private Shared ReadOnly gsG As String = vbCrLf

End Class
