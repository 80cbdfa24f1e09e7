' Builds the employee form's report entries from a delimited settings string. The string comes
' from user settings, or from the first row of a database query when the stored string is shorter
' than five characters or has fewer than 28 columns. It is split into groups of six fields, and
' each group becomes a ReportItem added to the caller's dictionary under its numeric key.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Linq

Partial Public Class frmMitarbeiter_II
    Inherits System.Windows.Forms.Form


    Private Sub LoadEntries(ByRef e As Dictionary(Of Integer, ReportItem))
        Dim C As String = ""
        Dim f As Integer


        C = My.Settings.frmStammdatenMitarbeiterII


        If C.Length < 5 Or lorreVel.modShared.countRepSettingCols(C) < 28 Then
            Dim d As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
            d.HoleDaten(ResourceStrings.LookupString(341558), True, False)
            C = d.Tabelle.Rows(0)(ResourceStrings.LookupString(49285)).ToString
        End If
        C = C.Trim
        If C.Length < 5 Then
            MsgBox(ResourceStrings.LookupString(49288), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
            Exit Sub
        End If

        Dim aa() As String = Split(C, ResourceStrings.LookupString(22790))
        Dim i As Integer = 0
        ' The field count divided by six sets the last group index; for example, 168 fields give j
        ' = 27, which is 28 groups.
        Dim j As Integer = aa.Count / 6 - 1
        For k = 0 To j
            Dim jj As New ReportItem
            jj.FilterText = aa(i)
            i += 1
            jj.FirstRangeDays = CInt(aa(i))
            i += 1
            Dim g As Integer = CInt(aa(i))
            i += 1
            jj.Titel = aa(i)
            i += 1
            jj.Caption = aa(i)
            i += 1
            jj.IsActive = CBool(aa(i))
            i += 1
            ' Active entries get at least one day and add to f; inactive entries are forced to
            ' zero days.
            If jj.IsActive Then
                If jj.FirstRangeDays = 0 Then jj.FirstRangeDays = 1
                f += jj.FirstRangeDays
            Else
                jj.FirstRangeDays = 0
            End If

            ' A key of -1 is mapped by filter text to 24–28; unmatched entries are skipped.
            If g = -1 Then
                Select Case jj.FilterText
                    Case ResourceStrings.LookupString(341613)
                        g = 24 ' efb fristen
                    Case ResourceStrings.LookupString(341584)
                        g = 25 '- ich füge hinzu efb fristen
                    Case ResourceStrings.LookupString(341593)
                        g = 26 '- ich füge hinzu efb fristen
                    Case ResourceStrings.LookupString(341577)
                        g = 27 '- ich füge hinzu efb fristen
                    Case ResourceStrings.LookupString(49623)
                        g = 28 '- ich füge hinzu efb fristen
                    Case Else
                        GoTo weiter
                End Select
            End If

            ' Add throws if two entries resolve to the same key.
            e.Add(g, jj)
weiter:
        Next

    End Sub


End Class
