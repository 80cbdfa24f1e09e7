''' <summary>
''' A group of occupational-medical check-ups (table UntersuchGruppe): its name and remarks; bVorsorge tells
''' check-up (Vorsorge) groups from suitability (Eignung) groups.
''' </summary>
Public Class frmAmvUngGrp
    Inherits Stammdatenfenster

    Public bVorsorge As Boolean

    Public Sub New()
        MyBase.New("UntersuchGruppe", "UGID", "UGBez", "UGSonstiges")
    End Sub

    Protected Overrides Function WeitereSpalten() As KeyValuePair(Of String, Object)()
        Return {New KeyValuePair(Of String, Object)("IstVorsorge", bVorsorge)}
    End Function

    Protected Overrides Sub WeitereSpaltenLesen(zeile As DataRow)
        If zeile("IstVorsorge") IsNot DBNull.Value Then bVorsorge = CBool(zeile("IstVorsorge"))
    End Sub

End Class
