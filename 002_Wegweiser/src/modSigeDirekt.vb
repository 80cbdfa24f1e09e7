''' <summary>
''' The texts and the header query of SiGePlan direct (frmSigeDirektstart and its views).
''' </summary>
Module modSigeDirekt

    ''' <summary>Logged with the errors of SiGePlan direct.</summary>
    Public Const txtFehlerMeldung As String = "SiGePlan direkt"

    ''' <summary>
    ''' The header record of a direct plan (table SigeAuf_, key SD_ID, as the record lock names
    ''' them); the caller appends the id.
    ''' </summary>
    Public Const strSQlDirKopf As String = "SELECT * FROM SigeAuf_ WHERE SD_ID = "

    ''' <summary>Tag of the documents button's image (My.Resources.vts), which getBtnPic swaps on hover.</summary>
    Public Const txtDok As String = "vts"
    ''' <summary>Tag of the close button's image (My.Resources.vuq).</summary>
    Public Const txtBeg As String = "vuq"

    ''' <summary>Asked before documents are attached to a record that does not exist yet.</summary>
    Public Const strDirektstartUeber As String = "Die Aufnahme ist noch nicht gespeichert. Jetzt anlegen, um Dokumente zuzuordnen?"
    ''' <summary>Caption of the notices.</summary>
    Public Const txtHinweis As String = "Hinweis"
    ''' <summary>The wish passed to the access check: with read-only rights the window stays open.</summary>
    Public Const blattErstellen As String = "blattErstellen"
    ''' <summary>Caption of the inspection view in SiGePlan direct.</summary>
    Public Const strBegehungUebersicht As String = "Begehungen"
    ''' <summary>Appended to a window's name in the debug entry count when it is called up.</summary>
    Public Const cFensterAufruf As String = " Aufruf"
    ''' <summary>The documents dialog's call text is cSigeDirektText, the record's name and cSigeDirekttext2.</summary>
    Public Const cSigeDirektText As String = "SiGePlan direkt: "
    Public Const cSigeDirekttext2 As String = ""

End Module
