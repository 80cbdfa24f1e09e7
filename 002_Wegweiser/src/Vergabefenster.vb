Imports lorreVel

''' <summary>
''' Gives an item (a qualification, an instruction proof) to the participants of a training or instruction:
''' the caller hands in the participants (LiTeilnehmer), shown by name (from tabPersVals where the caller
''' hands it in), the dates and the item; the checked participants become selectedIds. A participant whom
''' liTUe2 books into another training or instruction than vId in the period vonDat to bisDat starts
''' unchecked. With frmType 1 the caller only wants that selection back; otherwise OK writes one row per
''' checked participant, in the table the window for the item gives (frmQualifVergabe,
''' frmUnterwNachweisVergabe), with the dates of the two pickers (the start from vonDat where handed in).
''' </summary>
Public Class Vergabefenster

    Public frmType As Integer
    Public LiTeilnehmer As New List(Of Integer)
    Friend liTUe2 As List(Of DocumentTools.DocumentEntry)
    Public vId As String
    Public vonDat As Date
    Public bisDat As Date
    Public Startdatum As Date = Today
    Public Ablaufdatum As Date = Today
    Public tabPersVals As DataTable
    Public selectedIds As New List(Of Integer)

    Protected Sub New()
        InitializeComponent()
        Name = Me.GetType().Name
    End Sub

    ''' <summary>The item's text the caller hands in.</summary>
    Protected Overridable ReadOnly Property Bezeichnung As String
        Get
            Return ""
        End Get
    End Property

    ''' <summary>Writes the item's row for one participant.</summary>
    Protected Overridable Sub Vergeben(persId As Integer)
    End Sub

    Private Sub Vergabefenster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ItemLabel.Text = Bezeichnung
            StartPicker.Value = If(vonDat <> Date.MinValue, vonDat, If(Startdatum = Date.MinValue, Today, Startdatum))
            EndPicker.Value = If(Ablaufdatum = Date.MinValue, Today, Ablaufdatum)
            ParticipantList.Items.Clear()
            For Each persId As Integer In LiTeilnehmer
                ParticipantList.Items.Add(New AppGlobals.ComboItem(persId, Teilnehmername(persId)), Not AnderweitigGebucht(persId))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The name in tabPersVals (id and name are its first two columns, as frmSchulungen's
    ''' BuildReportTable makes it), otherwise as the program writes a person's name.
    ''' </summary>
    Private Function Teilnehmername(ByVal persId As Integer) As String
        If tabPersVals IsNot Nothing Then
            For Each zeile As DataRow In tabPersVals.Rows
                If zeile(0).ToString = persId.ToString Then Return zeile(1).ToString
            Next
        End If
        Return DatabaseMaintenance.FormatPersonName(persId, True)
    End Function

    ''' <summary>
    ''' liTUe2 (the caller's bookings in the period vonDat to bisDat) has an entry of the participant
    ''' for another record than vId, the conflict DocumentTools.ParseSelectedIds asks about.
    ''' </summary>
    Private Function AnderweitigGebucht(ByVal persId As Integer) As Boolean
        Return liTUe2 IsNot Nothing AndAlso liTUe2.Any(Function(b) b.CategoryId = persId AndAlso b.Number.ToString <> vId)
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        selectedIds.Clear()
        For Each teilnehmer As AppGlobals.ComboItem In ParticipantList.CheckedItems
            selectedIds.Add(CInt(teilnehmer.Value))
        Next
        Startdatum = StartPicker.Value.Date
        Ablaufdatum = EndPicker.Value.Date
        If frmType <> 1 Then
            Try
                For Each persId As Integer In selectedIds
                    Vergeben(persId)
                Next
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
                Exit Sub
            End Try
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelDialogButton_Click(sender As Object, e As EventArgs) Handles CancelDialogButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
