' Konstruktor, Eigenschaften und Ereignisse, über die das Hauptprogramm (002) das Gefährdungsfenster
' anlegt, vor dem Öffnen einstellt, nach dem Schließen ausliest und auf seine Ereignisse hört.
Partial Public Class frmGefährdungsfenster
    Inherits System.Windows.Forms.Form

#Region "Ereignisse"
    ''' <summary>
    ''' Beim Schließen mit der Nummer der Beurteilung; das Hauptprogramm gibt damit die Sperre frei.
    ''' </summary>
    Public Event WirdGeschlossen As WirdGeschlossenEventHandler
    Public Event BegehungBearbeiten As BegehungBearbeitenEventHandler
    Public Event gbDoksDrucken As gbDoksDruckenEventHandler
    Public Event Dokumenteverknuepfen As DokumenteverknuepfenEventHandler
    Public Event gbEventDragDrop As gbEventDragDropEventHandler
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Gef: die Datenbank der Beurteilungen (GefVerbindung), Bausteine: die der Bausteine (DATBAUNEU).
    ''' Beide gelten für alle Teile, die über GefGlobales lesen.
    ''' </summary>
    Public Sub New(ByVal Gef As lorreVel.DatenbankVerbindung, ByVal Bausteine As lorreVel.DatenbankVerbindung)
        GefVerbindung = Gef
        DATBAUNEU = Bausteine

        InitializeComponent()

        ' Listen, die der Code liest und füllt, aber nirgends anlegt.
        _searchTerms = New List(Of String)
        _changedNodeTexts = New SortedList(Of Integer, String)
        _measureContents = New List(Of clsCpMass.cpMasContent)
        _currentContent = New clsCpMass.cpMasContent

        AddHandler Me.Load, AddressOf InitializeForm
        AddHandler HazardAssessmentWordItem.Click, AddressOf CreateWordReport
        AddHandler HazardAssessmentReportItem.Click, AddressOf Ausgabe
        AddHandler chkMassnahmeinBearbeitung.CheckedChanged, AddressOf UpdateMultiButtonTooltips
        AddHandler btnMassnahmeBearbeitung.Click, AddressOf OnCancelClicked
        AddHandler btnMassnahmeReset.Click, AddressOf OnEditModeClicked
        AddHandler SubcontractorComboBox.KeyUp, AddressOf OnSecondFieldKeyDown
        AddHandler SubcontractorComboBox.TextUpdate, AddressOf OnDefaultOptionChanged
        AddHandler datRealisierung.Datum.KeyUp, AddressOf OnToolTargetKeyDown
        AddHandler txtKommentar.KeyUp, AddressOf OnNoteTextKeyDown
    End Sub
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Die Nummer der Beurteilung: vor dem Öffnen die zu bearbeitende, nach dem Schließen die bearbeitete,
    ''' bei einer neuen die von CreateNewAssessment angelegte.
    ''' </summary>
    Public Property ObjId As Integer
        Get
            Return AktuelleGefBUNr
        End Get
        Set(ByVal value As Integer)
            AktuelleGefBUNr = value
        End Set
    End Property

    ''' <summary>
    ''' Neu legt beim Laden eine Beurteilung an, jede andere Art liest die mit ObjId.
    ''' </summary>
    Public WriteOnly Property ObjAction As EditMode
        Set(ByVal value As EditMode)
            _editMode = value
        End Set
    End Property

    ''' <summary>
    ''' Die Berechtigung im Fenster: erst Stufe 2 darf ändern.
    ''' </summary>
    Public WriteOnly Property GefBerechtigung As Integer
        Set(ByVal value As Integer)
            _accessLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Die Organisationseinheit, der eine neue Beurteilung zugeordnet wird; beim Lesen einer Beurteilung
    ''' die ihre.
    ''' </summary>
    Public OrgUnit As Integer

    Public WriteOnly Property Editorrecht As Integer
        Set(ByVal value As Integer)
            GefEditorRecht = value
        End Set
    End Property

    Public WriteOnly Property EditorLoeFrage As Boolean
        Set(ByVal value As Boolean)
            GefEditorLoeFrage = value
        End Set
    End Property

    ''' <summary>
    ''' Vor dem Löschen einer Maßnahme nachfragen.
    ''' </summary>
    Public Property MassLoe As Boolean
        Get
            Return gMassLoeAbfrage
        End Get
        Set(ByVal value As Boolean)
            gMassLoeAbfrage = value
        End Set
    End Property

    Public Property MassSpeichern As Boolean
        Get
            Return gMassSpeichern
        End Get
        Set(ByVal value As Boolean)
            gMassSpeichern = value
        End Set
    End Property

    Public Property MassBearbeiten As Boolean
        Get
            Return gMassBearbeiten
        End Get
        Set(ByVal value As Boolean)
            gMassBearbeiten = value
        End Set
    End Property

    ''' <summary>
    ''' Beim Laden die Auswahl der alten Maßnahmen anbieten; ShowOldMassSelection schaltet es ab, wenn der
    ''' Anwender das wählt.
    ''' </summary>
    Public Property showOldMass As Boolean
        Get
            Return gBolGefShowOldMass
        End Get
        Set(ByVal value As Boolean)
            gBolGefShowOldMass = value
        End Set
    End Property

    Public WriteOnly Property LiDatenbanken As SortedList(Of String, Integer)
        Set(ByVal value As SortedList(Of String, Integer))
            GefLIAlleSqlDatenbanken = value
        End Set
    End Property

    Public WriteOnly Property UserDocPath As String
        Set(ByVal value As String)
            gUserDocpath = value
        End Set
    End Property

    Public WriteOnly Property UserDataPath As String
        Set(ByVal value As String)
            gUserDataPath = value
        End Set
    End Property

    Public WriteOnly Property PathFixed As Boolean
        Set(ByVal value As Boolean)
            gPathFixedDc = value
        End Set
    End Property

    Public WriteOnly Property StrMisc As String
        Set(ByVal value As String)
            gStrMisc = value
        End Set
    End Property

    Public WriteOnly Property StrLLPfad As String
        Set(ByVal value As String)
            gStrLlPfad = value
        End Set
    End Property

    Public WriteOnly Property ReportDef As String
        Set(ByVal value As String)
            gRepDef = value
        End Set
    End Property

    Public WriteOnly Property Rechtschreib As Boolean
        Set(ByVal value As Boolean)
            Rechtschreibung = value
        End Set
    End Property

    Public WriteOnly Property AmsIstScharf As Boolean
        Set(ByVal value As Boolean)
            GefGlobales.AmsIstScharf = value
        End Set
    End Property

    Public WriteOnly Property AmsLogoDatei As String
        Set(ByVal value As String)
            GefGlobales.amsBild = value
        End Set
    End Property

    ''' <summary>
    ''' Die Module, die eine neue Beurteilung bekommt; CreateNewAssessment setzt sie in seine Abfrage ein.
    ''' </summary>
    Public Property txtGbModule As String
        Get
            Return GefGlobales.txtGbModule
        End Get
        Set(ByVal value As String)
            GefGlobales.txtGbModule = value
        End Set
    End Property
#End Region

#Region "Schließen"
    Private Sub OnCloseButtonClick(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub frmGefährdungsfenster_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RaiseEvent WirdGeschlossen(AktuelleGefBUNr)
    End Sub
#End Region

End Class
