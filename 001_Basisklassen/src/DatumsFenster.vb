''' <summary>
''' Kalender ohne Zeit, mit dem Datum vom Typ String gefüllt werden kann
''' Kann in Texteingabefelder implementiert werden, so dass dort auch ein Datum angegeben besteht.
''' </summary>
Public Class DatumsFenster
    ''' <summary>
    ''' Until a date is picked or cleared, DatumLang, DatumUhrzeit and DatumUhrzeitLang are Nothing.
    ''' </summary>
    Private _Datum As String
    Private _DatumLang As String
    Private _DatumUhrzeit As String
    Private _DatumUhrzeitLang As String
    Public Property Datum() As String
        Get
            Return _Datum
        End Get
        Set(ByVal value As String)
            Try
                ' A value that does not convert to Date leaves both the calendar and Datum
                ' unchanged, and no error is shown.
                Me.MonthCalendar.SelectionStart = CType(value, Date)
                _Datum = value
            Catch ex As Exception

            End Try
        End Set
    End Property
    Public ReadOnly Property DatumLang() As String
        Get
            Return _DatumLang
        End Get
    End Property
    Public ReadOnly Property DatumUhrzeit() As String
        Get
            Return _DatumUhrzeit
        End Get
    End Property
    Public ReadOnly Property DatumUhrzeitLang() As String
        Get
            Return _DatumUhrzeitLang
        End Get
    End Property
    ''' <summary>
    ''' Konstruktor, bei dem das Fenster an der Position des Cursors angezeigt wird.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' This takes effect because StartPosition is Manual.
        Me.Location = Cursor.Position
    End Sub
    Private Sub MonthCalendar_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar.DateSelected
        DatumÜbernehmen()
    End Sub

    Private Sub btnLöschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLöschen.Click
        ' Clearing also returns OK, so callers tell it apart by an empty Datum.
        _Datum = ""
        _DatumLang = ""
        _DatumUhrzeit = ""
        _DatumUhrzeitLang = ""
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Das mit dem Mauszeiger angekreuzte Datum in die Felder übernehmen, ohne Uhrzeit
    ''' Schließt auch das Fenster.
    ''' </summary>
    Protected Sub DatumÜbernehmen()
        Try
            ' Day and month have no leading zeros and the year keeps its last two digits (d.M.yy).
            ' DatumLang keeps all four year digits.
            Me._Datum = Me.MonthCalendar.SelectionStart.Day & "." & Me.MonthCalendar.SelectionStart.Month & "." & Me.MonthCalendar.SelectionStart.Year.ToString.Substring(2)
            Me._DatumLang = Me.MonthCalendar.SelectionStart.Day & "." & Me.MonthCalendar.SelectionStart.Month & "." & Me.MonthCalendar.SelectionStart.Year
            ' The date as above, followed by the time part of the selection in the current culture's format.
            Me._DatumUhrzeit = Me._Datum & " " & Me.MonthCalendar.SelectionStart.ToShortTimeString
            Me._DatumUhrzeitLang = Me._DatumLang & " " & Me.MonthCalendar.SelectionStart.ToLongTimeString
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Fehlermeldung(ex, "DatumsFenster", "DatumÜbernehmen")
        End Try
    End Sub

End Class
