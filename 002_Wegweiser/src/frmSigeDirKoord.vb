Imports lorreVel

''' <summary>
''' SiGePlan direct, coordination view: the MDI child frmSigeDirektstart shows second (TabIndex 1).
''' It lists the coordinators the program knows (the list the header view offers) with the one
''' assigned to the record marked; a double-click or Enter assigns the selected one to the record and
''' raises Neuladen, so that the documentation view reloads.
''' </summary>
Public Class frmSigeDirKoord

    ''' <summary>Raised after the record's coordinator was changed.</summary>
    Public Event Neuladen()

    Private loID As Integer
    Private lRechte As Int32 = -1
    Private iRand As Integer = CInt(1 * DatabaseUpdater.UiScale)
    Private zweite As Integer = CInt(Me.Width / 3)

    Public Sub New(ByVal Id As Integer, ByVal iRechte As Int32)
        InitializeComponent()
        loID = Id
        lRechte = iRechte
    End Sub

    Private Sub frmSigeDirKoord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Laden()
            ' A rights value of 1 makes the page read-only.
            If lRechte = 1 Then AppGlobals.SetControlsEnabled(Me.Controls, False)
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the list with the coordinators (TAID/M_ORT of sigeplall, as the header view builds
    ''' them) and marks the one stored in the record (sigeall.bearb).
    ''' </summary>
    Public Sub Laden()
        Try
            KoordinatorList.Items.Clear()
            Dim oDb As DBDaten = New DBDaten(AppGlobals.FDB)
            oDb.HoleDaten("sigeplall where ID = " & 1 & " and DELETED = 0", True, False)
            For Each row As DataRow In oDb.Tabelle.Rows
                Dim sAdress As String = row("TAID").ToString
                If row("M_ORT").ToString <> "" Then sAdress = sAdress & "/" & row("M_ORT").ToString
                KoordinatorList.Items.Add(sAdress)
            Next
            Dim rec As DBDaten = New DBDaten(AppGlobals.FDB)
            rec.HoleDaten("sigeall where ID = " & loID, True, False)
            If rec.AnzahlZeilen = 1 Then
                Dim bearb As String = rec.Tabelle.Rows(0)("bearb").ToString
                KoordinatorLabel.Text = "SiGe-Koordinator: " & bearb
                KoordinatorList.SelectedIndex = KoordinatorList.Items.IndexOf(bearb)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    ''' <summary>Writes the selected coordinator into the record and raises Neuladen.</summary>
    Private Sub Zuordnen()
        Try
            If lRechte = 1 OrElse KoordinatorList.SelectedIndex < 0 Then Exit Sub
            Dim rec As DBDaten = New DBDaten(AppGlobals.FDB)
            rec.HoleDaten("sigeall where ID = " & loID, True, False)
            If rec.AnzahlZeilen <> 1 Then Exit Sub
            rec.Tabelle.Rows(0)("bearb") = KoordinatorList.SelectedItem.ToString
            rec.Speichern("", Nothing)
            KoordinatorLabel.Text = "SiGe-Koordinator: " & KoordinatorList.SelectedItem.ToString
            RaiseEvent Neuladen()
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub KoordinatorList_DoubleClick(sender As Object, e As EventArgs) Handles KoordinatorList.DoubleClick
        Zuordnen()
    End Sub

    Private Sub KoordinatorList_KeyUp(sender As Object, e As KeyEventArgs) Handles KoordinatorList.KeyUp
        If e.KeyCode = Keys.Enter Then Zuordnen()
    End Sub

    Private Sub frmSigeDirKoord_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

    Private Sub frmSigeDirKoord_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        sbBckCol(Me, e, iRand, zweite, 0, 0)
    End Sub

End Class
