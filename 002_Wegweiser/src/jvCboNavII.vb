' A navigation bar that binds a combo box to jvCboNavLst, a list of Id/Text records, and steps
' through it with previous and next buttons. Both buttons go through vor_zur, which moves the
' selection by one or plays a sound at either end. Each selection change raises indexChanged, but
' only once the host has set bolInit to True. After changing the list, the host calls Verbinden to
' rebind it, and UpdateItem renames entries by Id while the event is held back.
Option Explicit On
Option Strict On
Imports jvLicense

Public Class jvCboNavII

    ''' <summary>
    ''' Gates indexChanged, so selection changes made while binding the list do not reach the host.
    ''' </summary>
    Public bolInit As Boolean = False                             ' Ersteinmal nicht initialisiert

    Private intCurrIndex As Integer                             ' Aktueller Index
    Public jvCboNavLst As ArrayList = New ArrayList             ' Liste zum Datensatz-Browsing (clsJvGlobe.clsDtNavLst)
    Public Event indexChanged()                                 ' indexChanged()

    ' -------------------------------------------------------------
    ' Prozedur  : NextButton_Click()
    '           : Button-Click Nachher
    ' -------------------------------------------------------------
    Private Sub NextButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NextButton.Click
        vor_zur("btnNxt")
    End Sub

    ' -------------------------------------------------------------
    ' Prozedur  : PreviousButton_Click()
    '           : Button-Click Vorher
    ' -------------------------------------------------------------
    Private Sub PreviousButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviousButton.Click
        vor_zur("btnPrv")
    End Sub

    ' -------------------------------------------------------------
    ' Prozedur  : vor_zur()
    ' Task      : Vorher-Nachher-Button-Click
    ' in        : sender  : String
    ' -------------------------------------------------------------
    Private Sub vor_zur(ByVal sender As String)
        Try
            Select Case sender
                Case "btnPrv"
                    ' At index 0, or at -1 when nothing is selected, there is no earlier entry, so
                    ' a sound plays and the index stays as it is.
                    If NavComboBox.SelectedIndex <= 0 Then
                        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
                        Exit Sub
                    End If
                    intCurrIndex = NavComboBox.SelectedIndex - 1
                Case "btnNxt"
                    ' With three entries, Count - 1 is 2, so Next at index 2 beeps and stops.
                    If NavComboBox.SelectedIndex >= jvCboNavLst.Count - 1 Then Beep() : Exit Sub
                    intCurrIndex = NavComboBox.SelectedIndex + 1
            End Select

            ' Setting SelectedIndex fires SelectedIndexChanged, which raises indexChanged if
            ' bolInit allows it.
            NavComboBox.SelectedIndex = intCurrIndex

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False)
        End Try

    End Sub

    ' -------------------------------------------------------------
    ' Prozedur  : NavComboBox_SelectedIndexChanged()
    ' -------------------------------------------------------------
    Private Sub NavComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NavComboBox.SelectedIndexChanged
        ' The checks skip the event while the list is empty or while a rebind leaves nothing
        ' selected.
        If NavComboBox.Items.Count = 0 Then Exit Sub
        If NavComboBox.SelectedItem Is Nothing Then Exit Sub
        If bolInit = False Then Exit Sub
        RaiseEvent indexChanged()
    End Sub

    Private Sub jvCboNav_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Font = lorreVel.modShared.gFntStd
        ' An empty list gets a placeholder entry with Id 0 and empty text, added to jvCboNavLst
        ' itself.
        If jvCboNavLst.Count = 0 Then jvCboNavLst.Add(New clsJvGlobe.clsDtNavLst(0, ""))
        NavComboBox.DataSource = jvCboNavLst
        NavComboBox.DisplayMember = "Text"
        NavComboBox.ValueMember = "Id"
        PreviousButton.Height = NavComboBox.Height + 2
        NextButton.Height = NavComboBox.Height + 2
    End Sub

    Public Sub Verbinden()
        ' DataSource must be detached before Items.Clear, and rebinding makes the combo box read
        ' the list again.
        NavComboBox.DataSource = Nothing
        NavComboBox.Items.Clear()
        NavComboBox.DataSource = jvCboNavLst
        NavComboBox.DisplayMember = "Text"
        NavComboBox.ValueMember = "Id"
    End Sub

    Public Function UpdateItem(ByVal id As Integer, ByVal NewText As String) As Boolean
        ' The caller's bolInit value is kept so that Finally restores it, even when an exception
        ' is thrown.
        Dim blnInit As Boolean = bolInit
        Try
            Dim ix As Integer
            ix = NavComboBox.SelectedIndex

            ' Every entry with a matching Id is renamed. If none matches, the list is still
            ' rebound.
            For Each obj As clsJvGlobe.clsDtNavLst In CType(NavComboBox.DataSource, ArrayList)
                If obj.Id = id Then
                    obj.Text = NewText
                End If
            Next

            ' Rebinding resets the selection, so the event is suppressed until the old index is
            ' restored.
            bolInit = False
            NavComboBox.DataSource = Nothing
            NavComboBox.DataSource = jvCboNavLst
            NavComboBox.DisplayMember = "Text"
            NavComboBox.ValueMember = "Id"
            NavComboBox.SelectedIndex = ix
            Return True
        Catch ex As Exception
            ' Any exception is reported only as False.
            Return False
        Finally
            bolInit = blnInit
        End Try

    End Function
End Class
