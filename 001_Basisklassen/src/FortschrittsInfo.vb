''' <summary>
''' Fügt ein Element zur Aufzählung tagelaufender Vorgänge über die Proceedure Add hinzu
''' </summary>
Public Class Fortschrittsinfo
    Private _AnzahlSchritte As Integer
    Private _FortschrittsFenster As FortschrittsInfoFenster
    Dim EigentlicherText As String
    Public Property AnzahlSchritte() As Int32
        Get
            Return _AnzahlSchritte
        End Get
        Set(ByVal value As Int32)
            _AnzahlSchritte = value
            ' Every line shares the window's single bar, so the last Maximum set here applies to
            ' all lines.
            _FortschrittsFenster.pbFortschritt.Maximum = value
            Me.Refresh()
        End Set
    End Property
    Public Property FortschrittsFenster() As FortschrittsInfoFenster
        Get
            Return _FortschrittsFenster
        End Get
        Set(ByVal value As FortschrittsInfoFenster)
            _FortschrittsFenster = value
        End Set
    End Property
    ''' <summary>
    ''' Initialisiert einen Fortschrittsinfo und entfernt die Beschriftung
    ''' </summary>
    Public Sub New(ByRef FortschrittsFenster As FortschrittsInfoFenster, _
                   ByVal Text As String, _
                   Optional ByVal AnzahlSchritte As Integer = 1)
        _FortschrittsFenster = FortschrittsFenster
        _AnzahlSchritte = AnzahlSchritte
        ' Maximum is set before InitializeComponent, so the window must already exist; Nothing
        ' throws here.
        _FortschrittsFenster.pbFortschritt.Maximum = _AnzahlSchritte
        InitializeComponent()
        EigentlicherText = Text
        ' The trailing dots mark a running step; WarErfolgreich and Fehlgeschlagen restore
        ' EigentlicherText.
        Beschreibung.Text = Text & "..."
        Beschreibung.Visible = False
        FortschrittsFenster.Add(Me)
    End Sub
    ''' <summary>
    '''  Zeigt die Beschriftung an, setzt den Fortschrittsbalken zurück
    ''' </summary>
    Sub Beginnt()
        Beschreibung.Visible = True
        _FortschrittsFenster.pbFortschritt.Value = 0
        Me.Refresh()
    End Sub
    ''' <summary>
    '''  Läßt den Balken eine Einheit wachsen
    ''' </summary>
    Sub Inkrementieren(Optional ByVal Wert As Integer = 1)
        Try
            ' A value past Maximum throws, is swallowed silently and leaves the bar unchanged.
            _FortschrittsFenster.pbFortschritt.Value += Wert
            _FortschrittsFenster.Refresh()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Setzt den Haken bei erfolgreich
    ''' </summary>
    Sub WarErfolgreich(Optional ByVal ErgebnisText As String = "")
        Me.Erfolgreich.Visible = True
        Me.Beschreibung.Text = EigentlicherText
        Ergebnis.Text = ErgebnisText
        If ErgebnisText <> "" Then
            ' Only a nonempty result widens the window to this line plus 20, e.g. 557 gives 577.
            _FortschrittsFenster.Width = Me.Width + 20
        End If
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Setzt den Haken bei erfolgreich entfernt
    ''' </summary>
    Sub Fehlgeschlagen(Optional ByVal ErgebnisText As String = "fehlgeschlagen")
        Erfolgreich.Visible = True
        ' The designer leaves the box checked, so only failure changes its state.
        Erfolgreich.Checked = False
        Me.Beschreibung.Text = EigentlicherText
        Ergebnis.Text = ErgebnisText
        If ErgebnisText <> "" Then
            _FortschrittsFenster.Width = Me.Width + 20
        End If
        Me.Refresh()
    End Sub
End Class
