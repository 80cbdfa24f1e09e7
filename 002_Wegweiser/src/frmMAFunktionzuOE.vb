Imports lorreVel

''' <summary>
''' Assigns employee functions (or modules, as AppGlobals.ActiveTab says) to an organisation unit or
''' plan: id and name of the unit, the mode (2 edit, 1 read only) and the text to show come from the
''' caller. The list holds what can be assigned, checked where the unit already has it (its rows in
''' the assignment table the plan windows write, LiBestehendeModule) or the caller's DicNeu names it;
''' after OK DicNeu holds the checked entries the unit did not have (id, text).
''' </summary>
Public Class frmMAFunktionzuOE

    Public lblText As String = ""
    Public DicNeu As New Dictionary(Of String, String)
    ''' <summary>The keys of the entries the unit already has (hazard modules as "StammNr°SoderA").</summary>
    Public LiBestehendeModule As New List(Of String)

    Private ReadOnly _einheitId As Integer
    Private ReadOnly _einheitName As String
    Private ReadOnly _modus As Integer
    Private ReadOnly _bestehende As New List(Of String)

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
        If DicNeu Is Nothing Then DicNeu = New Dictionary(Of String, String)
        _bestehende.AddRange(LiBestehendeModule)
        Try
            _bestehende.AddRange(ZugeordneteDerEinheit())
            For Each eintrag As AppGlobals.ComboItem In Auswahl()
                AssignmentList.Items.Add(eintrag, _bestehende.Contains(eintrag.Value.ToString) OrElse DicNeu.ContainsKey(eintrag.Value.ToString))
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
        ' What the caller hands in and the list does not hold stays to choose.
        For Each eintrag As KeyValuePair(Of String, String) In DicNeu
            If Not AssignmentList.Items.Cast(Of AppGlobals.ComboItem).Any(Function(i) i.Value.ToString = eintrag.Key) Then
                AssignmentList.Items.Add(New AppGlobals.ComboItem(eintrag.Key, eintrag.Value), True)
            End If
        Next
        ' Read-only mode shows the assignments without taking any back.
        OkButton.Enabled = _modus >= 2
    End Sub

    ''' <summary>
    ''' What can be assigned: in the hazard assessment (MAundFunktion) its modules, GBUTAB of the
    ''' standard database (key "Nr°0") and of the company's (key "Nr°1"); for the SiGe plan modules
    ''' (SiGePlanModuleNeu) SGPModul; elsewhere the employee functions (Doku, as frmMaFunktionen reads
    ''' them).
    ''' </summary>
    Private Shared Function Auswahl() As List(Of AppGlobals.ComboItem)
        Dim liste As New List(Of AppGlobals.ComboItem)
        Select Case AppGlobals.ActiveTab
            Case AppGlobals.SelectedTabNames.MAundFunktion
                For Each quelle As KeyValuePair(Of Integer, DatenbankVerbindung) In {New KeyValuePair(Of Integer, DatenbankVerbindung)(0, AppGlobals.SecondaryConnection), New KeyValuePair(Of Integer, DatenbankVerbindung)(1, AppGlobals.FDB)}
                    For Each zeile As DataRow In StammdatenZugriff.Abfrage(quelle.Value.Verbindung, "SELECT GBUTab_Nr, Bez FROM GBUTAB ORDER BY Bez").Rows
                        liste.Add(New AppGlobals.ComboItem(zeile(0).ToString & "°" & quelle.Key, zeile(1).ToString))
                    Next
                Next
                Return liste
            Case AppGlobals.SelectedTabNames.SiGePlanModuleNeu
                Return Eintraege("SELECT SGPModNr, SGPModBez FROM SGPModul ORDER BY SGPModBez")
            Case Else
                Return Eintraege("SELECT id, thtg FROM Doku ORDER BY thtg")
        End Select
    End Function

    Private Shared Function Eintraege(ByVal sql As String) As List(Of AppGlobals.ComboItem)
        Return StammdatenZugriff.Abfrage(sql).Rows.Cast(Of DataRow).Select(Function(z) New AppGlobals.ComboItem(z(0).ToString, z(1).ToString)).ToList()
    End Function

    ''' <summary>
    ''' The entries the unit has in the assignment table TreeForm and frmSigePlanClassic write (unit
    ''' and entry column); a caller without a unit (0) has none there.
    ''' </summary>
    Private Function ZugeordneteDerEinheit() As List(Of String)
        Dim liste As New List(Of String)
        If _einheitId = 0 Then Return liste
        Dim zuordnung As New DBDaten(AppGlobals.FDB)
        If zuordnung.HoleDaten(ResourceStrings.LookupString(133003), True, False) AndAlso zuordnung.Tabelle IsNot Nothing Then
            For Each zeile As DataRow In zuordnung.Tabelle.Select(ResourceStrings.LookupString(44659) & " = " & _einheitId.ToString)
                liste.Add(zeile(ResourceStrings.LookupString(40747)).ToString)
            Next
        End If
        Return liste
    End Function

    Private Sub OkButton_Click(sender As Object, e As EventArgs) Handles OkButton.Click
        DicNeu.Clear()
        For Each eintrag As AppGlobals.ComboItem In AssignmentList.CheckedItems
            If Not _bestehende.Contains(eintrag.Value.ToString) Then DicNeu(eintrag.Value.ToString) = eintrag.DisplayText
        Next
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelDialogButton_Click(sender As Object, e As EventArgs) Handles CancelDialogButton.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
