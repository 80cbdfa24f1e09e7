''' <summary>
''' The named texts, table and column names that frmArbeitsmittelpruefung.vb uses and that exist
''' nowhere. Its twin frmPSApruefung (the inspection type of PPE items) does the same steps in the
''' same order with these values written out, in the same table (tblWzKontrolle); each constant
''' takes the value the twin has at the same place.
''' </summary>
Partial Class frmArbeitsmittelpruefung

    Private Const vbe_MainDictionary As String = "\Deutsch (Deutschland).clp"
    Private Const vbe_AMP As String = "tblWzKontrolle"
    Private Const vbeMSGT1 As String = "tblWzKontrolle"
    Private Const vbeMSGTB As String = "Nachladen"
    Private Const vbeTabT As String = "PK_WzKontrolle"
    Private Const txtRow As String = "frmArbeitsmittelpruefung"
    Private Const AMPruefBez As String = "Bez"
    Private Const pBereich_AMPruefung As String = "txtKurzBez"
    Private Const BtnImgName_0 As String = "page_new"
    Private Const vbeMSGT As String = "Information"
    Private Const txtNameAMPrufT As String = "Information"
    Private Const txtNameAMPrufD As String = "Kein Sinn ohne Eingabe Name, der Anfang gemacht wird nicht gespeichert!"
    Private Const txtKurzBezeichD As String = "Kein Sinn ohne Eingabe Tage Monate Jahre, der Anfang gemacht wird nicht gespeichert!"
    Private Const vbeParaMSGa As String = "0 ist keine Intervallhöhe, weitere Stelle bitte eintippen!"
    Private Const vbe_SaveBeforeDoku As String = "Erst abspeichern, anschließend werden die Dokumente angezeigt!"
    Private Const vbe_LinksTitel As String = vbLf & "   "
    Private Const vbe_LinksEnde As String = "   "
    Private Const vbeMSGCo As String = "Wollen Sie die Änderungen vorher speichern?"
    Private Const vbeMsgLoa As String = "Vor dem Wechsel"
    Private Const txtSave_Dtc As String = "Speichern"
    Private Const vbe_Verarbeitungsfehler As String = " "
    Private Const vbeMultiplicatorText As String = """"
    Private Const vbe_Qual As String = "Details"
    Private Const rptText As String = "ARB_Name"
    Private Const rptSpaltenB As String = "ARB_Arbeitsbereich"
    Private Const rptSpaltenC As String = "ARB_bis"

    ''' <summary>Window titles and the message for a record that is gone.</summary>
    Private NotInheritable Class txt
        Public Const frmNoRecordD As String = "Keine Berechtigung -Programm wird beendet!"
        Public Const frmPruefG As String = "Details Prüfung anpassen"
        Public Const frmPruefD As String = "Details - Prüfung"
    End Class

    ''' <summary>Columns of the inspection type table.</summary>
    Private NotInheritable Class ArbeitsmittelpruefungTab
        Public Const Kurzbezeichnung As String = "KurzBez"
        Public Const Zustand As String = "Zustand"
        Public Const mitIntervall As String = "IntervallBol"
        Public Const erfuser As String = "aendern_am"
        Public Const aenduser As String = "aendern_durch"
    End Class

End Class
