Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.JVDB

''' <summary>
''' Trade helpers for the alternative SiGe plan (Teil1/Teil2, Seldario, copy). The trades of a plan
''' come from the same query the copy code uses (ResourceStrings 91839 plus the plan id); 36908 is
''' the trade key and 37072 its name.
''' </summary>
Public Class clsSiGePlanAlter

    ''' <summary>
    ''' Fills the combo with the trade names of the plan as a template list.
    ''' </summary>
    Public Shared Sub GewerkeListAlter(oCB As Object, SigeID As Integer)
        Try
            Dim cb As ComboBox = CType(oCB, ComboBox)
            cb.Items.Clear()
            Dim dbGew As New DBDaten(AppGlobals.FDB)
            dbGew.HoleDaten(ResourceStrings.LookupString(91839) & SigeID, True, False)
            For Each row As DataRow In dbGew.Tabelle.Rows
                cb.Items.Add(row(ResourceStrings.LookupString(37072)).ToString)
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Position (1-based, in query order) of the trade GewNr among the trades of the plan; 0 when
    ''' the plan has no such trade.
    ''' </summary>
    Public Shared Function PosInSeldarioAlter(GewNr As Long, SigeID As Long) As Integer
        Dim Pos As Integer = 0
        Try
            Dim dbGew As New DBDaten(AppGlobals.FDB)
            dbGew.HoleDaten(ResourceStrings.LookupString(91839) & SigeID, True, False)
            For i As Integer = 0 To dbGew.AnzahlZeilen - 1
                If CLng(dbGew.Tabelle.Rows(i)(ResourceStrings.LookupString(36908)).ToString) = GewNr Then
                    Pos = i + 1
                    Exit For
                End If
            Next
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return Pos
    End Function

    ''' <summary>
    ''' Test ob der Gewerkname im Plan schon bei einem anderen Gewerk als GewNr vorhanden ist.
    ''' bMeldung shows the same message the Seldario rename gives.
    ''' </summary>
    Public Shared Function GewerkPruefungAlter(GewName As String, GewNr As Integer, bMeldung As Boolean, SigeID As Integer) As Boolean
        Dim bVorhanden As Boolean = False
        Try
            Dim dbGew As New DBDaten(AppGlobals.FDB)
            dbGew.HoleDaten(ResourceStrings.LookupString(91839) & SigeID, True, False)
            For Each row As DataRow In dbGew.Tabelle.Rows
                If String.Equals(row(ResourceStrings.LookupString(37072)).ToString, GewName) And Not String.Equals(row(ResourceStrings.LookupString(36908)).ToString, GewNr.ToString) Then
                    bVorhanden = True
                    Exit For
                End If
            Next
            If bVorhanden And bMeldung Then MsgBox("Gewerkname existiert schon!", MsgBoxStyle.Exclamation, "Gewerkname")
        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return bVorhanden
    End Function

    ''' <summary>
    ''' Übernimmt die Gewerke des Plans SigeQuelle in den Plan SigeZiel (same database), with the
    ''' plan-level periods when bMitZeitraeumen; the copy runs as in the other callers of
    ''' clsKopAustausch.
    ''' </summary>
    Public Shared Function DatenUebernahme(SigeQuelle As Integer, SigeZiel As Integer, bMitZeitraeumen As Boolean) As Boolean
        Dim kA As New clsKopAustausch
        Dim bOK As Boolean = kA.SGPAltTeil1KopierenAbbruch(SigeQuelle, SigeZiel, AppGlobals.FDB, AppGlobals.FDB, False)
        If bOK And bMitZeitraeumen Then bOK = kA.SGPAltTeil2KopierenAbbruch(SigeQuelle, SigeZiel, AppGlobals.FDB, AppGlobals.FDB, False)
        Return bOK
    End Function

End Class
