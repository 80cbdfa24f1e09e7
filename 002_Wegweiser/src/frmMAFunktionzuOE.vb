''' <summary>
''' Assigns employee functions (or plan modules, as AppGlobals.ActiveTab says) to an organisation
''' unit or plan: id and name of the unit, the mode (2 edit, 1 read only) and the text to show come
''' from the caller; DicNeu holds the assignments (id, text) the caller reads back after OK;
''' LiBestehendeModule lists those the unit already has.
''' </summary>
Public Class frmMAFunktionzuOE

    Public lblText As String = ""
    Public DicNeu As New Dictionary(Of String, String)
    Public LiBestehendeModule As New List(Of Integer)

    Private ReadOnly _einheitId As Integer
    Private ReadOnly _einheitName As String
    Private ReadOnly _modus As Integer

    Public Sub New(ByVal einheitId As Integer, ByVal einheitName As String, ByVal modus As Integer)
        InitializeComponent()
        _einheitId = einheitId
        _einheitName = einheitName
        _modus = modus
    End Sub

    Private Sub frmMAFunktionzuOE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UnitLabel.Text = _einheitName
        InfoLabel.Text = lblText
        AssignmentList.Items.Clear()
        If DicNeu IsNot Nothing Then
            For Each eintrag As KeyValuePair(Of String, String) In DicNeu
                AssignmentList.Items.Add(New AppGlobals.ComboItem(eintrag.Key, eintrag.Value))
            Next
        End If
        ' Read-only mode shows the assignments without taking any back.
        OkButton.Enabled = _modus >= 2
    End Sub

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelDialogButton_Click(sender As Object, e As EventArgs) Handles CancelDialogButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
