''' <summary>
''' Program-wide state of DatabaseUpdater that the other pieces read and set: today's appointments,
''' the ids shown read-only, the tree-node colours for rights, help and path flags, the customer types
''' and the appointment sources.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>Today's appointments per category (main window's day view).</summary>
    Public TagesTermine As New clsTagTermine

    ''' <summary>Ids of the rows the overview shows read-only.</summary>
    Public ReadOnlyIds As New List(Of Integer)

    ''' <summary>Database files are kept unencrypted (clsVerschl does nothing then).</summary>
    Public IsUnencrypted As Boolean

    ''' <summary>Set while loading help when the help file or a help image was not usable.</summary>
    Public HelpFileMissing As Boolean
    Public HelpImageFormatInvalid As Boolean

    ''' <summary>Fore colours of organisation-tree nodes: no access, read only, right inherited.</summary>
    Public LockedNodeColor As Color = Color.Gray
    Public ReadOnlyNodeColor As Color = Color.Blue
    Public InheritedNodeColor As Color = Color.DarkGreen

    ''' <summary>Customer types read from the customer table.</summary>
    Public vllCustomerTypes As New List(Of String)

    ''' <summary>Databases the signed-in SQL user was granted.</summary>
    Public GrantedDatabases As New List(Of String)

    ''' <summary>Data, document and import/export paths are fixed (not chosen per user).</summary>
    Public FixedDataPath As Boolean
    Public FixedDocPath As Boolean
    Public FixedImpExPath As Boolean

    ''' <summary>File names (under the program folder) of the transfer and the empty database templates.</summary>
    Public TransferTemplate As String = ""
    Public DatabaseTemplate As String = ""

    ''' <summary>The AMS logo file: its full path and its name.</summary>
    Public AmsLogoPath As String = ""
    Public AmsLogoFile As String = ""

    ''' <summary>Where the appointments of equipment and of PPE come from (inspection records or the items).</summary>
    Public CaseModeAm As String = ""
    Public CaseModePsa As String = ""

    ''' <summary>The record windows show their record navigator (jvCboNavII) instead of the title.</summary>
    Public ShowNavigation As Boolean

    ''' <summary>Ids of the records a copy took (source) and made (target).</summary>
    Public CopiedSourceIds As New List(Of Integer)
    Public CopiedTargetIds As New List(Of Integer)

    ''' <summary>
    ''' Takes tabs, apostrophes and semicolons out of a text field as it is typed: the data
    ''' exchange files refuse rows with them (ModGlobal.TesteReihenaufSemikolonoderTab). The caret
    ''' stays where it was.
    ''' </summary>
    Public Sub ValidateField(ByVal feld As TextBoxBase)
        If feld Is Nothing Then Exit Sub
        Dim alt As String = feld.Text
        Dim neu As String = alt.Replace(vbTab, "").Replace("'", "").Replace(";", "")
        If neu = alt Then Exit Sub
        Dim pos As Integer = Math.Max(0, feld.SelectionStart - (alt.Length - neu.Length))
        feld.Text = neu
        feld.SelectionStart = Math.Min(pos, neu.Length)
    End Sub

    ''' <summary>Server name and database path the debug start writes into the settings (DatabaseUpdater.SqlServerSetup).</summary>
    Public strHlpSqlServerName As String = ""
    Public strHlpSQLDBPfad As String = ""

    ''' <summary>Prefix and suffix around the client name that make a yearly company database's name.</summary>
    Public Class clsProjektDb
        Public prAnwenderDBPrefix As String = ""
        Public prAnwenderDBPostfix As String = ""
    End Class
    Public projektdb As New clsProjektDb

End Module
