' Decides the application variant, registry key, database path and password, and reads or writes a
' per-machine release flag. The constructor wires one DBConnector into one ObjectStore, then Init
' derives every variant-specific value from m_flgFK and reads the release flag from the registry.
' Connect must be called afterwards to open the database, and callers check DBFileNotFound after
' it returns. FreigabeSchluessel builds the expected release value from the computer name and the
' assembly version, and FreigabeLesen and FreigabeSchreiben compare or store that value under
' HKEY_CURRENT_USER.
Option Strict On
Option Explicit On
Imports System
Imports System.IO
Imports CYRENO.DB.Connector.Classes
Public Class Attendant

    Dim m_gScale As Short
    Dim m_DBConnector As CYRENO.DB.Connector.DBConnector
    Dim m_Store As ObjectStore

    ''' <summary>
    ''' Selects between the two variants in Init; nothing in this class sets it to True.
    ''' </summary>
    Dim m_flgFK As Boolean

    Dim m_ExpectedDBVersion As String

    Public Property gscale() As Short
        Get
            gscale = m_gScale
        End Get
        Set(ByVal Value As Short)
            m_gScale = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter also pushes the path into the connector, but Connect overwrites Filename with
    ''' m_PfadDB again.
    ''' </summary>
    Public Property DBFile() As String
        Get
            DBFile = m_PfadDB
        End Get
        Set(ByVal Value As String)
            m_PfadDB = Value
            m_DBConnector.Filename = m_PfadDB
        End Set
    End Property

    ''' <summary>
    ''' Only meaningful after Connect, which sets it True and stops before connecting when the file
    ''' is absent.
    ''' </summary>
    Public ReadOnly Property DBFileNotFound() As Boolean
        Get
            DBFileNotFound = m_flgDBFileNotFound
        End Get
    End Property

    Public ReadOnly Property AppTitle() As String
        Get
            AppTitle = m_AppTitle
        End Get
    End Property

    Public Property DBConnector() As CYRENO.DB.Connector.DBConnector
        Get
            DBConnector = m_DBConnector
        End Get
        Set(ByVal Value As CYRENO.DB.Connector.DBConnector)
            m_DBConnector = Value
        End Set
    End Property

    Public Property Store() As ObjectStore
        Get
            Store = m_Store
        End Get
        Set(ByVal Value As ObjectStore)
            m_Store = Value
        End Set
    End Property

    Public ReadOnly Property Führungskräfte() As Boolean
        Get
            Führungskräfte = m_flgFK
        End Get
    End Property

    ''' <summary>
    ''' Both paths combine the user's roaming application data folder with the configured
    ''' subdirectory and are fixed when the instance is created.
    ''' </summary>
    Private m_DBNameFK As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectory & "\SGUFK.dat"
    Private m_DBNameMA As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectory & "\SGUMA.dat"

    ' Version
    Private m_DBPasswort As String
    Private m_AppTitle As String
    Private m_FusszeileBericht As String
    Private m_DateiHandbuch As String


    Private m_PfadDB As String
    Private m_flgDBFileNotFound As Boolean

    ' Registry
    Private m_RegSchluesselTELRIRIX As String
    Const cRegSchluesselSCCFK As String = "SOFTWARE\Ellanix-Verlag\SCCFK\"
    Const cRegSchluesselSCCMA As String = "SOFTWARE\Ellanix-Verlag\SCCMA\"
    Const cRegVersionTELRIRIX As String = "2.0"
    Private m_flgFreigabe As Boolean

    ' Feste Werte
    Const cAppVersion As String = "01/2015"

    Const cRegPasswort As String = "LizenzInfo"
    Const cSpeicher As Long = 438
    Const cText1 As String = "MXJ"
    Const cText2 As String = "K5E"

    Const cDBPasswortTeil1FK As String = "Frei"
    Const cDBPasswortTeil1MA As String = "Teil"
    Const cDBPasswortTeil2 As Long = 2010
    ''' <summary>
    ''' Holds the result of FreigabeLesen from Init; FreigabeSchreiben does not update it.
    ''' </summary>
    Public Property Freigabe() As Boolean
        Set(ByVal value As Boolean)

            m_flgFreigabe = value
        End Set
        Get
            Freigabe = m_flgFreigabe
        End Get
    End Property

    ''' <summary>
    ''' Depends on the current culture at call time, for example "," under a German culture and "."
    ''' under en-US.
    ''' </summary>
    Public Shared ReadOnly Property Dezimaltrennzeichen() As String
        Get
            Dim oCulture As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
            Dezimaltrennzeichen = oCulture.NumberFormat.NumberDecimalSeparator
        End Get
    End Property


    ''' <summary>
    ''' The same connector instance is shared with the store, so Connect's settings apply to the
    ''' store's later loads.
    ''' </summary>
    Public Sub New()
        Randomize(My.Computer.Clock.TickCount)
        m_flgFK = False
        m_DBConnector = New CYRENO.DB.Connector.DBConnector
        m_Store = New ObjectStore
        m_Store.DBConnector = m_DBConnector
        Init()
    End Sub
    ''' <summary>
    ''' Because the constructor clears m_flgFK first, a freshly built instance takes the second
    ''' branch and gets the second data file and registry key.
    ''' </summary>
    Private Sub Init()
        ' Version
        m_RegSchluesselTELRIRIX = ""


        If m_flgFK = True Then
            m_RegSchluesselTELRIRIX = cRegSchluesselSCCFK & cRegVersionTELRIRIX
            m_AppTitle = "SOLMEVIO Führungskräfte " & cAppVersion
            m_FusszeileBericht = "Erstellt mit der Software SOLMEVIO-Prüfungsfragen (Führungskräfte) - Stand " & cAppVersion
            m_DateiHandbuch = "SGUFK.pdf"
            m_PfadDB = m_DBNameFK

            m_DBPasswort = cDBPasswortTeil1FK & "_" & (8040).ToString & "Fest"
        Else
            m_RegSchluesselTELRIRIX = cRegSchluesselSCCMA & cRegVersionTELRIRIX
            m_AppTitle = "SOLMEVIO Mitarbeiter " & cAppVersion
            m_FusszeileBericht = "Erstellt mit der Software SOLMEVIO-Prüfungsfragen (Mitarbeiter) - Stand " & cAppVersion
            m_DateiHandbuch = "SGUMA.pdf"
            m_PfadDB = m_DBNameMA
            m_DBPasswort = cDBPasswortTeil1MA & (2680).ToString & "MADB"
        End If
        ' Must run after the registry key path is set above, since FreigabeLesen opens that key.
        m_flgFreigabe = FreigabeLesen()
    End Sub
    ''' <summary>
    ''' Callers must read DBFileNotFound afterwards, because a missing file returns silently without
    ''' an exception.
    ''' </summary>
    Public Sub Connect()
        ' Dateipfad bzw. -name auf Existenz prüfen
        If Not File.Exists(m_PfadDB) Then
            m_flgDBFileNotFound = True
            Exit Sub
        Else
            m_flgDBFileNotFound = False
        End If
        ' Datei öffnen
        m_DBConnector.Provider = CYRENO.DB.Connector.ProviderEnum.ACE
        m_DBConnector.Filename = m_PfadDB
        m_DBConnector.Password = m_DBPasswort
        m_DBConnector.Connect()

        ' Version prüfen
        Dim oDBVersionInfo As IDBVersionInfo

        oDBVersionInfo = New DBVersionInfo()
        ' Loads record 0 into a version info entity through the shared store; the loaded object is
        ' not kept or compared here.
        m_Store.LoadData(CType(oDBVersionInfo, TELRIRIXDataEntity), 0)
    End Sub
    ' Prüfung, ob Software freigeschalten ist
    Private Function FreigabeLesen() As Boolean
        ' Any failure, such as a missing key (oKey is Nothing) or a missing or non-string value,
        ' ends in the Catch, so the result stays False.
        Dim oKey As Microsoft.Win32.RegistryKey
        Dim strWert As String
        Dim strSchluessel As String
        Dim flgFrei As Boolean
        strWert = ""
        strSchluessel = ""
        FreigabeLesen = False
        flgFrei = False
        Try

            oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_RegSchluesselTELRIRIX, False)
            If oKey.GetValueKind(cRegPasswort) = Microsoft.Win32.RegistryValueKind.String Then
                strWert = oKey.GetValue(cRegPasswort).ToString
                strSchluessel = FreigabeSchluessel(True)
                If strWert = strSchluessel Then flgFrei = True
            End If

            ' True only when the stored string exactly matches the machine-bound form
            ' FreigabeSchluessel(True).
            FreigabeLesen = flgFrei

        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns a seven-digit machine code mixed with the version when vGueltig is True, or the
    ''' version part alone when it is False.
    ''' </summary>
    Private Function FreigabeSchluessel(ByVal vGueltig As Boolean) As String
        Dim intMajor As Integer
        Dim intMinor As Integer
        Dim intRevision As Integer
        Dim strPosition As String
        Dim strEingabe As String
        Dim intZahl As Integer
        Dim strLizenz As String

        Dim strWert As String

        Dim intMajorFaktor As Integer
        Dim intMajorTeiler As Integer

        Dim intMinorFaktor As Integer


        FreigabeSchluessel = ""
        strEingabe = My.Computer.Name
        strLizenz = ""


        ' Each of the first seven characters of the computer name maps to one digit, so strLizenz
        ' always has seven digits, which the CInt calls below rely on.
        For intZahl = 1 To 7
            strPosition = LCase(Mid(strEingabe, intZahl, 1))
            Select Case strPosition
                Case "a", "b", "c", "d"
                    strLizenz = strLizenz + "1"
                Case "e", "f", "g", "h"
                    strLizenz = strLizenz + "2"
                Case "i", "j", "k", "l"
                    strLizenz = strLizenz + "3"
                Case "m", "n", "o", "p"
                    strLizenz = strLizenz + "2"
                Case "q", "r", "s", "t"
                    strLizenz = strLizenz + "3"
                Case "u", "v", "w", "x"
                    strLizenz = strLizenz + "1"
                Case "y", "z", "0", "1"
                    strLizenz = strLizenz + "3"
                Case "2", "3", "4", "5"
                    strLizenz = strLizenz + "1"
                Case "6", "7", "8", "9"
                    strLizenz = strLizenz + "2"
                Case Else
                    ' Covers characters outside the letter and digit groups and positions past the
                    ' end of a short name (Mid returns ""), giving Int(n/2): 0 for position 1 and
                    ' 3 for position 7.
                    strLizenz = strLizenz + CStr(Int(intZahl / 2))
            End Select
        Next


        ' Lizenzcode 
        intMajorFaktor = 2
        intMajorTeiler = 12
        intMinorFaktor = 1432
        intMajor = My.Application.Info.Version.Major
        intMinor = My.Application.Info.Version.Minor
        intRevision = My.Application.Info.Version.Revision

        ' Example: name "abc-123" yields "1112311"; with version 1.0.0 the parts are 1+1+2=4,
        ' 11+0+12=23 and 2311+0+1432=3743, giving "4233743".
        If vGueltig Then
            strWert = CStr(CInt(Left(strLizenz, 1)) + intMajor + intMajorFaktor)
            strWert = strWert & CStr(CInt(Mid(strLizenz, 2, 2)) + intMinor + intMajorTeiler)
            strWert = strWert & CStr(CInt(Mid(strLizenz, 4, 4)) + intRevision + intMinorFaktor)
            strLizenz = strWert
        Else

            ' Without the name digits the result is the same on every machine with the same
            ' version, for example "3121432" for 1.0.0.
            strLizenz = CStr(intMajor + intMajorFaktor)
            strLizenz = strLizenz & CStr(intMinor + intMajorTeiler)
            strLizenz = strLizenz & CStr(intRevision + intMinorFaktor)
        End If


        FreigabeSchluessel = strLizenz

    End Function
    ' Prüfung, ob das Passwort mit der Eingabe übereinstimmt.
    Public Function PasswortPruefen(ByVal strPasswort As String) As Boolean
        ' Compares case-insensitively against a fixed text built only from class constants, so the
        ' accepted input does not vary by machine or version.
        Dim strText As String
        Dim strTextcode As String
        PasswortPruefen = True

        strText = cText1 & cText2 & CStr(cSpeicher / 3)

        strTextcode = UCase(strText)

        If Not UCase(strPasswort) = strTextcode Then
            PasswortPruefen = False
        End If


    End Function
    ''' <summary>
    ''' Returns False on any registry error; True means only that the value was written.
    ''' </summary>
    Public Function FreigabeSchreiben(ByVal flgGueltig As Boolean) As Boolean
        Dim oKey As Microsoft.Win32.RegistryKey

        Try

            ' Opened writable so SetValue can succeed, and the key is created when it does not
            ' exist yet.
            oKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_RegSchluesselTELRIRIX, True)

            If oKey Is Nothing Then
                oKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_RegSchluesselTELRIRIX,
                                                                         Microsoft.Win32.RegistryKeyPermissionCheck.Default)
            End If
            ' Writing with flgGueltig False stores the version-only form, while FreigabeLesen
            ' compares against the machine-bound form.
            oKey.SetValue(cRegPasswort, FreigabeSchluessel(flgGueltig))
            FreigabeSchreiben = True

        Catch ex As Exception
            FreigabeSchreiben = False
        End Try


    End Function

End Class
