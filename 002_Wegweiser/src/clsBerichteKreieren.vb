''' <summary>
''' The program's report writer as its windows call it: made without arguments (report definitions
''' and documents in the user's folders) or with both folders, it designs reports from tables, a
''' grid or a data set and prints a report from a data set with its variables. The List &amp; Label
''' work is lorreVel.clsBerichteKreieren's; this class hands the windows' calls on to it, with the
''' company database and the signed-in user.
''' </summary>
Public Class clsBerichteKreieren

    Private ReadOnly _bericht As lorreVel.clsBerichteKreieren

    Public Sub New()
        Me.New(My.Settings.globUserRepDef, My.Settings.globUserDocPath)
    End Sub

    Public Sub New(ByVal RepDef As String, ByVal DocPath As String)
        _bericht = New lorreVel.clsBerichteKreieren(RepDef, DocPath)
    End Sub

    ''' <summary>Opens the designer with the tables and variable names; errors are reported under strFehlerText.</summary>
    Public Sub DesignMitTable(ByVal tabellen As List(Of DataTable), ByVal strVariablen As List(Of String), ByVal strMisc As String, ByVal strFehlerText As String)
        Try
            _bericht.DesignMitTable(tabellen, strVariablen, strMisc)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, strFehlerText)
        End Try
    End Sub

    Public Sub DesignMitGrid(ByVal grid As DataGridView, ByVal strTabName As String, ByVal strVariablen As List(Of String))
        _bericht.DesignMitGrid(grid, strTabName, strVariablen, "")
    End Sub

    Public Sub DesignMitDataset(ByVal Menge As DataSet, ByVal strVariablen As List(Of String), ByVal strMisc As String)
        _bericht.DesignMitDataset(Menge, strVariablen, strMisc)
    End Sub

    ''' <summary>
    ''' Prints report strBericht from daten with the variables of strVarWerte (portrait when bHoch);
    ''' bAms adds the AMS logo, Bild a logo of its own, strZielordner/strDateiname name the export
    ''' target (bExport), bDesign opens the designer instead. Errors are reported under strFehlerText.
    ''' </summary>
    Public Sub SchreibeBericht(ByVal daten As DataSet, ByVal strBericht As String, ByVal strVarWerte As Hashtable,
                               ByVal bHoch As Boolean, ByVal bVorschau As Boolean, ByVal bAms As Boolean,
                               ByVal strZielordner As String, ByVal strDateiname As String, ByVal bExport As Boolean,
                               ByVal Bild As Object, ByVal strVorlage As String, ByVal strFehlerText As String, ByVal bDesign As Boolean)
        Try
            Dim misc As String = If(bExport AndAlso strZielordner <> "", IO.Path.Combine(strZielordner, strDateiname), strZielordner)
            Dim logo As Byte() = TryCast(Bild, Byte())
            _bericht.SchreibeBericht(daten, If(strVorlage <> "", strVorlage, strBericht), strVarWerte, misc, strZielordner,
                                     AppGlobals.FDB, logo, bHoch, "", bAms, If(bAms, DatabaseUpdater.AmsLogoPath, ""),
                                     lorreVel.JVDB.gSQLKomplettName, 0, bDesign)
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, strFehlerText)
        End Try
    End Sub

End Class
