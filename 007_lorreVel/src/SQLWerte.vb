''' <summary>
''' Shared, process-wide state filled by the loaders: the exCfg fields come from the exe.config, the
''' ini fields from Braverio.ini, and usrCanWrite and usrCanRead hold folder-check result strings.
''' Every member is Shared, so each one holds a single value per process.
''' </summary>
Public Class SQLWerte
    Public Shared locMacIsWwServer As Boolean = False
    Public Shared exCfgExt As Boolean = False
    Public Shared exCfgSqlInstServername As String = ""
    Public Shared exCfgSqlInstAnmeldename As String = ""
    Public Shared exCfgSqlInstKennwort As String = ""
    Public Shared exCfgSqlInstDataPath As String = ""
    Public Shared sqlInstBackupPath As String = ""

    Public Shared iniExt As Boolean = False
    Public Shared iniWrtbl As Boolean = False
    Public Shared iniKD As String = ""
    Public Shared iniLcKey As String = ""
    Public Shared iniLcKeyCrp As String = ""
    Public Shared iniLcKeyKD As String = ""
    Public Shared iniLcKeyAmt As Short = 0
    Public Shared iniLcKeyVer As String = ""
    Public Shared iniPath As String = ""

    Public Shared usrCanWrite As String = ""
    Public Shared usrCanRead As String = ""

    Public Shared bInUpdate As Boolean = False
End Class
