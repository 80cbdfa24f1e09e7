''' <summary>
''' The names frmSigeDirFldRegel uses and declares nowhere: the columns of the rule table (as its
''' own SQL names them), the database-type text, the prefix of outdated rules and the texts of its
''' messages and error log entries.
''' </summary>
Partial Class frmSigeDirFldRegel

    ''' <summary>The id column of the rule table (GmWW_Regelwerk.GmWW_RgwID in the SQL here).</summary>
    Private Const cmcRgwID As String = "GmWW_RgwID"
    ''' <summary>The name column of the rule table (GmWW_Regelwerk.Name in the SQL here).</summary>
    Private Const cmcName As String = "Name"
    ''' <summary>The automatic designation column, whose key number orders the Baustein list.</summary>
    Private Const cmcAutoBez As String = "AutoBez"
    ''' <summary>The column of the link row that takes KoID.</summary>
    Private Const cmcVbhID As String = "VbhID"
    ''' <summary>FDB.DBType.ToString.ToUpper of a SQL Server database (DatenbankTyp.SQLServer).</summary>
    Private Const cs_mssql As String = "SQLSERVER"
    ''' <summary>Put before the text of a rule that HoleRgwTextStatusTyp reports as outdated.</summary>
    Private Const clers As String = "(ersetzt) "
    ''' <summary>The resource name of the close button's image (My.Resources.vuq), its Tag for getBtnPic.</summary>
    Private Const strDelBitmap As String = "vuq"
    ''' <summary>Caption of the dialog's notices.</summary>
    Private Const strHinw As String = "Hinweis"
    ''' <summary>Logged with the dialog's errors.</summary>
    Private Const strFromClass As String = "frmSigeDirFldRegel"
    ''' <summary>The answer the close button gives (DialogResult.Cancel).</summary>
    Private mintAnswer As DialogResult

End Class
