''' <summary>
''' Database texts of the SiGePlan windows. sqlHead holds the heading titles that the
''' inspection log's date dialog (frmSgpClsBpTermin) offers for an entry: the kind of heading
''' each one sets is named in the dialog's comments.
''' </summary>
Public Class clsDatenbank

    Public Class sqlHead
        Public Const HeadTitel As String = "Terminierung"
        Public Const HeadTitelMassn As String = "Maßnahmentyp"
        Public Const HeadTitelArbMitt As String = "Arbeitsmittel"
        Public Const HeadTitelGef As String = "Gefährdungen"
        Public Const HeadTitelLV As String = "Lernziele"
        Public Const HeadTitelTtgk As String = "Tätigkeiten"
        Public Const HeadTitelUnterw As String = "Unterweisungstyp"
        Public Const HeadTitelQualif As String = "Mitarbeiterqualifikationstyp"
    End Class

End Class
