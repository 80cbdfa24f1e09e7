Imports lorreVel

''' <summary>
''' Table, column and message names frmVorank uses, and the handler of the Word button that its
''' constructor attaches. The columns are named as the constants say.
''' </summary>
Partial Public Class frmVorank

    ''' <summary>The no-access message the window shows when the user has no right for it.</summary>
    Private NotInheritable Class mdiMain
        Public Const itxtkZugriff As String = "Sie haben keine Berechtigung für dieses Fenster."
        Public Const itxtkZugriffTitle As String = "Zugriff"
    End Class

    ' Tags of the button images.
    Private Const conSC As String = "SC"
    Private Const conXC As String = "XC"

    ' Tables and the values of their Tabelle column.
    Private Const tabVorAnk As String = "Vorankuendigung"
    Private Const tabAbteilungen As String = "Abteilungen"
    Private Const tabBaust As String = "Baustellen"
    Private Const tabBaut As String = "Bautraeger"
    ''' <summary>The district list is filled for this state before one is chosen.</summary>
    Private Const cLINKElement As String = "1"

    ' Columns of the authorities and firms.
    Private Const feID As String = "ID"
    Private Const feBezeich As String = "Bezeichnung"
    Private Const feTabName As String = "Tabelle"
    Private Const feKopf As String = "Kopf"
    Private Const feStand As String = "Stand"
    Private Const foID As String = "ID"
    Private Const foFirma As String = "Firma"
    Private Const foBezeichnung As String = "Bezeichnung"
    Private Const foNummer As String = "Nummer"
    Private Const foStrasse As String = "Strasse"
    Private Const foPLZ1 As String = "PLZ1"
    Private Const foOrt As String = "Ort"
    Private Const foPLZOrt As String = "PLZOrt"
    Private Const foPF1 As String = "PF1"
    Private Const foPF2 As String = "PF2"
    Private Const foFax As String = "Fax"
    Private Const foTelefon As String = "Telefon"
    Private Const foMobilfunk As String = "Mobilfunk"
    Private Const foEMail As String = "EMail"
    Private Const foSPAG As String = "SPAG"
    Private Const foAdrBezug2 As String = "AdrBezug2"
    Private Const foInfotext As String = "Infotext"
    ''' <summary>Put in front of the id in a row filter on Feld3.</summary>
    Private Const dtw As String = ""
    Private Const Hinweis As String = "Hinweis"

    ''' <summary>
    ''' The lines of the advance notice: the site, the authority's address and its numbers.
    ''' </summary>
    Friend Function VorankZeilen() As List(Of String)
        Dim zeilen As New List(Of String)
        zeilen.Add(ConstructionSiteText.Text)
        For Each eintrag As Object In AddressList.Items
            zeilen.Add(eintrag.ToString)
        Next
        If PhoneBox.Text <> "" Then zeilen.Add(PhoneCaption.Text & " " & PhoneBox.Text)
        If FaxBox.Text <> "" Then zeilen.Add(FaxCaption.Text & " " & FaxBox.Text)
        If EmailBox.Text <> "" Then zeilen.Add(EmailCaption.Text & " " & EmailBox.Text)
        Return zeilen
    End Function

    ''' <summary>
    ''' The Word button writes the advance notice into a new Word document and shows it.
    ''' </summary>
    Private Sub WordButton_Click(sender As Object, e As EventArgs)
        Try
            Dim wordApp As New Microsoft.Office.Interop.Word.Application
            wordApp.Documents.Add()
            For Each zeile As String In VorankZeilen()
                wordApp.Selection.TypeText(zeile & vbCr)
            Next
            wordApp.Visible = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "frmVorank")
        End Try
    End Sub

End Class
