Partial Public Class Fortschrittsfenster
    ' Ein Fortschrittsfenster das nach dem Erzeugen geöffnet bleibt und sollte nach Beendigung des Vorganges geschlossen werden
    '   - FensterTitel kann angegeben werden, sollte aber nur eine überschreibung von "Bitte Warten ..." sein ("Daten auf Platte sichern")
    '   - Aktionstext steht im Fenster unter dem Balken
    '   - Anzahl der Schritte ist die Anzahl der Schritte bis zur Beendigung des Vorganges
    '   - AktionsTexte vorn und hinten um das Inkrement herum also ! Daten von [Laufvariable] von [Inkrement]  " 
    '     könnte der Text "Je Messe : Daten je Aussteller einlesen" sein.
    '     Laufvariable ist der jeweilgige Schritt, der einzelne Schritt also 1. Wiederholung = Schritt 1
    '     der Text wandert auf 2 Zeilen

    ' Beendigung des Bildschirmes durch Aufruf der Close Methode

    Inherits ASBasisFenster

#Region "Klassenvariablen (privat)"
#Region "0. Deklarationsteil"

    ''' <summary>
    ''' Raised by a click on the cancel button or on the window itself. A handler must set
    ''' VorgangSollAbgebrochenWerden to True for the window to close.
    ''' </summary>
    Public Event AbbrechenButtenWurdeGedrückt(ByVal sender As Fortschrittsfenster)
    ''' <summary>
    ''' False by default, so a click only notifies the caller and the window stays open.
    ''' </summary>
    Private _VorgangSollAbgebrochenWerden As Boolean = False

    Private _AnzahlSchritte As Integer
    Private _BlaVonBlubbTextHinten As String
    Private _BlaVonBlubbTextVorn As String

#End Region

#End Region

#Region "Klassenvariablen (öffentlich)"
#Region "1. Eigenschaften (Properties)"
    Public WriteOnly Property VorgangSollAbgebrochenWerden() As Boolean
        Set(ByVal value As Boolean)
            _VorgangSollAbgebrochenWerden = value
        End Set
    End Property
    Public Property AnzahlSchritte() As Integer
        Get
            Return _AnzahlSchritte
        End Get
        Set(ByVal value As Integer)
            _AnzahlSchritte = value
            ' Keeps the bar's Maximum equal to the step count that SetWert clamps against and
            ' Inkrementieren prints.
            pbFortschritt.Maximum = _AnzahlSchritte
        End Set
    End Property
    Public WriteOnly Property Aktionstext() As String
        Set(ByVal value As String)
            lblInfotext.Text = value & "..."
            ' Refresh repaints right away, because the caller's work usually blocks the message
            ' loop.
            Me.Refresh()
        End Set
    End Property
    Public Property AktionsTextVorn() As String
        Get
            Return _BlaVonBlubbTextVorn
        End Get
        Set(ByVal value As String)
            _BlaVonBlubbTextVorn = value
        End Set
    End Property
    Public Property AktionsTextHinten() As String
        Get
            Return _BlaVonBlubbTextHinten
        End Get
        Set(ByVal value As String)
            _BlaVonBlubbTextHinten = value
        End Set
    End Property
#End Region
#End Region

#Region "Klassenfunktionen (privat)"
#Region "1. Controls"
    Private WithEvents btnAbbrechen As TsButton
#End Region
#End Region

#Region "Klassenfunktionen (öffentlich)"
#Region "1. Methoden (Sub/Function)"
#Region "New - Sub"
    ''' <summary>
    ''' Text-driven variant: the bar is hidden and the label moves up into its place. The window is
    ''' shown without waiting, so the caller must close it with Schließen. Errors are only shown in
    ''' a message box, so the object may come back partly set up.
    ''' </summary>
    Public Sub New(ByVal Aktionstext As String, Optional ByVal AbbrechenButtonAnzeigen As Boolean = True)
        ' Textgesteuert
        ' Die Eigenschaft Cursor des Dialogs wird befristet auf WaitCursor gesetzt
        ' Die urspüngliche Cursoreigenschaft wird daher wieder zurückgesetzt
        Try
            InitializeComponent()
            Me.Cursor = Cursors.WaitCursor
            pbFortschritt.Visible = False
            lblInfotext.Top = pbFortschritt.Top
            lblInfotext.Text = Aktionstext & "..."
            Me.Height = 200
            ' Without the button, btnAbbrechen stays Nothing and only a click on the window raises
            ' the event.
            If AbbrechenButtonAnzeigen Then btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Abbrechen", Fußleiste, 5, -1)
            Me.Show()
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Modul/Formular: " & Name & " - New", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Count-driven variant with 100 steps by default. Because every parameter is optional, New()
    ''' with no arguments also lands here.
    ''' </summary>
    Public Sub New(Optional ByVal AnzahlSchritte As Integer = 100,
                   Optional ByVal BlaVonBlubbTextVorn As String = "",
                   Optional ByVal BlaVonBlubbTextHinten As String = "",
                   Optional ByVal AbbrechenButtonAnzeigen As Boolean = True)
        ' Zahlengesteuert
        ' Die Eigenschaft Cursor des Dialogs wird befristet auf WaitCursor gesetzt
        ' Die urspüngliche Cursoreigenschaft wird daher wieder zurückgesetzt
        Try
            InitializeComponent()
            Me.Cursor = Cursors.WaitCursor
            _AnzahlSchritte = AnzahlSchritte
            _BlaVonBlubbTextVorn = BlaVonBlubbTextVorn
            _BlaVonBlubbTextHinten = BlaVonBlubbTextHinten
            pbFortschritt.Minimum = 0
            pbFortschritt.Maximum = AnzahlSchritte
            If AbbrechenButtonAnzeigen Then btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Abbrechen", Fußleiste, 5, -1)
            Me.Show()
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Modul/Formular: " & Name & " - New", MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region "SetWert - Sub"
    Public Sub SetWert(ByVal Wert As Integer)
        ' Setzt den Fortschritt auf die Anzahl der Schritte (Wert)
        Try
            ' Only the upper end is clamped. A value below 0 makes the bar throw, and
            ' Fehlermeldung reports it.
            If Wert > _AnzahlSchritte Then Wert = _AnzahlSchritte
            pbFortschritt.Value = Wert
            Me.Refresh()
            Me.Focus()
        Catch ex As Exception
            Fehlermeldung(ex, "Fortschrittsfenster", "SetWert")
        End Try
    End Sub
#End Region

#Region "Wert - Function"
    ''' <summary>
    ''' If reading fails, the function returns 0, the default for Integer.
    ''' </summary>
    Public Function Wert() As Integer
        ' Gibt den momentanen Fortschritt zurück
        Try
            Return pbFortschritt.Value
        Catch ex As Exception
            Fehlermeldung(ex, "Fortschrittsfenster", "Wert")
        End Try
    End Function
#End Region

#Region "Inkrementieren - Function"
    Public Sub Inkrementieren()
        ' Fortschritt um einen Schritt erhöhen
        Try
            ' This is not clamped. Past Maximum the assignment throws, and every further call
            ' shows the message box.
            pbFortschritt.Value += 1
            ' In VB, Nothing equals "", so an unset prefix also gives the default text, e.g.
            ' "Element 3 von 10 gelesen...". Otherwise the text is prefix, " 3 von 10 ", suffix.
            If _BlaVonBlubbTextVorn = "" Then
                lblInfotext.Text = "Element " & pbFortschritt.Value & " von " & pbFortschritt.Maximum & " gelesen..."
            Else
                lblInfotext.Text = _BlaVonBlubbTextVorn & " " & pbFortschritt.Value & " von " & pbFortschritt.Maximum & " " &
                                   _BlaVonBlubbTextHinten
            End If

            Me.Refresh()
            Me.Focus()
            ' DoEvents lets a cancel click be handled here. The event handler can therefore run
            ' inside this call, in the middle of the caller's loop.
            Application.DoEvents()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Modul/Formular: " & Name & " - Inkrementieren", MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region "btnAbbrechen_Click - Sub"
    Private Sub btnAbbrechen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAbbrechen.Click
        ' Cursor auf Standard zurücksetzen und fenster schließen
        Try
            ' Raised before the check so the handler can set the flag in time.
            RaiseEvent AbbrechenButtenWurdeGedrückt(Me)
            If _VorgangSollAbgebrochenWerden Then
                Me.Cursor = Cursors.Default
                Me.Close()
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "Fortschrittsfenster", "btnAbbrechen_Click")
        End Try
    End Sub
#End Region

#Region "Schließen - Sub"
    ''' <summary>
    ''' Closes and disposes the window, so the instance must not be used afterwards.
    ''' </summary>
    Public Sub Schließen()
        ' Das darf noch durch den Aufrufer durchgeführt werden
        Try
            Me.Cursor = Cursors.Default
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            Fehlermeldung(ex, "Fortschrittsfenster", "Schließen")
        End Try
    End Sub
#End Region

#End Region
#End Region

#Region "Ereignisse (Events)"
    ''' <summary>
    ''' A click anywhere on the window acts like the cancel button, even when no button is shown.
    ''' </summary>
    Private Sub Fortschrittsfenster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        RaiseEvent AbbrechenButtenWurdeGedrückt(Me)
        If _VorgangSollAbgebrochenWerden Then
            Me.Cursor = Cursors.Default
            Me.Close()
        End If
    End Sub
#End Region
End Class
