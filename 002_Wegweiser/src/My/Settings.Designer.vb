' My.Settings of the program: the user settings the code reads and writes, with their types;
' they are kept per user by the .NET settings store and saved when the program ends.
Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property appAmsNr() As String
            Get
                Return CType(Me("appAmsNr"), String)
            End Get
            Set(value As String)
                Me("appAmsNr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property appCheckServer() As Boolean
            Get
                Return CType(Me("appCheckServer"), Boolean)
            End Get
            Set(value As Boolean)
                Me("appCheckServer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property appCheckUser() As Boolean
            Get
                Return CType(Me("appCheckUser"), Boolean)
            End Get
            Set(value As Boolean)
                Me("appCheckUser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property appGTrack() As Boolean
            Get
                Return CType(Me("appGTrack"), Boolean)
            End Get
            Set(value As Boolean)
                Me("appGTrack") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property appGTrackInit() As Boolean
            Get
                Return CType(Me("appGTrackInit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("appGTrackInit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property appProgramVersion() As String
            Get
                Return CType(Me("appProgramVersion"), String)
            End Get
            Set(value As String)
                Me("appProgramVersion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property appSqlDataPath() As String
            Get
                Return CType(Me("appSqlDataPath"), String)
            End Get
            Set(value As String)
                Me("appSqlDataPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property appSqlPw() As String
            Get
                Return CType(Me("appSqlPw"), String)
            End Get
            Set(value As String)
                Me("appSqlPw") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property appSqlServerName() As String
            Get
                Return CType(Me("appSqlServerName"), String)
            End Get
            Set(value As String)
                Me("appSqlServerName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property appSqlShowSpAll() As Boolean
            Get
                Return CType(Me("appSqlShowSpAll"), Boolean)
            End Get
            Set(value As Boolean)
                Me("appSqlShowSpAll") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property appSqlUsr() As String
            Get
                Return CType(Me("appSqlUsr"), String)
            End Get
            Set(value As String)
                Me("appSqlUsr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property dbpath() As String
            Get
                Return CType(Me("dbpath"), String)
            End Get
            Set(value As String)
                Me("dbpath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property docpath() As String
            Get
                Return CType(Me("docpath"), String)
            End Get
            Set(value As String)
                Me("docpath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmAMS() As System.Drawing.Point
            Get
                Return CType(Me("frmAMS"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmAMS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmAmsSize() As System.Drawing.Size
            Get
                Return CType(Me("frmAmsSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmAmsSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property frmAmvUntersuchungHgt() As Integer
            Get
                Return CType(Me("frmAmvUntersuchungHgt"), Integer)
            End Get
            Set(value As Integer)
                Me("frmAmvUntersuchungHgt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmAmvVorKarteiMaLoeschen() As System.Drawing.Point
            Get
                Return CType(Me("frmAmvVorKarteiMaLoeschen"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmAmvVorKarteiMaLoeschen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmArbeitshilfen() As System.Drawing.Point
            Get
                Return CType(Me("frmArbeitshilfen"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmArbeitshilfen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmArbeitsmittel() As System.Drawing.Point
            Get
                Return CType(Me("frmArbeitsmittel"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmArbeitsmittel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property frmArbeitsmittelHgt() As Integer
            Get
                Return CType(Me("frmArbeitsmittelHgt"), Integer)
            End Get
            Set(value As Integer)
                Me("frmArbeitsmittelHgt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmArbeitsmittelpruefung() As System.Drawing.Point
            Get
                Return CType(Me("frmArbeitsmittelpruefung"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmArbeitsmittelpruefung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("395")> _
        Public Property frmArbeitsmittelueberpruerfungHgt() As Integer
            Get
                Return CType(Me("frmArbeitsmittelueberpruerfungHgt"), Integer)
            End Get
            Set(value As Integer)
                Me("frmArbeitsmittelueberpruerfungHgt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmAushang() As System.Drawing.Point
            Get
                Return CType(Me("frmAushang"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmAushang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmBaumOERechte() As System.Drawing.Point
            Get
                Return CType(Me("frmBaumOERechte"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmBaumOERechte") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmBaustelle() As System.Drawing.Point
            Get
                Return CType(Me("frmBaustelle"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmBaustelle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmBedarfArbeit() As String
            Get
                Return CType(Me("frmBedarfArbeit"), String)
            End Get
            Set(value As String)
                Me("frmBedarfArbeit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmBedarfEignung() As String
            Get
                Return CType(Me("frmBedarfEignung"), String)
            End Get
            Set(value As String)
                Me("frmBedarfEignung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmBedarfPsa() As String
            Get
                Return CType(Me("frmBedarfPsa"), String)
            End Get
            Set(value As String)
                Me("frmBedarfPsa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmBedarfQuali() As String
            Get
                Return CType(Me("frmBedarfQuali"), String)
            End Get
            Set(value As String)
                Me("frmBedarfQuali") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmBedarfUnterw() As String
            Get
                Return CType(Me("frmBedarfUnterw"), String)
            End Get
            Set(value As String)
                Me("frmBedarfUnterw") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmBedarfVorsorge() As String
            Get
                Return CType(Me("frmBedarfVorsorge"), String)
            End Get
            Set(value As String)
                Me("frmBedarfVorsorge") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmBezirksAuswahl() As System.Drawing.Point
            Get
                Return CType(Me("frmBezirksAuswahl"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmBezirksAuswahl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmDatenAustausch() As System.Drawing.Point
            Get
                Return CType(Me("frmDatenAustausch"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmDatenAustausch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmF1Hinweis() As System.Drawing.Point
            Get
                Return CType(Me("frmF1Hinweis"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmF1Hinweis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmFirma() As System.Drawing.Point
            Get
                Return CType(Me("frmFirma"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmFirma") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmGefahrstoff() As System.Drawing.Point
            Get
                Return CType(Me("frmGefahrstoff"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmGefahrstoff") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmGefahrstoffMenge() As System.Drawing.Point
            Get
                Return CType(Me("frmGefahrstoffMenge"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmGefahrstoffMenge") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmInfo() As System.Drawing.Point
            Get
                Return CType(Me("frmInfo"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmInfo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmInternetLinks() As System.Drawing.Point
            Get
                Return CType(Me("frmInternetLinks"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmInternetLinks") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmLoeschAbfrage() As System.Drawing.Point
            Get
                Return CType(Me("frmLoeschAbfrage"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmLoeschAbfrage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmMailSenden() As System.Drawing.Point
            Get
                Return CType(Me("frmMailSenden"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmMailSenden") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmMain() As System.Drawing.Point
            Get
                Return CType(Me("frmMain"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmMain") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property frmMainMax() As Boolean
            Get
                Return CType(Me("frmMainMax"), Boolean)
            End Get
            Set(value As Boolean)
                Me("frmMainMax") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmMainSize() As System.Drawing.Size
            Get
                Return CType(Me("frmMainSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmMainSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmMitarbeiter_II() As System.Drawing.Point
            Get
                Return CType(Me("frmMitarbeiter_II"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmMitarbeiter_II") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmMitarbeiterQuali() As System.Drawing.Point
            Get
                Return CType(Me("frmMitarbeiterQuali"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmMitarbeiterQuali") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("586, 480")> _
        Public Property frmMitarbeiterQualiSize() As System.Drawing.Size
            Get
                Return CType(Me("frmMitarbeiterQualiSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmMitarbeiterQualiSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmMitarbeiterUNachweis() As System.Drawing.Point
            Get
                Return CType(Me("frmMitarbeiterUNachweis"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmMitarbeiterUNachweis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("586, 480")> _
        Public Property frmMitarbeiterUNachweisSize() As System.Drawing.Size
            Get
                Return CType(Me("frmMitarbeiterUNachweisSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmMitarbeiterUNachweisSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmNachunternehmer() As System.Drawing.Point
            Get
                Return CType(Me("frmNachunternehmer"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmNachunternehmer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmObjekt() As System.Drawing.Point
            Get
                Return CType(Me("frmObjekt"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmObjekt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmOrgaEinheit() As System.Drawing.Point
            Get
                Return CType(Me("frmOrgaEinheit"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmOrgaEinheit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmPersonaleinsatz() As System.Drawing.Point
            Get
                Return CType(Me("frmPersonaleinsatz"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmPersonaleinsatz") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmPruefgBp() As System.Drawing.Point
            Get
                Return CType(Me("frmPruefgBp"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmPruefgBp") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmPruefgNu() As System.Drawing.Point
            Get
                Return CType(Me("frmPruefgNu"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmPruefgNu") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmPruefTerminAuswahl() As System.Drawing.Point
            Get
                Return CType(Me("frmPruefTerminAuswahl"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmPruefTerminAuswahl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmPsa() As System.Drawing.Point
            Get
                Return CType(Me("frmPsa"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmPsa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property frmPsaHgt() As Integer
            Get
                Return CType(Me("frmPsaHgt"), Integer)
            End Get
            Set(value As Integer)
                Me("frmPsaHgt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("759, 395")> _
        Public Property frmPsaPruefSize() As System.Drawing.Size
            Get
                Return CType(Me("frmPsaPruefSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmPsaPruefSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmPSApruefung() As System.Drawing.Point
            Get
                Return CType(Me("frmPSApruefung"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmPSApruefung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmQualifikation() As System.Drawing.Point
            Get
                Return CType(Me("frmQualifikation"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmQualifikation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmQualiWiedervorlage() As System.Drawing.Point
            Get
                Return CType(Me("frmQualiWiedervorlage"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmQualiWiedervorlage") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmReportDialog() As System.Drawing.Point
            Get
                Return CType(Me("frmReportDialog"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmReportDialog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSchulungen() As System.Drawing.Point
            Get
                Return CType(Me("frmSchulungen"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSchulungen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSgpClsGefMasSuche() As System.Drawing.Point
            Get
                Return CType(Me("frmSgpClsGefMasSuche"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSgpClsGefMasSuche") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSgpClsStart() As System.Drawing.Point
            Get
                Return CType(Me("frmSgpClsStart"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSgpClsStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeAlternativeStart() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeAlternativeStart"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeAlternativeStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeClsMassLoesch() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeClsMassLoesch"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeClsMassLoesch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeDirektstart() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeDirektstart"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeDirektstart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeDiStartSize() As System.Drawing.Size
            Get
                Return CType(Me("frmSigeDiStartSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmSigeDiStartSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeModul() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeModul"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeModul") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeoderAlter() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeoderAlter"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeoderAlter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSpeicherpfade() As System.Drawing.Point
            Get
                Return CType(Me("frmSpeicherpfade"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSpeicherpfade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmStammdatenArbeitsmittel() As String
            Get
                Return CType(Me("frmStammdatenArbeitsmittel"), String)
            End Get
            Set(value As String)
                Me("frmStammdatenArbeitsmittel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmStammdatenEignungsuntersuchung() As String
            Get
                Return CType(Me("frmStammdatenEignungsuntersuchung"), String)
            End Get
            Set(value As String)
                Me("frmStammdatenEignungsuntersuchung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmStammdatenMitarbeiterII() As String
            Get
                Return CType(Me("frmStammdatenMitarbeiterII"), String)
            End Get
            Set(value As String)
                Me("frmStammdatenMitarbeiterII") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmStammdatenNachunternehmer() As String
            Get
                Return CType(Me("frmStammdatenNachunternehmer"), String)
            End Get
            Set(value As String)
                Me("frmStammdatenNachunternehmer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmStammdatenVorsorge() As String
            Get
                Return CType(Me("frmStammdatenVorsorge"), String)
            End Get
            Set(value As String)
                Me("frmStammdatenVorsorge") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmTermine() As System.Drawing.Point
            Get
                Return CType(Me("frmTermine"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmTermine") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmTermineHeuteKonfig() As System.Drawing.Point
            Get
                Return CType(Me("frmTermineHeuteKonfig"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmTermineHeuteKonfig") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmUeber() As System.Drawing.Point
            Get
                Return CType(Me("frmUeber"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmUeber") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenArbeitsmittel() As String
            Get
                Return CType(Me("frmUebersichtenArbeitsmittel"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenArbeitsmittel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenBaustelle() As String
            Get
                Return CType(Me("frmUebersichtenBaustelle"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenBaustelle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenClassic20() As String
            Get
                Return CType(Me("frmUebersichtenClassic20"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenClassic20") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenGefaehrdungsbeurteilung() As String
            Get
                Return CType(Me("frmUebersichtenGefaehrdungsbeurteilung"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenGefaehrdungsbeurteilung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenMitarbeiter() As String
            Get
                Return CType(Me("frmUebersichtenMitarbeiter"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenMitarbeiter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenNachunternehmer() As String
            Get
                Return CType(Me("frmUebersichtenNachunternehmer"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenNachunternehmer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenObjekte() As String
            Get
                Return CType(Me("frmUebersichtenObjekte"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenObjekte") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenPSA() As String
            Get
                Return CType(Me("frmUebersichtenPSA"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenPSA") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenQualifikation() As String
            Get
                Return CType(Me("frmUebersichtenQualifikation"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenQualifikation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenSchulungen() As String
            Get
                Return CType(Me("frmUebersichtenSchulungen"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenSchulungen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenSchulungsort() As String
            Get
                Return CType(Me("frmUebersichtenSchulungsort"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenSchulungsort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenSgpDkt() As String
            Get
                Return CType(Me("frmUebersichtenSgpDkt"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenSgpDkt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenUnterweisung() As String
            Get
                Return CType(Me("frmUebersichtenUnterweisung"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenUnterweisung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property frmUebersichtenUnterwnachweis() As String
            Get
                Return CType(Me("frmUebersichtenUnterwnachweis"), String)
            End Get
            Set(value As String)
                Me("frmUebersichtenUnterwnachweis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmUnfallstatistik() As System.Drawing.Point
            Get
                Return CType(Me("frmUnfallstatistik"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmUnfallstatistik") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmUnterlageSize() As System.Drawing.Size
            Get
                Return CType(Me("frmUnterlageSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmUnterlageSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmUnterweisung() As System.Drawing.Point
            Get
                Return CType(Me("frmUnterweisung"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmUnterweisung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmUsrMngr() As System.Drawing.Point
            Get
                Return CType(Me("frmUsrMngr"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmUsrMngr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmVorank() As System.Drawing.Point
            Get
                Return CType(Me("frmVorank"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmVorank") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmVorankuendigung() As System.Drawing.Point
            Get
                Return CType(Me("frmVorankuendigung"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmVorankuendigung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property gAktZeitspanne() As Short
            Get
                Return CType(Me("gAktZeitspanne"), Short)
            End Get
            Set(value As Short)
                Me("gAktZeitspanne") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property gDontShowF1Hint() As Boolean
            Get
                Return CType(Me("gDontShowF1Hint"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gDontShowF1Hint") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property globCenterParent() As Boolean
            Get
                Return CType(Me("globCenterParent"), Boolean)
            End Get
            Set(value As Boolean)
                Me("globCenterParent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property globFldWrt() As Boolean
            Get
                Return CType(Me("globFldWrt"), Boolean)
            End Get
            Set(value As Boolean)
                Me("globFldWrt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property globMnoAktiv() As Boolean
            Get
                Return CType(Me("globMnoAktiv"), Boolean)
            End Get
            Set(value As Boolean)
                Me("globMnoAktiv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property globMnoPath() As String
            Get
                Return CType(Me("globMnoPath"), String)
            End Get
            Set(value As String)
                Me("globMnoPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property globSupportMailAdresse() As String
            Get
                Return CType(Me("globSupportMailAdresse"), String)
            End Get
            Set(value As String)
                Me("globSupportMailAdresse") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property globUserDataPath() As String
            Get
                Return CType(Me("globUserDataPath"), String)
            End Get
            Set(value As String)
                Me("globUserDataPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property globUserDocPath() As String
            Get
                Return CType(Me("globUserDocPath"), String)
            End Get
            Set(value As String)
                Me("globUserDocPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property globUserImpExPath() As String
            Get
                Return CType(Me("globUserImpExPath"), String)
            End Get
            Set(value As String)
                Me("globUserImpExPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property globUserRepDef() As String
            Get
                Return CType(Me("globUserRepDef"), String)
            End Get
            Set(value As String)
                Me("globUserRepDef") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property gTrack() As Boolean
            Get
                Return CType(Me("gTrack"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gTrack") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property gTrackInit() As Boolean
            Get
                Return CType(Me("gTrackInit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gTrackInit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property gUnserHashWort() As String
            Get
                Return CType(Me("gUnserHashWort"), String)
            End Get
            Set(value As String)
                Me("gUnserHashWort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property gUsrBoolShowAppAge() As Boolean
            Get
                Return CType(Me("gUsrBoolShowAppAge"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gUsrBoolShowAppAge") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property gUsrFont() As String
            Get
                Return CType(Me("gUsrFont"), String)
            End Get
            Set(value As String)
                Me("gUsrFont") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property gUsrPthFxDb() As Boolean
            Get
                Return CType(Me("gUsrPthFxDb"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gUsrPthFxDb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property gUsrPthFxDc() As Boolean
            Get
                Return CType(Me("gUsrPthFxDc"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gUsrPthFxDc") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property gUsrPthFxIe() As Boolean
            Get
                Return CType(Me("gUsrPthFxIe"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gUsrPthFxIe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property gUsrSqlStart() As Boolean
            Get
                Return CType(Me("gUsrSqlStart"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gUsrSqlStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property Kalendarisch() As Boolean
            Get
                Return CType(Me("Kalendarisch"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Kalendarisch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property lastdb() As String
            Get
                Return CType(Me("lastdb"), String)
            End Get
            Set(value As String)
                Me("lastdb") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LetzteDB0() As String
            Get
                Return CType(Me("LetzteDB0"), String)
            End Get
            Set(value As String)
                Me("LetzteDB0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank0() As String
            Get
                Return CType(Me("Datenbank0"), String)
            End Get
            Set(value As String)
                Me("Datenbank0") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank1() As String
            Get
                Return CType(Me("Datenbank1"), String)
            End Get
            Set(value As String)
                Me("Datenbank1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank2() As String
            Get
                Return CType(Me("Datenbank2"), String)
            End Get
            Set(value As String)
                Me("Datenbank2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank3() As String
            Get
                Return CType(Me("Datenbank3"), String)
            End Get
            Set(value As String)
                Me("Datenbank3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank4() As String
            Get
                Return CType(Me("Datenbank4"), String)
            End Get
            Set(value As String)
                Me("Datenbank4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank5() As String
            Get
                Return CType(Me("Datenbank5"), String)
            End Get
            Set(value As String)
                Me("Datenbank5") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank6() As String
            Get
                Return CType(Me("Datenbank6"), String)
            End Get
            Set(value As String)
                Me("Datenbank6") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datenbank7() As String
            Get
                Return CType(Me("Datenbank7"), String)
            End Get
            Set(value As String)
                Me("Datenbank7") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MainTreeWidth() As Integer
            Get
                Return CType(Me("MainTreeWidth"), Integer)
            End Get
            Set(value As Integer)
                Me("MainTreeWidth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property Rechtschreib() As Boolean
            Get
                Return CType(Me("Rechtschreib"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Rechtschreib") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property SgpClass20Massstab() As Integer
            Get
                Return CType(Me("SgpClass20Massstab"), Integer)
            End Get
            Set(value As Integer)
                Me("SgpClass20Massstab") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property SgpClassic20Size() As System.Drawing.Size
            Get
                Return CType(Me("SgpClassic20Size"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("SgpClassic20Size") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("01/01/2020 00:00:00")> _
        Public Property SgpExAnfang() As Date
            Get
                Return CType(Me("SgpExAnfang"), Date)
            End Get
            Set(value As Date)
                Me("SgpExAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SgpExAusschr() As Boolean
            Get
                Return CType(Me("SgpExAusschr"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SgpExAusschr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SgpExBreite() As Boolean
            Get
                Return CType(Me("SgpExBreite"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SgpExBreite") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("01/01/2020 00:00:00")> _
        Public Property SgpExEnde() As Date
            Get
                Return CType(Me("SgpExEnde"), Date)
            End Get
            Set(value As Date)
                Me("SgpExEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property SgpExFormat() As Integer
            Get
                Return CType(Me("SgpExFormat"), Integer)
            End Get
            Set(value As Integer)
                Me("SgpExFormat") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property SgpExHoehe() As Integer
            Get
                Return CType(Me("SgpExHoehe"), Integer)
            End Get
            Set(value As Integer)
                Me("SgpExHoehe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SgpExinkl() As Boolean
            Get
                Return CType(Me("SgpExinkl"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SgpExinkl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SgpExKomm() As Boolean
            Get
                Return CType(Me("SgpExKomm"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SgpExKomm") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SgpExTeil() As Boolean
            Get
                Return CType(Me("SgpExTeil"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SgpExTeil") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SgpExZeit() As Boolean
            Get
                Return CType(Me("SgpExZeit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SgpExZeit") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property showAsoInfo() As Boolean
            Get
                Return CType(Me("showAsoInfo"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showAsoInfo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property showGbAuswahl() As Integer
            Get
                Return CType(Me("showGbAuswahl"), Integer)
            End Get
            Set(value As Integer)
                Me("showGbAuswahl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property showGbMobi() As Boolean
            Get
                Return CType(Me("showGbMobi"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showGbMobi") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property showGbuInfo() As Boolean
            Get
                Return CType(Me("showGbuInfo"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showGbuInfo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property showGStfHinweis() As Boolean
            Get
                Return CType(Me("showGStfHinweis"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showGStfHinweis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property showMaDeletedItems() As Boolean
            Get
                Return CType(Me("showMaDeletedItems"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showMaDeletedItems") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property showNews() As String
            Get
                Return CType(Me("showNews"), String)
            End Get
            Set(value As String)
                Me("showNews") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property showOrgInfo() As Boolean
            Get
                Return CType(Me("showOrgInfo"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showOrgInfo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property showSgpInfo() As Boolean
            Get
                Return CType(Me("showSgpInfo"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showSgpInfo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property showSiGeAl() As Boolean
            Get
                Return CType(Me("showSiGeAl"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showSiGeAl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property showSiGeCl() As Boolean
            Get
                Return CType(Me("showSiGeCl"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showSiGeCl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property showTestDBWarning() As Boolean
            Get
                Return CType(Me("showTestDBWarning"), Boolean)
            End Get
            Set(value As Boolean)
                Me("showTestDBWarning") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property SigeAlterSize() As System.Drawing.Size
            Get
                Return CType(Me("SigeAlterSize"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("SigeAlterSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property SigeMasstabCl() As Integer
            Get
                Return CType(Me("SigeMasstabCl"), Integer)
            End Get
            Set(value As Integer)
                Me("SigeMasstabCl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property sppUrl() As String
            Get
                Return CType(Me("sppUrl"), String)
            End Get
            Set(value As String)
                Me("sppUrl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesAbmAnfang() As Boolean
            Get
                Return CType(Me("TagesAbmAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesAbmAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesAbmEnde() As Boolean
            Get
                Return CType(Me("TagesAbmEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesAbmEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesAbmVoraus() As Short
            Get
                Return CType(Me("TagesAbmVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesAbmVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesAmsAnfang() As Boolean
            Get
                Return CType(Me("TagesAmsAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesAmsAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesAmsEnde() As Boolean
            Get
                Return CType(Me("TagesAmsEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesAmsEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesAmsVoraus() As Short
            Get
                Return CType(Me("TagesAmsVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesAmsVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesAMVorsAnfang() As Boolean
            Get
                Return CType(Me("TagesAMVorsAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesAMVorsAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesAMVorsEnde() As Boolean
            Get
                Return CType(Me("TagesAMVorsEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesAMVorsEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesAMVorsVoraus() As Short
            Get
                Return CType(Me("TagesAMVorsVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesAMVorsVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property Tagesanzeige() As Boolean
            Get
                Return CType(Me("Tagesanzeige"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Tagesanzeige") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesDokEnde() As Boolean
            Get
                Return CType(Me("TagesDokEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesDokEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesDokVoraus() As Short
            Get
                Return CType(Me("TagesDokVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesDokVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesEignuAnfang() As Boolean
            Get
                Return CType(Me("TagesEignuAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesEignuAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesEignuEnde() As Boolean
            Get
                Return CType(Me("TagesEignuEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesEignuEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesEignuVoraus() As Short
            Get
                Return CType(Me("TagesEignuVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesEignuVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesObjektAnfang() As Boolean
            Get
                Return CType(Me("TagesObjektAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesObjektAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesObjektEnde() As Boolean
            Get
                Return CType(Me("TagesObjektEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesObjektEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesObjektVoraus() As Short
            Get
                Return CType(Me("TagesObjektVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesObjektVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesPSAAnfang() As Boolean
            Get
                Return CType(Me("TagesPSAAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesPSAAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesPSAEnde() As Boolean
            Get
                Return CType(Me("TagesPSAEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesPSAEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesPSAVoraus() As Short
            Get
                Return CType(Me("TagesPSAVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesPSAVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesQualiAnfang() As Boolean
            Get
                Return CType(Me("TagesQualiAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesQualiAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesQualiEnde() As Boolean
            Get
                Return CType(Me("TagesQualiEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesQualiEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesQualiVoraus() As Short
            Get
                Return CType(Me("TagesQualiVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesQualiVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSAlterAnfang() As Boolean
            Get
                Return CType(Me("TagesSAlterAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSAlterAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSAlterEnde() As Boolean
            Get
                Return CType(Me("TagesSAlterEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSAlterEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesSAlterVoraus() As Short
            Get
                Return CType(Me("TagesSAlterVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesSAlterVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSchulAnfang() As Boolean
            Get
                Return CType(Me("TagesSchulAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSchulAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSchulEnde() As Boolean
            Get
                Return CType(Me("TagesSchulEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSchulEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesSchulVoraus() As Short
            Get
                Return CType(Me("TagesSchulVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesSchulVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSClas20Anfang() As Boolean
            Get
                Return CType(Me("TagesSClas20Anfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSClas20Anfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSClas20Ende() As Boolean
            Get
                Return CType(Me("TagesSClas20Ende"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSClas20Ende") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesSClas20Voraus() As Short
            Get
                Return CType(Me("TagesSClas20Voraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesSClas20Voraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSClasAnfang() As Boolean
            Get
                Return CType(Me("TagesSClasAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSClasAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSClasEnde() As Boolean
            Get
                Return CType(Me("TagesSClasEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSClasEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesSClasVoraus() As Short
            Get
                Return CType(Me("TagesSClasVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesSClasVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSeldarioAnfang() As Boolean
            Get
                Return CType(Me("TagesSeldarioAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSeldarioAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesSeldarioEnde() As Boolean
            Get
                Return CType(Me("TagesSeldarioEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesSeldarioEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesSeldarioVoraus() As Short
            Get
                Return CType(Me("TagesSeldarioVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesSeldarioVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesUnterwAnfang() As Boolean
            Get
                Return CType(Me("TagesUnterwAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesUnterwAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesUnterwEnde() As Boolean
            Get
                Return CType(Me("TagesUnterwEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesUnterwEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesUnterwVoraus() As Short
            Get
                Return CType(Me("TagesUnterwVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesUnterwVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesUNWAnfang() As Boolean
            Get
                Return CType(Me("TagesUNWAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesUNWAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesUNWEnde() As Boolean
            Get
                Return CType(Me("TagesUNWEnde"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesUNWEnde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesUNWVoraus() As Short
            Get
                Return CType(Me("TagesUNWVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesUNWVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property Tagesvoraus() As Boolean
            Get
                Return CType(Me("Tagesvoraus"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Tagesvoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TagesVorgaengeAnfang() As Boolean
            Get
                Return CType(Me("TagesVorgaengeAnfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TagesVorgaengeAnfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property TagesVorgaengeVoraus() As Short
            Get
                Return CType(Me("TagesVorgaengeVoraus"), Short)
            End Get
            Set(value As Short)
                Me("TagesVorgaengeVoraus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property Terminanfang() As Boolean
            Get
                Return CType(Me("Terminanfang"), Boolean)
            End Get
            Set(value As Boolean)
                Me("Terminanfang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminArbeitsmittel() As Boolean
            Get
                Return CType(Me("TerminArbeitsmittel"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminArbeitsmittel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminArbmed() As Boolean
            Get
                Return CType(Me("TerminArbmed"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminArbmed") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminBaustellen() As Boolean
            Get
                Return CType(Me("TerminBaustellen"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminBaustellen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminDokumente() As Boolean
            Get
                Return CType(Me("TerminDokumente"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminDokumente") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminEignung() As Boolean
            Get
                Return CType(Me("TerminEignung"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminEignung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminObjekte() As Boolean
            Get
                Return CType(Me("TerminObjekte"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminObjekte") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminPSA() As Boolean
            Get
                Return CType(Me("TerminPSA"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminPSA") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminQualifikationen() As Boolean
            Get
                Return CType(Me("TerminQualifikationen"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminQualifikationen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminSchulungen() As Boolean
            Get
                Return CType(Me("TerminSchulungen"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminSchulungen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminSigealternative() As Boolean
            Get
                Return CType(Me("TerminSigealternative"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminSigealternative") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminSigeClassic() As Boolean
            Get
                Return CType(Me("TerminSigeClassic"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminSigeClassic") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminUNachweis() As Boolean
            Get
                Return CType(Me("TerminUNachweis"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminUNachweis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property TerminUnterweisungen() As Boolean
            Get
                Return CType(Me("TerminUnterweisungen"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TerminUnterweisungen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property upgradeUserConfig() As Boolean
            Get
                Return CType(Me("upgradeUserConfig"), Boolean)
            End Get
            Set(value As Boolean)
                Me("upgradeUserConfig") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property usrAmsVorlagen() As String
            Get
                Return CType(Me("usrAmsVorlagen"), String)
            End Get
            Set(value As String)
                Me("usrAmsVorlagen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property usrGui() As String
            Get
                Return CType(Me("usrGui"), String)
            End Get
            Set(value As String)
                Me("usrGui") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property usrLstPrgVersion() As String
            Get
                Return CType(Me("usrLstPrgVersion"), String)
            End Get
            Set(value As String)
                Me("usrLstPrgVersion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("758, 603")> _
        Public Property frmAmvUntersuchung() As System.Drawing.Size
            Get
                Return CType(Me("frmAmvUntersuchung"), System.Drawing.Size)
            End Get
            Set(value As System.Drawing.Size)
                Me("frmAmvUntersuchung") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial, 9pt")> _
        Public Property lblFont() As System.Drawing.Font
            Get
                Return CType(Me("lblFont"), System.Drawing.Font)
            End Get
            Set(value As System.Drawing.Font)
                Me("lblFont") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeKop() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeKop"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeKop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property frmSigeModulEin() As System.Drawing.Point
            Get
                Return CType(Me("frmSigeModulEin"), System.Drawing.Point)
            End Get
            Set(value As System.Drawing.Point)
                Me("frmSigeModulEin") = value
            End Set
        End Property
    End Class
End Namespace
