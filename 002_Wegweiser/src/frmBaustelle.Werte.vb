''' <summary>
''' Texts and names frmBaustelle uses: its messages, the captions of the report fields, the address
''' parts of the map link, and the column, caption and query names it reads through the alias c.
''' </summary>
Partial Public Class frmBaustelle

    ''' <summary>Names the window reaches as c.*: the site's name column, the window name for the error log, and the query of the site types.</summary>
    Public NotInheritable Class Konstanten
        Public Const vbForm As String = "frmBaustelle"
        Public NotInheritable Class vbSpl
            Public Const TblBaustelle As String = "Baustelle"
            Public Const jvNam As String = "Bearbeiter"
        End Class
        Public NotInheritable Class vpaCmb
            Public NotInheritable Class ProjSeldarioH2
                Public Const Schema As String = "SELECT Bezeichnung FROM Betriebsart ORDER BY Bezeichnung"
            End Class
        End Class
    End Class

    ' Messages and their titles.
    Private Const prInfo As String = "Baustelle"
    Private Const prZusNotSaved As String = "Die Änderungen wurden noch nicht gespeichert. Jetzt speichern?"
    Private Const prDatNotSaved As String = "Daten nicht gespeichert"
    Private Const prNeuerSatz As String = "Neue Baustelle"
    Private Const prConNoName As String = "Bitte einen Namen für die Baustelle eingeben."
    Private Const prDatExists As String = "Baustelle vorhanden"
    ' The report of the site data: its name and the captions of its fields.
    Private Const prDatMitVrhStnd As String = "Baustellendaten"
    Private Const prDeName As String = "Baustelle"
    Private Const prDatAufn As String = "Datum der Aufnahme"
    Private Const prConNm As String = "Baustelle"
    Private Const prBstBtrb As String = "Betriebsart"
    Private Const prBstPrBrhr As String = "Bauherr"
    Private Const prBstOrt As String = "Straße"
    Private Const prBstStrss As String = "PLZ"
    Private Const prBstPLZ As String = "Ort"
    Private Const prBstBstnf As String = "Bauherr Name"
    Private Const prBstEnd As String = "Bauherr Ort"
    Private Const prBstBgsPrBrhr As String = "Bauherr PLZ"
    Private Const prBstBgsOrt As String = "Bauherr Straße"
    Private Const prStrtDat As String = "Beginn"
    Private Const prEndDat As String = "Ende"
    ' The map link: the route from the address to the same address shows the site.
    Private Const prGoogleMapsIntro As String = "https://maps.google.de/maps?saddr="
    Private Const prGoogleMapsDir As String = "&daddr="

End Class
