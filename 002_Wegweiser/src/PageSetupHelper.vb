' Applies print settings to an Excel worksheet and counts result rows of database queries built
' around a numeric id. SeiteEinrichten picks zoom, orientation and paper size by comparing a
' format string with looked-up resource texts, then sets all four margins. Each counting function
' joins resource-string fragments around the id, runs the text through a new DBDaten on
' AppGlobals.FDB and returns its AnzahlZeilen. No state is kept between calls. Exceptions go to
' clsJvErr.jvErr instead of being rethrown, so a failed count yields 0.
Imports lorreVel

Public Class PageSetupHelper

    ''' <summary>
    ''' Seite einrichten
    ''' </summary>
    ''' <param name="iRand">Randangabe</param>
    ''' <param name="itab">ExcelDatei</param>
    Public Sub SeiteEinrichten(iRand As Double, ByRef itab As Microsoft.Office.Interop.Excel.Worksheet,
                               strFormat As String)

        Try

            ' The four format checks are separate Ifs rather than ElseIf, so each one is tested.
            ' An unmatched format changes only the margins. Properties a branch leaves alone, such
            ' as Zoom in the A3 branch or Orientation in the Zoom-90 branch, keep whatever value
            ' the sheet already had.
            If String.Equals(strFormat, ResourceStrings.LookupString(42546)) Then

                itab.PageSetup.Zoom = 140

                itab.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
                ' The paper size here is a raw numeric XlPaperSize value cast to the enum, not a
                ' named member.
                itab.PageSetup.PaperSize = CType(66, Microsoft.Office.Interop.Excel.XlPaperSize)

            End If

            If String.Equals(strFormat, ResourceStrings.LookupString(42559)) Then

                itab.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
                itab.PageSetup.PaperSize = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA3

            End If

            If String.Equals(strFormat, ResourceStrings.LookupString(42556)) Then

                itab.PageSetup.Zoom = 90

                itab.PageSetup.PaperSize = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4

            End If

            If String.Equals(strFormat, ResourceStrings.LookupString(42553)) Then

                itab.PageSetup.Zoom = 67
                itab.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
                itab.PageSetup.PaperSize = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA4

            End If


            ' Margins are applied for every format, matched or not. Excel measures PageSetup
            ' margins in points, so iRand is used as points on all four sides.
            itab.PageSetup.LeftMargin = iRand
            itab.PageSetup.RightMargin = iRand
            itab.PageSetup.TopMargin = iRand
            itab.PageSetup.BottomMargin = iRand

        Catch ex As Exception
            ' An exception from an earlier assignment skips the rest, including the margins.
            ' Settings already made stay on the sheet.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Gefährdungen auswerten
    ''' </summary>
    ''' <param name="SigeId">Angabe SigeId</param>
    ''' <returns>Integer</returns>
    Public Function CountRowsForSige(SigeId As Integer) As Integer

        Try

            Dim tempDB As DBDaten = New DBDaten(AppGlobals.FDB)
            ' The query text is fragment + id + fragment. For example, SigeId 7 is inserted as "7"
            ' between the two looked-up pieces.
            tempDB.HoleDaten(ResourceStrings.LookupString(89155) + SigeId.ToString + ResourceStrings.LookupString(89493), True, False)

            Return tempDB.AnzahlZeilen

        Catch ex As Exception
            ' After a caught error, control leaves the function without a Return, so Visual Basic
            ' yields the Integer default 0.
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function


    ''' <summary>
    ''' Anzahl Gefährdungen
    ''' </summary>
    ''' <param name="SigeId"></param>
    ''' <returns>Integer</returns>
    Public Function CountRowsWithVisu(SigeId As Integer, bVisuNeu As Boolean) As Integer

        Dim itemp As Integer = 0

        Try

            Dim strSQL As String = ResourceStrings.LookupString(89474) + SigeId.ToString
            ' When bVisuNeu is set, an extra fragment goes between the id and the closing fragment
            ' 89394. The closing fragment is appended in both cases.
            If bVisuNeu Then 'neue Visualisierung berücksichtigen

                strSQL = strSQL + ResourceStrings.LookupString(89561)
            End If

            strSQL = strSQL + ResourceStrings.LookupString(89394)

            Dim tempdb As DBDaten = New DBDaten(AppGlobals.FDB)
            tempdb.HoleDaten(strSQL, True, False)

            ' The count is copied into itemp only on success, so the initial 0 is what an error
            ' returns.
            itemp = tempdb.AnzahlZeilen

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return itemp

    End Function

    ''' <summary>
    ''' Anzahl Gefährdungen neu
    ''' </summary>
    ''' <param name="SigeId"></param>
    ''' <returns>Integer</returns>
    Public Function CountRowsNew(SigeId As Integer) As Integer

        Dim itemp As Integer = 0

        Try

            Dim strSQL As String = ""

            Dim tempdb As DBDaten = New DBDaten(AppGlobals.FDB)

            ' Same shape as CountRowsForSige, but using a different pair of fragments and an
            ' explicit itemp that defaults to 0.
            strSQL = ResourceStrings.LookupString(89384) +
                     SigeId.ToString +
                     ResourceStrings.LookupString(89413)

            tempdb.HoleDaten(strSQL, True, False)

            itemp = tempdb.AnzahlZeilen

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return itemp

    End Function

    ''' <summary>
    ''' Anzahl der Maßnahmen
    ''' </summary>
    ''' <param name="SigeId"></param>
    ''' <returns></returns>
    Public Function MassZahl(SigeId As Integer, bVisuneu As Boolean) As Integer

        ' Assigning to the function name sets its return value. Starting at 0 means a caught error
        ' returns 0.
        MassZahl = 0

        Try

            Dim tempdb As DBDaten = New DBDaten(AppGlobals.FDB)

            Dim strSQL As String = ResourceStrings.LookupString(82594) + SigeId.ToString
            If bVisuneu Then

                ' Unlike CountRowsWithVisu, nothing is appended after the optional fragment, so
                ' the text ends with either the id or this fragment.
                strSQL = strSQL + ResourceStrings.LookupString(82674)

            End If

            tempdb.HoleDaten(strSQL, True, False)
            MassZahl = tempdb.AnzahlZeilen

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    ''' <summary>
    ''' Maßnahmen neu
    ''' </summary>
    ''' <param name="SigeId"></param>
    ''' <returns>Integer</returns>
    Public Function CountMassRowsNew(SigeId As Integer) As Integer

        Dim itemp As Integer = 0

        Try

            Dim tempDB As DBDaten = New DBDaten(AppGlobals.FDB)
            Dim tempDB2 As DBDaten = New DBDaten(AppGlobals.FDB)

            Dim strSQL As String

            strSQL = ResourceStrings.LookupString(82647) +
            SigeId.ToString +
            ResourceStrings.LookupString(82488)

            ' Only tempDB is queried, and its row count is the result.
            tempDB.HoleDaten(strSQL, True, False)
            itemp = tempDB.AnzahlZeilen

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return itemp

    End Function

    ''' <summary>
    ''' Gewerke auswerten
    ''' </summary>
    ''' <param name="SigeId">Angabe SigeId</param>
    ''' <returns>Integer</returns>
    Public Function AlterGewZahl(SigeId As Integer) As Integer

        Try

            Dim tempDB As DBDaten = New DBDaten(AppGlobals.FDB)

            ' Same fragment + id + fragment pattern, here with fragments 82461 and 82531.
            tempDB.HoleDaten(ResourceStrings.LookupString(82461) + SigeId.ToString + ResourceStrings.LookupString(82531), True, False)
            Return tempDB.AnzahlZeilen

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

End Class
