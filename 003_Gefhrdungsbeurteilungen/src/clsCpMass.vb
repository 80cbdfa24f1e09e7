''' <summary>
''' Kopierte Maßnahmenwerte im Gefährdungsfenster: die Werte einer Maßnahme, die auf andere Maßnahmen
''' übertragen werden.
''' </summary>
Public Class clsCpMass

    Public Class cpMasContent
        ''' <summary>Dat ohne Datum.</summary>
        Public Const KeinDatum As String = "@"

        Public idMas As Integer
        Public fkModId As Integer
        Public Node As TreeNode
        ''' <summary>Verantwortlich.</summary>
        Public Ma As String = ""
        ''' <summary>Subunternehmer.</summary>
        Public Nu As String = ""
        ''' <summary>Realisierungsdatum als Text, KeinDatum ohne Datum.</summary>
        Public Dat As String = KeinDatum
        ''' <summary>Regelmäßigkeit.</summary>
        Public Snstg As String = ""
        Public Kmmnt As String = ""
        ''' <summary>Unterweisung.</summary>
        Public bUntrwg As Boolean
        ''' <summary>Betriebsanweisung.</summary>
        Public bBAnwg As Boolean

        ''' <summary>Anzahl der Werte, die Inhalt trägt (Texte, Datum, angekreuzte Kästchen).</summary>
        Public Shared Function cpmCountItems(ByVal Inhalt As cpMasContent) As Integer
            Dim Anzahl As Integer = 0
            For Each Text As String In {Inhalt.Ma, Inhalt.Nu, Inhalt.Snstg, Inhalt.Kmmnt}
                If Not String.IsNullOrEmpty(Text) Then Anzahl += 1
            Next
            If Not String.IsNullOrEmpty(Inhalt.Dat) AndAlso Inhalt.Dat <> KeinDatum Then Anzahl += 1
            If Inhalt.bUntrwg Then Anzahl += 1
            If Inhalt.bBAnwg Then Anzahl += 1
            Return Anzahl
        End Function

        ''' <summary>Leert die Werte von Inhalt; Maßnahme, Modul und Knoten bleiben.</summary>
        Public Shared Sub cpmClearItems(ByVal Inhalt As cpMasContent)
            Inhalt.Ma = ""
            Inhalt.Nu = ""
            Inhalt.Dat = KeinDatum
            Inhalt.Snstg = ""
            Inhalt.Kmmnt = ""
            Inhalt.bUntrwg = False
            Inhalt.bBAnwg = False
        End Sub
    End Class

End Class
