' Holds application-wide shared settings: the product name, edition, configuration type, version
' strings, licence counts and test-version expiry. Registration state lives in per-user settings
' reached through Registrierung.CurrentUser.TorreVo. Those settings are keyed by Name,
' Version.Zweistellig and the section "Einstellungen", so both values must be set before
' IstRegistriert or Registrieren is used. If either is empty, they report an error through
' Fehlermeldung and return False without touching the settings. The nested TestVersion and Version
' classes keep their own shared state, and startup code is expected to assign it.
Imports Microsoft.Win32
Imports Microsoft.SqlServer.Management.Smo

Public Class Programm
#Region "Konstanten"
    Public Shared TitelKurz As String
    Public Shared TitelLang As String
    Public Shared Fassung As ProgrammFassung
    Public Shared AnwendungsIconGroß As String
    Public Shared AnwendungsIcon As String
    Public Shared AnwendungsLogoQuer As String
    Public Shared BGLogo As String
#End Region

#Region "Statische Variablen"
    ''' <summary>
    ''' Defaults to the assembly title but can be overwritten. It is the first part of every
    ''' registration settings key, and Protokoll.Ein compares it with ProgrammNamen.integrAS to
    ''' choose the log directory.
    ''' </summary>
    Private Shared _Name As String = My.Application.Info.Title
    Public Shared Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Private Shared _JvAdminModus As Boolean = False
    Public Shared Property JvAdminModus() As Boolean
        Get
            Return _JvAdminModus
        End Get
        Set(ByVal value As Boolean)
            _JvAdminModus = value
        End Set
    End Property

    ''' <summary>
    ''' True exactly when TestVersion.Bis holds a non-empty string. In VB, Nothing compares equal to
    ''' "", so a Bis that was never set means this is not a test version.
    ''' </summary>
    Public Shared ReadOnly Property IstTestVersion() As Boolean
        Get
            If TestVersion.Bis <> "" Then
                Return True
            End If
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Stays Undefiniert until startup code assigns one of the real configuration types.
    ''' </summary>
    Private Shared _Konfiguration As KonfigurationsTyp = KonfigurationsTyp.Undefiniert
    Public Shared Property Konfiguration() As KonfigurationsTyp
        Get
            Return _Konfiguration
        End Get
        Set(ByVal value As KonfigurationsTyp)
            _Konfiguration = value
        End Set
    End Property
    Private Shared _AnzahlBenutzer As Integer
    ''' <summary>
    ''' Opens the Benutzer table and returns its record count minus one, so a table with 6 records
    ''' gives 5. Any exception while opening or counting the table yields -1 instead of propagating.
    ''' </summary>
    Public Shared ReadOnly Property AnzahlRegistrierterBenutzer() As Short
        Get
            Try
                Dim BenutzerDatTab As DatenbankDaten = New DatenbankDaten(AsTabelle.Benutzer)
                Return BenutzerDatTab.AnzahlDatensätze - 1
            Catch
                Return -1
            End Try
        End Get
    End Property
    Private Shared _AnzahlErlaubterBenutzer As Integer
    ''' <summary>
    ''' Stores the licence count in an Integer field but exposes it as Short, so assigned values
    ''' always fit the field.
    ''' </summary>
    Public Shared Property BenutzerLizenzen() As Short
        Get
            Try
                Return _AnzahlErlaubterBenutzer
            Catch
                Return -1
            End Try
        End Get
        Set(ByVal value As Short)
            _AnzahlErlaubterBenutzer = value
        End Set
    End Property

    ''' <summary>
    ''' The value must exist and must equal exactly "Ja" to count as registered. A missing value
    ''' returns False before anything is read, and any other text also gives False.
    ''' </summary>
    Public Shared ReadOnly Property IstRegistriert() As Boolean
        Get
            If Name = "" Then
                Fehlermeldung("Die Variablen 'Programm.Name' und 'Programm.Version.Zweistellig' müssen festgelegt werden.")
                Return False
            End If
            If Version.Zweistellig = "" Then
                Fehlermeldung("Die Variablen 'Programm.Name' und 'Programm.Version.Zweistellig' (in der Form 1.4 oder 3.5) müssen festgelegt werden.")
                Return False
            End If
            If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Zweistellig, "Einstellungen", "IstRegisitriert") = False Then
                Return False
            End If

            If Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Zweistellig, "Einstellungen", "IstRegisitriert") = "Ja" Then
                Return True
            End If
            Return False
        End Get
    End Property
#End Region

#Region "Registrierkram"

#Region "Public Methoden"
    ''' <summary>
    ''' Returns True only when the write of "Ja" reports success. If the write returns False, or an
    ''' exception is passed to Fehlermeldung, execution reaches End Function and the function
    ''' returns the Boolean default, False.
    ''' </summary>
    Public Shared Function Registrieren() As Boolean
        Try
            If Name = "" Then
                Fehlermeldung("Die Variablen 'Programm.Name' und 'Programm.Version.Zweistellig' müssen festgelegt werden.")
                Return False
            End If
            If Version.Zweistellig = "" Then
                Fehlermeldung("Die Variablen 'Programm.Name' und 'Programm.Version.Zweistellig' müssen festgelegt werden.")
                Return False
            End If
            If Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Zweistellig, "Einstellungen", "IstRegistriert", "Ja") = True Then
                Return True
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Produkt", "Registrieren")
        End Try
    End Function
#End Region

#Region "Klasse TestVersion"
    ''' <summary>
    ''' Bis is parsed positionally: the first two characters are the month and the rest is the year.
    ''' Both parts are compared numerically with today through VB's implicit string-to-number
    ''' conversion.
    ''' </summary>
    Public Class TestVersion
        Private Shared _TestVersionBis As String
        Public Shared Property Bis() As String
            Get
                Return _TestVersionBis
            End Get
            Set(ByVal value As String)
                _TestVersionBis = value
            End Set
        End Property
        Public Shared ReadOnly Property Abgelaufen() As Boolean
            Get
                ' The version has expired when the current year is later than the stored year.
                ' Within the same year it expires only once the current month is greater than the
                ' stored month, so the stated month itself is still valid. An empty Bis never
                ' expires.
                If _TestVersionBis <> "" Then
                    If Year(Today) = _TestVersionBis.Substring(2) Then
                        If DateAndTime.Month(Today) > _TestVersionBis.Substring(0, 2) Then
                            Return True
                        Else
                            Return False
                        End If
                    ElseIf Year(Today) > _TestVersionBis.Substring(2) Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End Get
        End Property
    End Class
#End Region

#Region "Klasse Version"
    Public Class Version
        Private Shared _Zweistellig As String
        ''' <summary>
        ''' Takes the first character of Zweistellig, so "3.5" gives "3". When Zweistellig is unset,
        ''' the Integer -1 is converted implicitly to the string "-1".
        ''' </summary>
        Public Shared ReadOnly Property Einstellig() As String
            Get
                If Not String.IsNullOrEmpty(_Zweistellig) Then
                    Return _Zweistellig.Substring(0, 1)
                Else
                    Return -1
                End If
            End Get
        End Property
        Public Shared Property Zweistellig() As String
            Get
                Return _Zweistellig
            End Get
            Set(ByVal value As String)
                _Zweistellig = value
            End Set
        End Property
        Private Shared _Dreistellig As String
        Public Shared Property Dreistellig() As String
            Get
                Return _Dreistellig
            End Get
            Set(ByVal value As String)
                _Dreistellig = value
            End Set
        End Property
        Private Shared _Registry As String
        ''' <summary>
        ''' Falls back to Zweistellig while no explicit value has been assigned; both Nothing and ""
        ''' count as unassigned.
        ''' </summary>
        Public Shared Property Registry() As String
            Get
                If _Registry = "" Then
                    Return _Zweistellig
                Else
                    Return _Registry
                End If
            End Get
            Set(ByVal value As String)
                _Registry = value
            End Set
        End Property
    End Class
#End Region

#End Region

#Region "Enumeratoren"
    Public Enum ProgrammFassung
        ELVEVIO
        DALSANIA
        Allgemein
        BRARIVEL
        DORDAREL
        GefBU_DALSANIA_20
    End Enum
    ''' <summary>
    ''' Undefiniert is the starting value of Programm.Konfiguration.
    ''' </summary>
    Public Enum KonfigurationsTyp
        Develop
        Test
        Production
        Undefiniert
    End Enum
#End Region

End Class
