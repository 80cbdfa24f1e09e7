''' <summary>
''' Column names of the site table (Baustellen) that frmObjekt reads through AppGlobals.
''' </summary>
Partial Module AppGlobals

    Public Const cBaustelleId As String = "BstId"
    Public Const cBaustellenname As String = "Baustelle"
    Public Const cBstBeginn As String = "BstBeginn"
    Public Const cBstEnde As String = "BstEnde"

End Module
