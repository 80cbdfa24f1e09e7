''' <summary>
''' Wraps a date picker named Datum so it can show an empty-looking blank state and be filled from
''' the keyboard or from a linked second jvDatum. Delete switches the picker to a custom format of
''' spaces and dots. Typing a digit in that state, opening the drop-down, or entering the picker
''' brings a real date back, and closing the drop-down restores the short format. The picker's key,
''' change and close events are passed on as this control's own events, and Tastensperren restricts
''' typing to the full stop and Delete. Exceptions in the handlers go to clsJvErr.jvErr instead of
''' propagating.
''' </summary>
Public Class jvDatum

    Public Event DatumSchliessen()
    Public Event Tastendruck()
    Public Event aktualisiert()

    Public Event tasteAuf(sender As Object, e As KeyEventArgs)

    ''' <summary>
    ''' mAnderesDatum is the linked picker whose date is offered on entry; when it is Nothing, Now
    ''' is used instead.
    ''' </summary>
    Dim mDavor As Boolean, mAnderesDatum As jvDatum = Nothing
    Public Tastensperren As Boolean = False
    Dim mJvFormat As String
    ''' <summary>
    ''' True between DropDown and CloseUp, and also writable from outside through IstAufgeklappt.
    ''' </summary>
    Dim mAufgeklappt As Boolean

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    Public WriteOnly Property Tooltiptext() As String
        Set(value As String)
            ' The tooltip is attached to the inner picker, so it appears when hovering over the
            ' date field itself.
            Me.ToolTip1.SetToolTip(Datum, value)
        End Set
    End Property

    Private Sub jvDatum_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mAufgeklappt = False
    End Sub

    Private Sub Datum_CloseUp(sender As Object, e As EventArgs) Handles Datum.CloseUp
        Try
            With Datum
                .Format = DateTimePickerFormat.Short
                ' With Format set to Short, the picker displays the system short date, and
                ' mJvFormat is only kept in CustomFormat. Replacing the blank string here also
                ' ends the blank state, because DatumKP recognizes blanks by that exact custom
                ' string.
                .CustomFormat = mJvFormat
                mAufgeklappt = False
            End With
            RaiseEvent DatumSchliessen()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Da ist was schief gegangen")
        End Try
    End Sub

    Public Property AnderesDatum As jvDatum
        Get
            Return mAnderesDatum
        End Get
        Set(value As jvDatum)
            mAnderesDatum = value
        End Set
    End Property

    Public Property Davor() As Boolean
        Get
            Return mDavor
        End Get
        Set(value As Boolean)
            mDavor = value
        End Set
    End Property

    Public Property IstAufgeklappt As Boolean
        Get
            Return mAufgeklappt
        End Get
        Set(value As Boolean)
            mAufgeklappt = value
        End Set
    End Property

    Public Property jvFormat As String
        Get
            Return mJvFormat
        End Get
        Set(value As String)
            mJvFormat = value
        End Set
    End Property

    Private Sub Datum_ValueChanged(sender As Object, e As EventArgs) Handles Datum.ValueChanged
        RaiseEvent aktualisiert()
    End Sub

    Private Sub Datum_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Datum.KeyPress

        Try
            ' With locking on, every character except the full stop is swallowed here, and every
            ' key except Delete is swallowed in KeyDown, so the date can still be blanked but not
            ' typed.
            If Tastensperren = True Then
                ' With typing locked, only the full stop reaches DatumKP.
                If e.KeyChar <> "."c Then
                    e.Handled = True
                    Exit Sub
                End If
            End If

            Call DatumKP(e)
            ' After DatumKP, OnKeyPress raises this control's own KeyPress with the same
            ' arguments, so listeners see the key as DatumKP left it.
            MyBase.OnKeyPress(e)
            RaiseEvent Tastendruck()
            Datum.Focus()

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Hier ist ein Fehler")
        End Try

    End Sub


    Private Sub Datum_KeyDown(sender As Object, e As KeyEventArgs) Handles Datum.KeyDown

        If Tastensperren = True Then
            If e.KeyCode <> Keys.Delete Then
                e.Handled = True
                Exit Sub
            End If
        End If

        Call DatumKD(e)
        RaiseEvent Tastendruck()
        MyBase.OnKeyDown(e)

    End Sub

    Private Sub DatumKD(e As KeyEventArgs)

        Try

            Select Case e.KeyCode
                Case Keys.Delete
                    Datum.Format = DateTimePickerFormat.Custom
                    ' Value still holds today; only the display looks empty.
                    Datum.CustomFormat = "  .  .    "
                    Datum.Value = Today()
            End Select

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Hier ist ein Fehler aufgetaucht")
        End Try

    End Sub
    Private Sub DatumKP(e As KeyPressEventArgs)

        Try

            With Datum
                Select Case .CustomFormat
                    Case Is = "  .  .    " 'Wenn Custom format anzeigt
                        Dim ontap As Boolean
                        'ist eine Zahl EingabeBewertung
                        ontap = e.KeyChar >= "0" And e.KeyChar <= "9"
                        If ontap = True Then
                            If .CustomFormat = "  .  .    " Then
                                'wenn Custom noch DEFAULT-anzeigt dann ändern
                                .CustomFormat = mJvFormat
                                .Format = DateTimePickerFormat.Short
                                ' The digit becomes the day of the current month and year: typing
                                ' 7 in March gives 7 March. Typing 0 gives day 0, which DateSerial
                                ' rolls back to the last day of the previous month.
                                .Value = DateSerial(Now.Year, Now.Month, CInt(e.KeyChar.ToString))
                            End If
                        End If
                End Select
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Es ist ein Fehler aufgetaucht")
        End Try

    End Sub

    Private Sub Datum_DropDown(sender As Object, e As EventArgs) Handles Datum.DropDown

        Try

            Me.mAufgeklappt = True

            With Datum
                ' Opening the calendar from the blank state (Format Custom) starts it at Now; the
                ' format stays Custom until CloseUp.
                If .Value = #12:00:00 AM# Or Datum.Format = DateTimePickerFormat.Custom Then
                    .Value = Now
                End If
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "Es ist ein Fehler aufgetaucht")
        End Try

    End Sub

    Public Sub Aufklappen()
        Datum.Focus()
        ' Alt+Down goes to whichever control has focus, so the Focus call before it is required.
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub Datum_Enter(sender As Object, e As EventArgs) Handles Datum.Enter

        Try
            With Datum
                If .Value.Date = #12:00:00 AM# Then
                    With Datum
                        .Value = Now()
                        .Update()
                        Me.Update()
                    End With

                End If
                ' A picker at today's date counts as unset. It takes the linked picker's date if
                ' that one is set and not today; for example, a linked 15 March makes this one 15
                ' March. Otherwise it takes Now.
                If Datum.Value = #12:00:00 AM# Or Datum.Value.Date = Now.Date Then
                    If mAnderesDatum Is Nothing Then
                        Datum.Value = Now
                    Else
                        If mAnderesDatum.Datum.Value <> #12:00:00 AM# And mAnderesDatum.Datum.Value <> #12:00:00 AM# And mAnderesDatum.Datum.Value.Date <> Now.Date Then
                            Datum.Value = mAnderesDatum.Datum.Value
                        Else
                            Datum.Value = Now
                        End If
                    End If

                End If
            End With

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "hier ist ein Fehler aufgetreten")
        End Try

    End Sub

    Private Sub Datum_KeyUp(sender As Object, e As KeyEventArgs) Handles Datum.KeyUp

        ' sender here is the inner picker, not this control.
        RaiseEvent tasteAuf(sender, e)

    End Sub
End Class
