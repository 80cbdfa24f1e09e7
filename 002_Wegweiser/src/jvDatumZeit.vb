' Wraps a date picker named Datum that can be cleared and can borrow its value from a partner
' control in AnderesDatum. Delete switches the picker to the "MMMM YYYY" custom format. Later key
' presses and the partner's handlers check for that format as a marker and restore the format
' stored in jvFormat. Closing the drop-down or leaving the picker raises DatumSchliessen, and
' value changes raise Wertneu.
Imports lorreVel

Public Class jvDatumZeit

    ''' <summary>
    ''' Holds the value exposed through Davor and is not read anywhere else here.
    ''' </summary>
    Dim älterAkzeptieren As Boolean
    Public Property AnderesDatum As jvDatumZeit = Nothing
    ''' <summary>
    ''' The display format that every restore from the "MMMM YYYY" marker writes back, including
    ''' into the partner control.
    ''' </summary>
    Dim wJvFormat As String
    Dim wDatumAufgeklappt As Boolean


    Public Event DatumSchliessen()
    Public Event Tastendruck()
    Public Event Wertneu()

    Sub New()
        InitializeComponent()
    End Sub

    Public Property Davor As Boolean
        Get
            Davor = älterAkzeptieren
        End Get
        Set(ByVal Wert As Boolean)
            älterAkzeptieren = Wert
        End Set
    End Property


    Public Overloads Property jvFormat As String
        Get
            jvFormat = wJvFormat
        End Get
        Set(ByVal Wert As String)
            wJvFormat = Wert
        End Set
    End Property


    Public Property IstAufgeklappt As Boolean
        Get
            IstAufgeklappt = wDatumAufgeklappt
        End Get
        Set(value As Boolean)
            wDatumAufgeklappt = value
        End Set
    End Property


    ''' <summary>
    ''' When the partner is showing the marker, it gets this control's format and a copy of this
    ''' value.
    ''' </summary>
    Private Sub Datum_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Datum.KeyPress
        KeyPress(e)
        MyBase.OnKeyPress(e)
        If Not (AnderesDatum Is Nothing) Then
            If AnderesDatum.Datum.CustomFormat = "MMMM YYYY" Then
                AnderesDatum.Datum.Format = DateTimePickerFormat.Custom
                AnderesDatum.Datum.CustomFormat = wJvFormat
                AnderesDatum.Datum.Value = Datum.Value
            End If
        End If
        RaiseEvent Tastendruck()
        Datum.Focus()
    End Sub


    Private Sub Datum_KeyDown(sender As Object, e As KeyEventArgs) Handles Datum.KeyDown
        KeyDown(e)
        RaiseEvent Tastendruck()
        MyBase.OnKeyDown(e)
    End Sub

    Private Sub Datum_CloseUp(sender As Object, e As System.EventArgs) Handles Datum.CloseUp
        ' 8 is DateTimePickerFormat.Custom, so CustomFormat takes effect.
        Datum.Format = 8
        Datum.CustomFormat = wJvFormat
        IstAufgeklappt = False
        RaiseEvent DatumSchliessen()
    End Sub


    Private Sub KeyDown(e As KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            Datum.Format = 8
            Datum.CustomFormat = "MMMM YYYY"
            Datum.Value = Today
        End If
    End Sub


    ''' <summary>
    ''' Typing a digit while the marker is shown jumps to that day of the current month. '7' gives
    ''' the 7th, and '0' is raised to day 1 by Math.Max.
    ''' </summary>
    Private Sub KeyPress(e As System.Windows.Forms.KeyPressEventArgs)
        If Datum.CustomFormat = "MMMM YYYY" Then
            If (e.KeyChar >= "0"c And e.KeyChar <= "9"c) Then
                If Datum.CustomFormat = "MMMM YYYY" Then
                    Datum.CustomFormat = wJvFormat
                    Datum.Value = DateSerial(Now.Year(), Now.Month(), Math.Max(1, CInt(e.KeyChar.ToString)))
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' This event is also raised by CloseUp, so closing the drop-down and then leaving raises it
    ''' twice.
    ''' </summary>
    Private Sub Datum_Leave(sender As Object, e As System.EventArgs) Handles Datum.Leave
        RaiseEvent DatumSchliessen()
    End Sub

    Private Sub Datum_ValueChanged(sender As Object, e As System.EventArgs) Handles Datum.ValueChanged
        RaiseEvent Wertneu()
    End Sub

    Private Sub jvDatumUhrzeit_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        wDatumAufgeklappt = False
        Datum.Value = Now
    End Sub

    Private Sub Datum_DropDown(sender As Object, e As EventArgs) Handles Datum.DropDown
        wDatumAufgeklappt = True
        ' A picker still holding the fixed 1899.12.30 date opens on the current time.
        If Datum.Value.Date = "1899.12.30" Then
            Datum.Value = Now
        End If
    End Sub

    ''' <summary>
    ''' If this picker holds the fixed date or today, it takes the partner's value when that value
    ''' is neither. Otherwise it takes the current time. Exceptions are passed to clsJvErr.jvErr.
    ''' </summary>
    Private Sub Datum_Enter(sender As Object, e As EventArgs) Handles Datum.Enter
        Try
            If Datum.Value = "1899.12.30" Or Datum.Value.Date = Now.Date Then
                If Not (AnderesDatum Is Nothing) AndAlso (AnderesDatum.Datum.Value <> "1899.12.30" And AnderesDatum.Datum.Value.Date <> Now.Date) Then
                    Datum.Value = AnderesDatum.Datum.Value
                Else
                    Datum.Value = Now
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub


End Class
