''' <summary>
''' Exposes the program's settings as shared properties stored in the registry under the program
''' name and registry version. Per-user values live in the CurrentUser hive under the Einstellungen
''' key, and installation folders live under LocalMachine. Most getters first check
''' Programm.Konfiguration: in Test they return fixed values or paths beside the executable, and in
''' the other configurations they read the registry. NetzwerkFassung decides which hive the database
''' properties use, so it is evaluated on every read or write of DatenbankName and DatenbankPfad.
''' Most setters call NeuerKey on Einstellungen and write only when it returns True, and boolean
''' feature flags are stored by the mere presence of a value.
''' </summary>
Public Class Einstellungen

    ''' <summary>
    ''' Ist das Programm als Netzwerkfassung oder als Standalone-Variante im Einsatz.
    ''' </summary>
    ''' <value>True = Netzwerkfassung. False = Standalonevariante.</value>
    ''' <returns>Bool wert</returns>
    ''' <remarks>
    ''' Die Information über die Fassungsart wird in der Registry unter LM abgelegt.
    ''' </remarks>
    Public Shared ReadOnly Property NetzwerkFassung() As Boolean
        Get

            ' In Test the answer comes from a one-time Yes/No prompt. Production, Develop and
            ' Undefiniert all read the LocalMachine value instead.
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then

                ' Assigning True to the Short field stores -1 and False stores 0, which clears the
                ' 999 sentinel. The prompt therefore appears at most once per process, and Return
                ' converts -1 back to True and 0 to False.
                If _AlsNetzWerkFassung = 999 Then
                    If MsgBox("ist das Programm als Netzwerkfassung im Einsatz?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        _AlsNetzWerkFassung = True
                    Else
                        _AlsNetzWerkFassung = False
                    End If
                End If

                Return _AlsNetzWerkFassung

            Else

                ' A missing value means the standalone edition. Any stored text other than "Ja"
                ' means the standalone edition as well.
                If Not Registrierung.LocalMachine.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "", "NetzwerkFassung") Then Return False

                If Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "", "NetzwerkFassung") = "Ja" Then
                    Return True
                Else
                    Return False
                End If

            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared cache for the Test prompt: 999 until the user has been asked, then -1 for yes or 0
    ''' for no.
    ''' </summary>
    Private Shared _AlsNetzWerkFassung As Short = 999

    ''' <summary>
    ''' Lists the registry roots. The properties in this class reach their roots directly through
    ''' Registrierung.CurrentUser and Registrierung.LocalMachine.
    ''' </summary>
    Public Enum RegGruppe As Integer
        CurrentUser
        LocalMachine
        CurrentConfig
        ClassesRoot
    End Enum

    ''' <summary>
    ''' MitPassword matters only in Production. There it appends the Persist Security Info option
    ''' and the Jet OLEDB database password option to the stored name.
    ''' </summary>
    Public Shared Property DatenbankName(Optional ByVal MitPassword As Boolean = False) As String
        Get
            Select Case Programm.Konfiguration
                Case Programm.KonfigurationsTyp.Production
                    ' The network edition keeps the name per user in CurrentUser, and the
                    ' standalone edition keeps it machine-wide in LocalMachine. The setter uses
                    ' the same split, so a value written under one edition is not seen under the
                    ' other.
                    If NetzwerkFassung Then
                        If MitPassword Then
                            Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name") & ";Persist Security Info=False;Jet OLEDB:Database Password=<DATENBANK_PASSWORT>"
                        Else
                            Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name")
                        End If
                    Else
                        If MitPassword Then
                            Return Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name") & ";Persist Security Info=False;Jet OLEDB:Database Password=<DATENBANK_PASSWORT>"
                        Else
                            Return Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name")
                        End If
                    End If

                ' Develop reads the same value as Production but never appends the password
                ' options, whatever MitPassword says.
                Case Programm.KonfigurationsTyp.Develop
                    If NetzwerkFassung Then
                        Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name")
                    Else
                        Return Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name")
                    End If

                ' Test and Undefiniert have no source for the name. An internal error is reported
                ' and "" is returned, so callers get an empty string rather than an exception.
                Case Else
                    Globales.FehlermeldungIntern("DatenbankName muss im Programm zugewiesen werden.", "Einstellungen", "DatenbankName")
                    Return ""
            End Select
        End Get
        Set(ByVal Value As String)
            ' The setter ignores MitPassword and the configuration, and only NetzwerkFassung picks
            ' the hive. In Test this can trigger the prompt if it has not been answered yet.
            If NetzwerkFassung Then
                Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name", Value)
            Else
                Registrierung.LocalMachine.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Datenbank", "Name", Value)
            End If
        End Set
    End Property

    Public Shared Property DatenbankPfad() As String
        Get
            ' Test uses a Datenbank folder beside the executable, with no trailing separator. The
            ' registry value is returned exactly as stored.
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then
                Return My.Application.Info.DirectoryPath & "\Datenbank"
            Else
                If NetzwerkFassung Then
                    Return (Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Pfad"))
                Else
                    Return (Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Datenbank", "Pfad"))
                End If
            End If

        End Get
        Set(ByVal Value As String)
            ' Writes to the registry even in Test, although the getter never reads it back in that
            ' configuration.
            If NetzwerkFassung Then
                Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Datenbank", "Pfad", Value)
            Else
                Registrierung.LocalMachine.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Datenbank", "Pfad", Value)
            End If
        End Set
    End Property

    Public Shared Property ErsterAufruf() As Boolean
        Get
            ' Test always reports that this is not the first run.
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then
                Return False
            Else

                ' Order matters. A program not installed under LocalMachine, or a missing
                ' ErsterAufruf value for the user, both count as a first run. After those checks,
                ' only the exact text "Nein" means not the first run.
                If Not Registrierung.LocalMachine.TorreVo.ProgrammIstInstalliert(Programm.Name, Programm.Version.Registry) Then Return True

                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "ErsterAufruf") = False Then Return True

                If Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "ErsterAufruf") = "Nein" Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
        Set(ByVal Value As Boolean)
            Try
                ' False writes "Nein", and only if that write reports success does it seed
                ' LetzteGewählteUnternehmensId. True writes "Ja", which the getter also treats as
                ' a first run.
                If Value = False Then
                    If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") Then
                        If Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "ErsterAufruf", "Nein") Then
                            ' Each Programm.Fassung listed here gets its own default id, and any
                            ' other edition gets "15". The assignment goes through the property
                            ' setter, which calls NeuerKey again.
                            If Programm.Fassung = Programm.ProgrammFassung.BRARIVEL Then
                                LetzteGewählteUnternehmensId = "2"
                            ElseIf Programm.Fassung = Programm.ProgrammFassung.DALSANIA Then
                                LetzteGewählteUnternehmensId = "8"
                            ElseIf Programm.Fassung = Programm.ProgrammFassung.GefBU_DALSANIA_20 Then
                                LetzteGewählteUnternehmensId = "2"
                            Else
                                LetzteGewählteUnternehmensId = "15"
                            End If
                        End If
                    End If
                Else
                    If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") Then
                        Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "ErsterAufruf", "Ja")
                    End If
                End If
            Catch ex As Exception
                ' Registry errors from either branch are reported through Globales.Fehlermeldung
                ' and do not reach the caller.
                Globales.Fehlermeldung(ex, "Einstellungen", "ErsterAufruf")
            End Try
        End Set
    End Property

    Public Shared Property LetzteGewählteUnternehmensId() As String
        Get
            ' Test returns "2" without touching the registry. The other configurations return the
            ' stored value without checking that it exists.
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then
                Return CStr(2)
            Else
                Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetzteGewählteUnternehmensId")
            End If
        End Get
        Set(ByVal Value As String)
            ' The write is skipped when NeuerKey does not return True. The same gate appears in
            ' every Einstellungen setter below that writes a value.
            If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") = True Then
                Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetzteGewählteUnternehmensId", Value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both branches append a backslash so callers can add file names directly. An empty registry
    ''' value therefore yields just "\".
    ''' </summary>
    Public Shared ReadOnly Property Anwendungsverzeichnis() As String
        Get
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then
                Return My.Application.Info.DirectoryPath & "\"
            Else
                Return Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Verzeichnisse", "Anwendung") & "\"
            End If
        End Get
    End Property

    Public Shared ReadOnly Property HilfeVerzeichnis() As String
        Get
            ' Develop reads the Anwendung folder registered under a fixed program name instead of
            ' Programm.Name. Production and Undefiniert fall through to the last branch, which
            ' uses the executable's folder.
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Develop Then
                Return Registrierung.LocalMachine.TorreVo.WertLesen("integrAS", Programm.Version.Registry, "Verzeichnisse", "Anwendung") + "/Hilfe/"
            ElseIf Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then
                Return My.Application.Info.DirectoryPath & "/Hilfe/"
            Else
                Return My.Application.Info.DirectoryPath & "\Hilfe\"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cache for BitmapsAndIconsVerzeichnis; "" means the path has not been computed yet.
    ''' </summary>
    Private Shared _BitmapsAndIconsVerzeichnis As String = ""
    Public Shared ReadOnly Property BitmapsAndIconsVerzeichnis() As String
        Get
            ' The path is computed once per process. Because a backslash is always appended, the
            ' cache is non-empty after the first call even if the registry value is missing, and
            ' later registry changes are not picked up.
            If _BitmapsAndIconsVerzeichnis = "" Then
                ' Undefiniert is treated like Test here and uses the folder beside the executable.
                If Programm.Konfiguration = Programm.KonfigurationsTyp.Test Or Programm.Konfiguration = Programm.KonfigurationsTyp.Undefiniert Then
                    _BitmapsAndIconsVerzeichnis = My.Application.Info.DirectoryPath & "\Bitmaps & Icons\"
                Else
                    _BitmapsAndIconsVerzeichnis = Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Verzeichnisse", "Bitmaps & Icons") & "\"
                End If
            End If
            Return _BitmapsAndIconsVerzeichnis
        End Get
    End Property

    Public Shared ReadOnly Property ReportVerzeichnis() As String
        Get
            ' Develop reads a fixed program name and version string rather than Programm.Name and
            ' Programm.Version.Registry. Undefiniert uses Vorlagen\Berichte beside the executable,
            ' Test uses a Reports folder there, and Production uses the registered Anwendung
            ' folder plus /Reports/.
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Develop Then
                Return Registrierung.LocalMachine.TorreVo.WertLesen("integrAS", "2.0", "Verzeichnisse", "Anwendung") + "/Reports/"
            ElseIf Programm.Konfiguration = Programm.KonfigurationsTyp.Undefiniert Then
                Return My.Application.Info.DirectoryPath & "\Vorlagen\Berichte\"
            ElseIf Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then
                Return My.Application.Info.DirectoryPath & "/Reports/"
            Else
                Return Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Verzeichnisse", "Anwendung") + "/Reports/"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Holds only the result of the last SymboleVerzeichnis call, because the getter recomputes the
    ''' path every time.
    ''' </summary>
    Private Shared _Symbolverzeichnis As String
    Public Shared ReadOnly Property SymboleVerzeichnis() As String
        Get
            ' Develop follows the same rule as HilfeVerzeichnis and uses the Symbole folder of a
            ' fixed program name. Undefiniert and Production read this program's own Symbole
            ' value.
            If Programm.Konfiguration = Programm.KonfigurationsTyp.Develop Then
                _Symbolverzeichnis = Registrierung.LocalMachine.TorreVo.WertLesen("integrAS", Programm.Version.Registry, "Verzeichnisse", "Symbole") & "\"
            ElseIf Programm.Konfiguration = Programm.KonfigurationsTyp.Test Then
                _Symbolverzeichnis = My.Application.Info.DirectoryPath & "/Symbole/"
            Else
                _Symbolverzeichnis = Registrierung.LocalMachine.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Verzeichnisse", "Symbole") & "\"
            End If
            Return _Symbolverzeichnis
        End Get
    End Property

    Public Shared Property LetztePrüflistenId() As String
        Get
            ' Outside Test a missing value yields "-1", the same value Test always returns.
            ' Callers therefore see "-1" whenever nothing is stored.
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetztePrüflistenId") Then
                    Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetztePrüflistenId")
                Else
                    Return "-1"
                End If
            Else
                Return "-1"
            End If
        End Get
        Set(ByVal Value As String)
            ' In Test the setter does nothing, which matches the getter never reading the registry
            ' there.
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") = True Then
                    Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetztePrüflistenId", Value)
                End If
            End If
        End Set
    End Property

    Public Shared Property LetztesGewähltesModul() As String
        Get
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetztesGewähltesModul") Then
                    Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetztesGewähltesModul")
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") = True Then
                    Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "LetztesGewähltesModul", Value)
                End If
            End If
        End Set
    End Property

    Public Shared Property TestVersionBis() As String
        Get
            ' The text is returned exactly as stored, with no date parsing. It is "" when the
            ' value is missing or the configuration is Test.
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "TestVersionBis") Then
                    Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "TestVersionBis")
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") = True Then
                    Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "TestVersionBis", Value)
                End If
            End If
        End Set
    End Property

    Public Shared Property UnterweisungstermineAb() As String
        Get
            ' Unlike the neighbouring settings, these two properties read and write the registry
            ' in every configuration, Test included. The stored value names are UnterweisungenAb
            ' and UnterweisungenBis, not the property names.
            If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "UnterweisungenAb") Then
                Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "UnterweisungenAb")
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") = True Then
                Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "UnterweisungenAb", Value)
            End If
        End Set
    End Property

    Public Shared Property UnterweisungstermineBis() As String
        Get
            ' The value is returned unparsed, or "" when it is missing.
            If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "UnterweisungenBis") Then
                Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "UnterweisungenBis")
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") = True Then
                Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "UnterweisungenBis", Value)
            End If
        End Set
    End Property

    Public Shared Property KrankenUndUnfallStatistik() As Boolean
        Get
            ' The getter only checks that KrUnf exists and never reads its content, so any stored
            ' text counts as True. Test always reports True.
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "KrUnf") Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                ' True writes "Ja" once NeuerKey succeeds. False deletes the value if it is
                ' present, since any remaining value would still read as True.
                If Value = True Then
                    If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") Then Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "KrUnf", "Ja")
                Else
                    If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "KrUnf") Then Registrierung.CurrentUser.TorreVo.WertLöschen(Programm.Name, Programm.Version.Registry, "Einstellungen", "KrUnf")
                End If
            End If
        End Set
    End Property

    Public Shared Property EigenePrüflisten() As Boolean
        Get
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                ' A presence-based flag like KrankenUndUnfallStatistik, stored under the value
                ' name EigenePrüflisten.
                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "EigenePrüflisten") Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Value = True Then
                    If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") Then Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "EigenePrüflisten", "Ja")
                Else
                    If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "EigenePrüflisten") Then Registrierung.CurrentUser.TorreVo.WertLöschen(Programm.Name, Programm.Version.Registry, "Einstellungen", "EigenePrüflisten")
                End If
            End If
        End Set
    End Property

    Public Shared Property MitarbeiterImport() As Boolean
        Get
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                ' Also a presence-based flag: it is always True in Test, and the setter does
                ' nothing there.
                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "MitarbeiterImport") Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Value = True Then
                    If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") Then
                        Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "MitarbeiterImport", "Ja")
                    End If
                Else
                    If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "MitarbeiterImport") Then Registrierung.CurrentUser.TorreVo.WertLöschen(Programm.Name, Programm.Version.Registry, "Einstellungen", "MitarbeiterImport")
                End If
            End If
        End Set
    End Property

    Public Shared Property Regelwerke() As String
        Get
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                ' Returned unchanged as stored, or "" when the value is missing or the
                ' configuration is Test.
                If Registrierung.CurrentUser.TorreVo.WertVorhanden(Programm.Name, Programm.Version.Registry, "Einstellungen", "Regelwerke") Then
                    Return Registrierung.CurrentUser.TorreVo.WertLesen(Programm.Name, Programm.Version.Registry, "Einstellungen", "Regelwerke")
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If Programm.Konfiguration <> Programm.KonfigurationsTyp.Test Then
                If Registrierung.CurrentUser.TorreVo.NeuerKey(Programm.Name, Programm.Version.Registry, "Einstellungen") = True Then
                    Registrierung.CurrentUser.TorreVo.WertEintragen(Programm.Name, Programm.Version.Registry, "Einstellungen", "Regelwerke", Value)
                End If
            End If
        End Set
    End Property


End Class
