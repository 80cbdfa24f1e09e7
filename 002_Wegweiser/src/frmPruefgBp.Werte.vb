''' <summary>
''' The query texts and column names that frmPruefgBp.vb uses and that exist nowhere. Each is the
''' hidden string that the neighbouring windows use for the same thing: the inspection record by its
''' key as frmArbeitsmittel.Report loads it, the equipment and PPE key columns as PrintHelpers reads them,
''' the employee by key and its name columns as frmArbeitsmittel.SpellingAndLayout reads them.
''' </summary>
Partial Class frmPruefgBp

    Private ReadOnly cSatTypZuTermin As String = ResourceStrings.LookupString(154333)
    ''' <summary>The same table with no row: only its columns, for a new inspection.</summary>
    Private ReadOnly cSatTpy As String = ResourceStrings.LookupString(154333) & "-1"
    Private ReadOnly cSatTmi As String = ResourceStrings.LookupString(3691)
    Private ReadOnly flngID As String = ResourceStrings.LookupString(227)
    Private ReadOnly flngArbeitsmittelID As String = ResourceStrings.LookupString(49221)
    Private ReadOnly flngPersmittelID As String = ResourceStrings.LookupString(49557)
    Private ReadOnly flngNachn1 As String = ResourceStrings.LookupString(12576)
    Private ReadOnly flngVorn1 As String = ResourceStrings.LookupString(12600)
    ''' <summary>Separator between the item and the appointment in the caption handed in.</summary>
    Private Const mcstrStrich As String = " - "
    ''' <summary>Set when the window opens the record of its equipment or PPE item.</summary>
    Private bKopf As Boolean
    Private ReadOnly rsc As New ResourceTexts

    ''' <summary>The window's numbered message texts, read through the hidden-string lookup.</summary>
    Private NotInheritable Class ResourceTexts
        Public Function Value(ByVal n As Integer) As String
            Return ResourceStrings.LookupString(n)
        End Function
    End Class

End Class
