Imports System.Security.Principal
Imports lorreVel

''' <summary>
''' ModGlobal's connections and lists that its other pieces set and read, and the licence checks
''' the start calls (ModGlobal.initSql, DatabaseUpdater.RunStartupValidation). The checks stay in
''' force: they pass only on a consistent key, customer number and machine.
''' </summary>
Partial Module ModGlobal

    Public OLEDatenbank As DatenbankVerbindung
    Public SQLDatenbank As DatenbankVerbindung
    Public DATBAUNEU As DatenbankVerbindung
    Public DATBAUOLENEU As DatenbankVerbindung
    Public DATBAUSQLNEU As DatenbankVerbindung
    ''' <summary>The rights database (wwRechte) on the SQL server.</summary>
    Public dbVbRights As DatenbankVerbindung
    ''' <summary>The project file last opened.</summary>
    Public globLastWad As String = ""
    ''' <summary>The databases last opened, newest first.</summary>
    Public gLetzteDatenbanken As New ArrayList
    ''' <summary>A program administrator is signed in.</summary>
    Public gWwAdmIsLogged As Boolean
    ''' <summary>Windows every user may open, whatever the rights.</summary>
    Public LiFormsimmererlaubt As New List(Of String)
    ''' <summary>The overview the older command layer (modCommands) opened last.</summary>
    Public OverviewType As AppGlobals.SelectedTabNames

    ''' <summary>
    ''' Puts a window at the position stored for it in the settings (setting named like the window,
    ''' or frmName), kept on the screens. False when windows are to be centred on their parent, no
    ''' position is stored, or it can't be applied; the caller then centres the window.
    ''' </summary>
    Public Function pfcCenterFrm(ByVal frm As Form, Optional ByVal frmName As String = "") As Boolean
        Try
            If frmName = "" Then frmName = frm.Name
            If lorreVel.modShared.getGlobCenterParent() Then Return False
            If My.Settings.Properties(frmName) Is Nothing Then Return False
            Dim obj As Object = My.Settings(frmName)
            If Not TypeOf obj Is Point Then Return False
            Dim settpos As Point = CType(obj, Point)
            If settpos.X = 0 Then Return False
            Gefährdungsbeurteilungen.GefGlobales.psbGetDialogSettings(frm, settpos)
            frm.Location = settpos
            Return True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A window's F1 picture: the notice that the help is on its way (frmF1Hinweis), unless its
    ''' "don't show again" box was ticked (gDontShowF1Hint), then the window's page of the help.
    ''' </summary>
    Public Sub ShowF1Info(ByVal formName As String)
        If Not My.Settings.gDontShowF1Hint Then
            Using hinweis As New frmF1Hinweis
                hinweis.ShowDialog()
            End Using
        End If
        lorreVel.Hilfe.pdfNamedDest(formName)
    End Sub

    Partial Public Class clsLicense

        ''' <summary>The customer number is set and agrees with the licence ini.</summary>
        Public Shared Function checkCstKeyExt() As Boolean
            Dim cst As String = getCstKey()
            If cst = "" Then Return False
            Return SQLWerte.iniKD = "" OrElse SQLWerte.iniKD = cst
        End Function

        ''' <summary>The licence key of the ini is set, decodes and covers the licences in use.</summary>
        Public Shared Function checkLicKey() As Boolean
            Dim key As String = getLicKey()
            If key = "" Then Return False
            If DeCode(key) = "" Then Return False
            Return licKeyCompareAmount(key, True)
        End Function

        ''' <summary>The key stored for the current user agrees with the licence ini.</summary>
        Public Shared Function checkLicKeyExt() As Boolean
            Dim key As String = getLicKeyCuReg()
            If key = "" Then Return False
            Return CmprLicKeyToIni(key)
        End Function

        ''' <summary>
        ''' Marks whether this machine is the SQL server of the installation (its host name is the
        ''' server's); returns that.
        ''' </summary>
        Public Shared Function getLocMacType() As Boolean
            Dim server As String = SQLWerte.exCfgSqlInstServername
            If server.Contains("\") Then server = server.Substring(0, server.IndexOf("\"c))
            SQLWerte.locMacIsWwServer = server <> "" AndAlso (String.Equals(server, Environment.MachineName, StringComparison.OrdinalIgnoreCase) OrElse server = "." OrElse String.Equals(server, "localhost", StringComparison.OrdinalIgnoreCase))
            Return SQLWerte.locMacIsWwServer
        End Function

        Public Shared Sub setLocMacType()
            getLocMacType()
        End Sub

        ''' <summary>The Windows user is an administrator; otherwise (with bMeldung) the user is told.</summary>
        Public Shared Function checkUserIsAdmin(ByVal bMeldung As Boolean) As Boolean
            Dim isAdmin As Boolean = False
            Try
                isAdmin = New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)
            Catch ex As Exception
                isAdmin = False
            End Try
            If Not isAdmin AndAlso bMeldung Then
                MsgBox("Für diese Aktion sind Administratorrechte erforderlich.", MsgBoxStyle.Information, "Hinweis")
            End If
            Return isAdmin
        End Function

        ''' <summary>The licence data agree: the ini is there, its key and customer number check.</summary>
        Public Shared Function chkDbIntgrty() As Boolean
            If getIniPath(True) = "" Then Return False
            Return checkCstKeyExt() AndAlso checkLicKey()
        End Function

        ''' <summary>True when no licence is free (all licences of the key are in use).</summary>
        Public Shared Function chkLicSignsUsed() As Boolean
            Return getNoOfLics() <= 0
        End Function

        ''' <summary>
        ''' Checks access to a path: mode 2 also writes and deletes a test file there. Returns the
        ''' success value, else a three-character code followed by the message.
        ''' </summary>
        Public Shared Function chkPathAdmits(ByVal path As String, ByVal mode As Integer) As String
            Try
                If Not IO.Directory.Exists(path) Then Return "001" & path
                If (mode And 2) = 2 Then
                    Dim probe As String = IO.Path.Combine(path, IO.Path.GetRandomFileName())
                    IO.File.WriteAllText(probe, "")
                    IO.File.Delete(probe)
                End If
                Return ResourceStrings.LookupString(24384)
            Catch ex As Exception
                Return "002" & ex.Message
            End Try
        End Function

    End Class

End Module
