Imports lorreVel

''' <summary>
''' SiGePlan direct, documentation view: the MDI child frmSigeDirektstart shows third (TabIndex 2).
''' Laden lists the documentation entries (Dok_Det) kept for the record, with the inspection each
''' belongs to; frmSigeDirektstart calls it whenever the view is shown and after the coordination
''' view changed the record.
''' </summary>
Public Class frmSigeDirDoku

    Private loID As Integer
    Private lRechte As Int32 = -1
    Private iRand As Integer = CInt(1 * DatabaseUpdater.UiScale)
    Private zweite As Integer = CInt(Me.Width / 3)

    Public Sub New(ByVal Id As Integer, ByVal iRechte As Int32)
        InitializeComponent()
        loID = Id
        lRechte = iRechte
    End Sub

    Private Sub frmSigeDirDoku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Laden()
    End Sub

    ''' <summary>Reloads the documentation entries of the record into the grid.</summary>
    Public Sub Laden()
        Try
            Dim sqlQuery As String = "SELECT D.Code AS Dokumenttyp, D.Nr, B.Name, B.Begehungs_Nr AS Begehung, B.Datum" &
                " FROM Dok_Det as D LEFT JOIN Dok_BefKopf as B on B.ID = D.BefID" &
                " WHERE D.Ziel_ID = " & loID.ToString
            Dim doku As DBDaten = New DBDaten(AppGlobals.FDB)
            doku.HoleDaten(sqlQuery, True, False)
            DokuGrid.DataSource = doku.Tabelle
            AnzahlLabel.Text = "Dokumentation: " & doku.AnzahlZeilen.ToString & " Einträge"
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
    End Sub

    Private Sub frmSigeDirDoku_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

    Private Sub frmSigeDirDoku_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        sbBckCol(Me, e, iRand, zweite, 0, 0)
    End Sub

End Class
