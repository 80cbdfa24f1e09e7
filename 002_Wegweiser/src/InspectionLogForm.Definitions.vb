''' <summary>
''' What the grid's cursor does after an entry is edited (CurrentEditMode): the log reads None
''' (also as 0), ALL, Grid, neu, runterschieben and raufschieben. 003's EditMode is another enum
''' (Neu/Bearbeiten of a hazard record), so the log keeps its own.
''' </summary>
Partial Public Class InspectionLogForm
    Private Enum EditMode
        None = 0
        ALL
        Grid
        neu
        runterschieben
        raufschieben
    End Enum

    ''' <summary>
    ''' The icon list's three images (the arrows of the move buttons) come from the form's
    ''' resources under a hidden name, which is empty in this build, so the list comes up empty and
    ''' the buttons showing images 1 and 2 could not paint: the list gets three blank placeholders,
    ''' as the other images of the program have.
    ''' </summary>
    Private Sub IconListPlatzhalter(sender As Object, e As EventArgs) Handles MyBase.Load
        While IconList.Images.Count < 3
            IconList.Images.Add(New Bitmap(IconList.ImageSize.Width, IconList.ImageSize.Height))
        End While
    End Sub

    ''' <summary>
    ''' Shows on the documentation button how many documents the plan has, as the other children
    ''' of the plan window do at the end of loading: index 0 is the caption, index 1 the tooltip.
    ''' </summary>
    Private Sub ShowDocumentCount()
        Dim texts As String() = lorreVel.modShared.getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(61237), SigeplanID)
        DokuButton.Text = texts(0)
        HintToolTip.SetToolTip(DokuButton, texts(1))
    End Sub

    ''' <summary>
    ''' The report's hazard and measure lines (GenerateReport): the columns its rows are filled
    ''' with; the key column joins them to the description lines of DefiniereBesTbl.
    ''' </summary>
    Private Sub DefiniereChefTbl(ByRef tbl As DataTable)
        tbl = New DataTable
        tbl.Columns.Add(ResourceStrings.LookupString(59697), GetType(Integer))
        For Each id As Integer In {59703, 59705, 59662, 59676, 59766, 10815, 11740, 61172}
            tbl.Columns.Add(ResourceStrings.LookupString(id), GetType(String))
        Next
    End Sub

    ''' <summary>
    ''' The report's description lines, one a point of the log (GenerateReport), keyed by the
    ''' point's key and with the flag that tells a point with hazards from one without.
    ''' </summary>
    Private Sub DefiniereBesTbl(ByRef tbl As DataTable)
        tbl = New DataTable
        tbl.Columns.Add(ResourceStrings.LookupString(59697), GetType(Integer))
        tbl.Columns.Add(ResourceStrings.LookupString(59732), GetType(Integer))
        For Each id As Integer In {58101, 65249, 10815}
            tbl.Columns.Add(ResourceStrings.LookupString(id), GetType(String))
        Next
    End Sub
End Class
