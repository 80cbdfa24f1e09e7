Imports lorreVel

''' <summary>
''' One entry of an employee's check-up file (Vorsorge- or Eignungskartei, table
''' PersAMVUntersuchung): edited for the employee MAName in the grid, with the rights PrmSt (below
''' 2 read only); the entry ObjID, or a new one when there is none (ObjAction 1). OK saves the
''' changed entry and sets Anders, which tells the caller to refresh; JvCboNavII1 steps through the
''' caller's list. AmvVorKarteidrucken prints an entry's card or writes it into a folder.
''' </summary>
Public Class frmAmvVorKartei

    Public ObjID As String = Nothing
    Public ObjAction As Integer
    Public MAName As String = ""
    Public bVorsorge As Boolean
    Public PrmSt As Integer = 2
    Public Anders As Boolean

    Private Const Schluessel As String = "PersAMVID"
    Private _eintrag As DataTable

    Private Sub frmAmvVorKartei_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            TitleLabel.setText(MAName, 40)
            AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf AlteWerteSetzen
            If JvCboNavII1.jvCboNavLst.Count > 1 AndAlso Not ObjID = Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
                AddHandler JvCboNavII1.indexChanged, AddressOf IndexChanged
            Else
                JvCboNavII1.Visible = False
            End If
            EntryGrid.ReadOnly = PrmSt < 2
            LadeEintrag()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Private Shared Function Eintrag(ByVal id As Integer) As DataTable
        Return StammdatenZugriff.Abfrage("SELECT * FROM PersAMVUntersuchung WHERE PersAMVID = @p0", id)
    End Function

    ''' <summary>The entry ObjID; without one no entry has key 0, and the columns give the new entry's row.</summary>
    Private Sub LadeEintrag()
        _eintrag = Eintrag(If(ObjID = Nothing, 0, CInt(ObjID)))
        If _eintrag.Rows.Count = 0 Then _eintrag.Rows.Add(_eintrag.NewRow())
        _eintrag.Columns(Schluessel).ReadOnly = True
        EntryGrid.DataSource = _eintrag
        ButtonPanel.HasChanged = False
    End Sub

    Private Sub EntryGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles EntryGrid.CellValueChanged
        ButtonPanel.HasChanged = True
    End Sub

    Private Sub IndexChanged()
        Try
            If ButtonPanel.HasChanged AndAlso MsgBox("Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then Speichern()
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            LadeEintrag()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    ''' <summary>Writes every column of the entry but its key: a new entry gets its id in ObjID.</summary>
    Private Sub Speichern()
        EntryGrid.EndEdit()
        BindingContext(_eintrag).EndCurrentEdit()
        Dim zeile As DataRow = _eintrag.Rows(0)
        Dim spalten As List(Of DataColumn) = _eintrag.Columns.Cast(Of DataColumn).Where(Function(s) s.ColumnName <> Schluessel).ToList()
        Dim werte As List(Of Object) = spalten.Select(Function(s) zeile(s)).ToList()
        If ObjID = Nothing Then
            ObjID = StammdatenZugriff.NeuerDatensatz("INSERT INTO PersAMVUntersuchung (" & String.Join(", ", spalten.Select(Function(s) s.ColumnName)) & ") VALUES (" &
                                                     String.Join(", ", spalten.Select(Function(s, i) "@p" & i)) & ")", werte.ToArray())
        Else
            werte.Add(CInt(ObjID))
            StammdatenZugriff.Befehl("UPDATE PersAMVUntersuchung SET " & String.Join(", ", spalten.Select(Function(s, i) s.ColumnName & " = @p" & i)) &
                                     " WHERE " & Schluessel & " = @p" & spalten.Count, werte.ToArray())
        End If
        Anders = True
        ButtonPanel.HasChanged = False
    End Sub

    Private Sub Schliessen()
        If ButtonPanel.HasChanged AndAlso PrmSt >= 2 Then
            Try
                Speichern()
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
                Exit Sub
            End Try
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub AlteWerteSetzen()
        ButtonPanel.HasChanged = False
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmAmvVorKartei_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.None AndAlso Not ButtonPanel.CloseNachricht() Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Prints the card of entry id (drucken) or writes it into the folder verzeichnis, through the
    ''' report of this window's name.
    ''' </summary>
    Public Shared Sub AmvVorKarteidrucken(ByVal id As Integer, ByVal drucken As Boolean, ByVal verzeichnis As String)
        Try
            Dim daten As New DataSet
            Dim karte As DataTable = Eintrag(id)
            karte.TableName = "frmAmvVorKartei"
            daten.Tables.Add(karte)
            Dim werte As New Hashtable From {{"ID", id}}
            Dim bericht As New clsBerichteKreieren
            bericht.SchreibeBericht(daten, "frmAmvVorKartei", werte, True, drucken, False, verzeichnis, "Kartei_" & id.ToString, Not drucken AndAlso verzeichnis <> "", Nothing, "", "frmAmvVorKartei", False)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmAmvVorKartei")
        End Try
    End Sub

End Class
