Imports lorreVel

''' <summary>
''' Das Fenster mit den alten Maßnahmen der Beurteilung, die das Gefährdungsfenster beim Laden anbietet
''' (ShowOldMassSelection): die Zeilen der Bausteine, deren Nummer in den Modulen der aktuellen Beurteilung
''' vorkommt, mit denselben Abfragen, mit denen CountRemainingRows sie zählt. Mit Prmst 0 nur zum Lesen.
''' </summary>
Public Class frmGefMasSuche2
    Inherits System.Windows.Forms.Form

    ''' <summary>Auch die alten Maßnahmen zeigen.</summary>
    Public gShowOld As Boolean
    ''' <summary>Das Gefährdungsfenster, das die Suche geöffnet hat.</summary>
    Public GefFenster As frmGefährdungsfenster
    ''' <summary>Die Berechtigung: ab 2 lässt sich die Tabelle bearbeiten.</summary>
    Public Prmst As Integer

    Friend WithEvents ResultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CloseButton As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.ResultGrid = New System.Windows.Forms.DataGridView()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ResultGrid
        '
        Me.ResultGrid.AllowUserToAddRows = False
        Me.ResultGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultGrid.Location = New System.Drawing.Point(8, 8)
        Me.ResultGrid.Name = "ResultGrid"
        Me.ResultGrid.Size = New System.Drawing.Size(584, 370)
        Me.ResultGrid.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(482, 386)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(110, 28)
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "Schließen"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'frmGefMasSuche2
        '
        Me.ClientSize = New System.Drawing.Size(600, 422)
        Me.Controls.Add(Me.ResultGrid)
        Me.Controls.Add(Me.CloseButton)
        Me.Name = "frmGefMasSuche2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maßnahmensuche"
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Private Sub frmGefMasSuche2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Tabelleanzeigen()
    End Sub

    ''' <summary>
    ''' Liest die alten Maßnahmen der aktuellen Beurteilung (GefGlobales.AktuelleGefBUNr) neu in die Tabelle.
    ''' </summary>
    Public Sub Tabelleanzeigen()
        Try
            ResultGrid.ReadOnly = Prmst < 2
            ResultGrid.DataSource = Nothing
            If Not gShowOld Then Exit Sub

            Dim dbAssessment As New DBDaten(GefGlobales.GefVerbindung)
            dbAssessment.HoleDaten(StringTable.aya(13645) & GefGlobales.AktuelleGefBUNr, True, False)
            If dbAssessment.Tabelle.Rows.Count = 0 Then Exit Sub

            Dim ids As New List(Of String)
            For Each row As DataRow In dbAssessment.Tabelle.Rows
                ids.Add(row(StringTable.aya(14456)).ToString)
            Next
            Dim dbSelection As New DBDaten(GefGlobales.GefVerbindung)
            dbSelection.HoleDaten(StringTable.aya(14381) & String.Join(StringTable.aya(14463), ids) & StringTable.aya(3122), True, False)
            Dim codes As New List(Of String)
            For Each row As DataRow In dbSelection.Tabelle.Rows
                codes.Add(row(StringTable.aya(13705)).ToString)
            Next

            Dim dbBase As New DBDaten(GefGlobales.DATBAUNEU)
            dbBase.HoleDaten(StringTable.aya(37287), True, False)
            Dim alte As DataTable = dbBase.Tabelle.Clone
            For Each row As DataRow In dbBase.Tabelle.Rows
                If codes.Contains(row(StringTable.aya(15060)).ToString) Then alte.ImportRow(row)
            Next
            ResultGrid.DataSource = alte
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, StringTable.aya(6526))
        End Try
    End Sub

    Private Sub OnCloseButtonClick(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Schließt der Anwender das Fenster, wird es nur ausgeblendet; das Gefährdungsfenster zeigt es beim
    ''' nächsten Mal wieder. Mit dem Gefährdungsfenster schließt es ganz.
    ''' </summary>
    Private Sub frmGefMasSuche2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Visible = False
        End If
    End Sub

End Class
