''' <summary>
''' The names frmSigeAlternativeStart uses and declares nowhere: the documents table of the plan and
''' the notice text the start shows once (when AppGlobals.TableNames.ShowStatusBar is set).
''' </summary>
Partial Class frmSigeAlternativeStart

    ''' <summary>The documents table of the alternative plans (frmDokuVerwaltung.Tabelle).</summary>
    Private Const MVerweis_DokuSigeAlter As String = "SigeplanAlter"

    ''' <summary>The notice text for a plan kind; "ALT" is the alternative SiGe and construction plan.</summary>
    Private Function Fibu(ByVal kennung As String) As String
        If kennung = "ALT" Then
            Return "Der alternative SiGe- und Bauplan besteht aus dem Bauplan (Ablauf), dem SiGe-Plan und dem Teil 2 (nach der Ausführung). Die Teile werden über das Menü gewechselt."
        End If
        Return ""
    End Function

End Class
