Imports lorreVel.clsJvErr
Imports Microsoft.Office.Interop
Imports System.IO

''' <summary>
''' Klasse für die Formular-Ausgabe: die Einträge, die subFormularoeffnenunterDoc und setFirmenLogo
''' nach der Auswahl in das neue Dokument schreiben.
''' </summary>
Partial Public Class clsFormularausgabe

    ''' <summary>Schreibt den Wert in die Dokumentvariable; DOCVARIABLE-Felder der Vorlage zeigen ihn an.</summary>
    Private Sub setDokVariable(ByRef vDok As Word.Document, ByVal varName As String, ByVal wert As String)
        Try
            vDok.Variables(varName).Value = wert
        Catch
            vDok.Variables.Add(varName, wert)
        End Try
    End Sub

    ''' <summary>Trägt den angemeldeten Benutzer als Ansprechpartner in das Dokument ein.</summary>
    ''' <param name="vDok">Dokument</param>
    Private Sub ansprechparter(ByRef vDok As Word.Document)
        Try
            setDokVariable(vDok, "Ansprechpartner", Environment.UserName)
        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>Trägt den gewählten Standort bzw. das Objekt (ID) in das Dokument ein.</summary>
    ''' <param name="vDok">Dokument</param>
    ''' <param name="auswahlID">ID aus der Auswahl</param>
    Private Sub hyperlinksAnlegenCommandbar(ByRef vDok As Word.Document, ByVal auswahlID As Integer)
        Try
            setDokVariable(vDok, "Auswahl", auswahlID.ToString)
        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>Trägt den gewählten Mitarbeiter als Empfänger in das Dokument ein.</summary>
    ''' <param name="vDok">Dokument</param>
    ''' <param name="empfaenger">Auswahl aus der Mitarbeiterliste</param>
    ''' <param name="info">ID der Vorlage</param>
    Private Sub setEmpfaenger(ByRef vDok As Word.Document, ByVal empfaenger As String, ByVal info As Integer)
        Try
            setDokVariable(vDok, "Empfaenger", empfaenger)
        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>Fügt das Firmenlogo aus der Datenbank in eine Tabellenzelle der Kopfzeile ein
    ''' (kopfIndex -1: in die Tabelle des Dokuments selbst).</summary>
    ''' <param name="kopfIndex">Kopfzeile (WdHeaderFooterIndex) oder -1</param>
    ''' <param name="vDok">Dokument</param>
    ''' <param name="tabNr">Tabelle</param>
    ''' <param name="zellNr">Zelle</param>
    ''' <param name="woApp">Application</param>
    ''' <param name="picGroesse">Höchstmaße des Logos</param>
    Private Sub ArbeitsstaettenlogoeinfuegenVorlagebearbeitung(ByVal kopfIndex As Integer, ByRef vDok As Word.Document, ByVal tabNr As Integer, ByVal zellNr As Integer, ByRef woApp As Word.Application, ByVal picGroesse As Drawing.Rectangle)
        Try
            Dim imageObject As Drawing.Image = DocumentTools.LoadImageFromDatabase(picGroesse.Height, picGroesse.Width, True)

            ' Without a stored logo the cell stays as it is.
            If imageObject Is Nothing Then Exit Sub

            Dim bildDatei As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
            imageObject.Save(bildDatei, Drawing.Imaging.ImageFormat.Png)

            Dim zelle As Word.Cell
            If kopfIndex = -1 Then
                zelle = vDok.Tables(tabNr).Range.Cells(zellNr)
            Else
                zelle = vDok.Sections(1).Headers(kopfIndex).Range.Tables(tabNr).Range.Cells(zellNr)
            End If

            zelle.Range.Text = ""
            zelle.Select()
            woApp.Selection.InlineShapes.AddPicture(bildDatei, False, True)

        Catch ex As Exception
            JvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

End Class
