Imports lorreVel

''' <summary>
''' One entry of an employee's check-up file (Vorsorge- or Eignungskartei, table
''' PersAMVUntersuchung): shown for the employee MAName, with the rights PrmSt; JvCboNavII1 steps
''' through the caller's list. Anders tells the caller the entry was changed.
''' AmvVorKarteidrucken prints an entry's card or writes it into a folder.
''' </summary>
Public Class frmAmvVorKartei

    Public ObjID As String = Nothing
    Public ObjAction As Integer
    Public MAName As String = ""
    Public bVorsorge As Boolean
    Public PrmSt As Integer = 2
    Public Anders As Boolean

    Private Sub frmAmvVorKartei_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            TitleLabel.setText(MAName, 40)
            AddHandler ButtonPanel.SchliessenClick, AddressOf Schliessen
            AddHandler ButtonPanel.AlteWerteSetzen, AddressOf Schliessen
            If JvCboNavII1.jvCboNavLst.Count > 1 AndAlso Not ObjID = Nothing Then
                JvCboNavII1.NavComboBox.SelectedValue = CInt(ObjID)
                JvCboNavII1.bolInit = True
                AddHandler JvCboNavII1.indexChanged, AddressOf IndexChanged
            Else
                JvCboNavII1.Visible = False
            End If
            If Not ObjID = Nothing Then EntryGrid.DataSource = Eintrag(CInt(ObjID))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Private Shared Function Eintrag(ByVal id As Integer) As DataTable
        Return StammdatenZugriff.Abfrage("SELECT * FROM PersAMVUntersuchung WHERE PersAMVID = @p0", id)
    End Function

    Private Sub IndexChanged()
        Try
            ObjID = CType(JvCboNavII1.NavComboBox.SelectedItem, clsJvGlobe.clsDtNavLst).Id.ToString
            EntryGrid.DataSource = Eintrag(CInt(ObjID))
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Private Sub Schliessen()
        DialogResult = DialogResult.OK
        Me.Close()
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
