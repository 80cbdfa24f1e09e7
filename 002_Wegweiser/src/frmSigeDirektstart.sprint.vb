''' <summary>
''' The texts and the SQL start of the SiGe-plan direct window (frmSigeDirektstart) that its code reads
''' from modSigeDirekt and nothing defines; written from their callers.
''' </summary>
Public Module modSigeDirekt

    ''' <summary>Header record of the direct plan (table SigeDirekt, key SD_ID); callers append the ID.</summary>
    Public Const strSQlDirKopf As String = "SigeDirekt where SD_ID = "

    ''' <summary>Access wish passed to CheckAccessAndClose for an existing plan (as the alternative plan window does).</summary>
    Public Const blattErstellen As String = "chkMandatory"

    ''' <summary>Calling place written with the error log entry.</summary>
    Public Const txtFehlerMeldung As String = "frmSigeDirektstart"

    ''' <summary>Image tags (resource names) of the documents and inspection buttons and of the close button.</summary>
    Public Const txtDok As String = "vts"
    Public Const txtBeg As String = "vuq"

    ''' <summary>Question asked when documents are wanted before the plan record exists.</summary>
    Public Const strDirektstartUeber As String = "Der SiGe-Plan muss zuerst angelegt werden. Jetzt anlegen?"

    ''' <summary>Call text of the document window: before and after the plan name.</summary>
    Public Const cSigeDirektText As String = "Sigeplan: "
    Public Const cSigeDirekttext2 As String = ""

    ''' <summary>Caption of the inspection view inside the direct window.</summary>
    Public Const strBegehungUebersicht As String = "Begehungsübersicht"

    ''' <summary>Suffix of the entry count of the inspection view opened from the direct window.</summary>
    Public Const cFensterAufruf As String = "SigeDirekt"

End Module
