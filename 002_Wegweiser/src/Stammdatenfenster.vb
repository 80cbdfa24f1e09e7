Imports lorreVel

''' <summary>
''' A record of the staff area's master data: its name (and remarks where the table has them), in the
''' table, key and name column the window for it gives (frmQualifikation, frmSchulungsort, frmAmvUngGrp,
''' frmUnterwNachweis). ObjAction 1 creates a record, 2 edits the record ObjID; after saving a new one
''' ObjID holds its id. JvCboNavII1 steps through the list the overview hands in.
''' </summary>
Public Class Stammdatenfenster

    Public ObjID As String = Nothing
    Public ObjAction As Integer

    Private ReadOnly _tabelle As String
    Private ReadOnly _schluessel As String
    Private ReadOnly _nameSpalte As String
    Private ReadOnly _bemerkungSpalte As String
    Private _laden As Boolean
    Private _gespeichert As Boolean = True

    ''' <summary>Without a remarks column the remarks field is left out and the window is that much lower.</summary>
    Protected Sub New(tabelle As String, schluessel As String, nameSpalte As String, Optional bemerkungSpalte As String = Nothing)
        InitializeComponent()
        _tabelle = tabelle
        _schluessel = schluessel
        _nameSpalte = nameSpalte
        _bemerkungSpalte = bemerkungSpalte
        Name = Me.GetType().Name
        If bemerkungSpalte Is Nothing Then
            RemarkLabel.Dispose()
            RemarkBox.Dispose()
            ButtonPanel.Top -= 70
            ClientSize = New Size(ClientSize.Width, ClientSize.Height - 70)
        End If
    End Sub

    ''' <summary>Further columns the record keeps, with the values to store.</summary>
    Protected Overridable Function WeitereSpalten() As KeyValuePair(Of String, Object)()
        Return {}
    End Function

    ''' <summary>Takes the further columns from the loaded record.</summary>
    Protected Overridable Sub WeitereSpaltenLesen(zeile As DataRow)
    End Sub

    Private Sub Stammdatenfenster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf AlteWerteSetzen
            Me.AcceptButton = ButtonPanel.AcceptControl
            Me.CancelButton = ButtonPanel.CancelControl

            If JvCboNavII1.jvCboNavLst.Count > 1 AndAlso Not ObjID = Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
                AddHandler JvCboNavII1.indexChanged, AddressOf IndexChanged
            Else
                JvCboNavII1.Visible = False
            End If

            If Not ObjID = Nothing Then LadeDatensatz()
            FeldPruefen()
            ButtonPanel.HasChanged = False
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Private Sub LadeDatensatz()
        _laden = True
        Try
            Dim tab As DataTable = StammdatenZugriff.Abfrage("SELECT * FROM " & _tabelle & " WHERE " & _schluessel & " = @p0", CInt(ObjID))
            If tab.Rows.Count = 0 Then Exit Sub
            NameBox.Text = tab.Rows(0)(_nameSpalte).ToString
            If _bemerkungSpalte IsNot Nothing Then RemarkBox.Text = tab.Rows(0)(_bemerkungSpalte).ToString
            WeitereSpaltenLesen(tab.Rows(0))
        Finally
            _laden = False
        End Try
    End Sub

    ''' <summary>The name is required; the field is marked while it is empty.</summary>
    Private Sub FeldPruefen()
        NameBox.BackColor = If(NameBox.Text.Trim = "", lorreVel.modShared.colMndFld, Color.White)
        TitleLabel.setText(NameBox.Text, 40)
    End Sub

    Private Sub Feld_TextChanged(sender As Object, e As EventArgs) Handles NameBox.TextChanged, RemarkBox.TextChanged
        If _laden Then Exit Sub
        ButtonPanel.HasChanged = True
        FeldPruefen()
    End Sub

    Private Sub IndexChanged()
        If ButtonPanel.HasChanged Then
            If MsgBox("Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                Speichern()
                If Not _gespeichert Then Exit Sub
                JvCboNavII1.UpdateItem(CInt(ObjID), NameBox.Text)
            End If
        End If
        ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
        ObjAction = 2
        Try
            LadeDatensatz()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
        FeldPruefen()
        ButtonPanel.HasChanged = False
    End Sub

    Private Sub Speichern()
        _gespeichert = False
        If NameBox.Text.Trim = "" Then
            MsgBox("Keine Bezeichnung angegeben", MsgBoxStyle.Critical, Me.Text)
            NameBox.Focus()
            Exit Sub
        End If
        ' The columns and their values in order: name, remarks, further columns; the key comes last.
        Dim spalten As New List(Of KeyValuePair(Of String, Object)) From {New KeyValuePair(Of String, Object)(_nameSpalte, NameBox.Text.Trim)}
        If _bemerkungSpalte IsNot Nothing Then spalten.Add(New KeyValuePair(Of String, Object)(_bemerkungSpalte, RemarkBox.Text))
        spalten.AddRange(WeitereSpalten())
        Dim werte As New List(Of Object)(spalten.Select(Function(s) s.Value))
        Try
            If ObjID = Nothing Then
                ObjID = StammdatenZugriff.NeuerDatensatz("INSERT INTO " & _tabelle & " (" & String.Join(", ", spalten.Select(Function(s) s.Key)) & ") VALUES (" &
                                                         String.Join(", ", spalten.Select(Function(s, i) "@p" & i)) & ")", werte.ToArray())
                ObjAction = 2
            Else
                werte.Add(CInt(ObjID))
                StammdatenZugriff.Befehl("UPDATE " & _tabelle & " SET " & String.Join(", ", spalten.Select(Function(s, i) s.Key & " = @p" & i)) &
                                         " WHERE " & _schluessel & " = @p" & spalten.Count, werte.ToArray())
            End If
            ButtonPanel.HasChanged = False
            _gespeichert = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Public Sub Schliessen()
        If ButtonPanel.HasChanged Then
            Speichern()
            If Not _gespeichert Then Exit Sub
        End If
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub AlteWerteSetzen()
        ButtonPanel.HasChanged = False
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Stammdatenfenster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult = DialogResult.None AndAlso Not ButtonPanel.CloseNachricht() Then e.Cancel = True
    End Sub

End Class
