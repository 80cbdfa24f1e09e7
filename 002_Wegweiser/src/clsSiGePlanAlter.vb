Imports lorreVel

''' <summary>
''' The trades of an alternative SiGePlan (table GaebGewerke: Nummer the key, Projekt the trade's name,
''' ProjektIndex the plan, as the schedule window reads them): the names offered in the trade lists,
''' keeping a trade's name in the plan, a trade's position in the schedule and taking over the data
''' of another plan.
''' </summary>
Public Class clsSiGePlanAlter

    ''' <summary>Fills the list with the trade names used in the plans, each once, in order.</summary>
    Public Shared Sub GewerkeListAlter(ByVal liste As Object, ByVal SigeplanNr As Integer)
        Try
            Dim cb As ComboBox = CType(liste, ComboBox)
            cb.Items.Clear()
            Dim gew As New DBDaten(AppGlobals.FDB)
            gew.HoleDaten("SELECT DISTINCT Projekt FROM GaebGewerke WHERE NOT Projekt IS NULL ORDER BY Projekt", True, False)
            For Each row As DataRow In gew.Tabelle.Rows
                If row("Projekt").ToString <> "" Then cb.Items.Add(row("Projekt").ToString)
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the trade of the plan under the given name: the trade with the number Nummer takes the
    ''' name; with bNeu a trade the plan does not have yet is added and Nummer returns its number.
    ''' </summary>
    Public Shared Sub GewerkPruefungAlter(ByVal Name As String, ByRef Nummer As Integer, ByVal bNeu As Boolean, ByVal SigeplanNr As Integer)
        Try
            Dim gew As New DBDaten(AppGlobals.FDB)
            gew.HoleDaten("SELECT * FROM GaebGewerke WHERE ProjektIndex = " & SigeplanNr.ToString & " AND Nummer = " & Nummer.ToString, True, False)
            If gew.AnzahlZeilen > 0 Then
                gew.Tabelle.Rows(0)("Projekt") = Name
                gew.Speichern("", Nothing)
            ElseIf bNeu Then
                gew.HoleDaten("SELECT * FROM GaebGewerke WHERE ProjektIndex = " & SigeplanNr.ToString & " AND Projekt = '" & Replace(Name, "'", "''") & "'", True, False)
                If gew.AnzahlZeilen = 0 Then
                    Dim row As DataRow = gew.Tabelle.NewRow
                    row("Projekt") = Name
                    row("ProjektIndex") = SigeplanNr
                    gew.Tabelle.Rows.Add(row)
                    gew.Speichern("", Nothing)
                End If
                Nummer = CInt(gew.Tabelle.Rows(0)("Nummer").ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' The position (1-based row) of the trade in the plan's schedule, the trades in the order of
    ''' their numbers; 0 when the plan has no such trade.
    ''' </summary>
    Public Shared Function PosInSeldarioAlter(ByVal GewNr As Long, ByVal SigeplanNr As Integer) As Integer
        Try
            Dim gew As New DBDaten(AppGlobals.FDB)
            gew.HoleDaten("SELECT Nummer FROM GaebGewerke WHERE ProjektIndex = " & SigeplanNr.ToString & " ORDER BY Nummer", True, False)
            For i As Integer = 0 To gew.AnzahlZeilen - 1
                If CLng(gew.Tabelle.Rows(i)("Nummer")) = GewNr Then Return i + 1
            Next
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Takes over part 1 of another plan (trades with periods, modules, hazards, measures) into the
    ''' plan, and with bMitTeil2 also its part 2; both through the plan copy of clsKopAustausch.
    ''' </summary>
    Public Shared Sub DatenUebernahme(ByVal SigeQuelle As Integer, ByVal SigeZiel As Integer, ByVal bMitTeil2 As Boolean)
        Dim kop As New clsKopAustausch
        If kop.SGPAltTeil1KopierenAbbruch(SigeQuelle, SigeZiel, AppGlobals.FDB, AppGlobals.FDB, False) AndAlso bMitTeil2 Then
            kop.SGPAltTeil2KopierenAbbruch(SigeQuelle, SigeZiel, AppGlobals.FDB, AppGlobals.FDB, False)
        End If
    End Sub

End Class
