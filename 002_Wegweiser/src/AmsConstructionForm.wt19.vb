' Issue 19: the window's Load, which no piece has: it makes what the pieces read and nothing else sets (the two
' data objects LoadForm reads, the document images, the date picker the step grids place), builds the step
' groups and loads them; the check boxes count as changes only after that.
Partial Public Class AmsConstructionForm

    Private Sub AmsConstructionForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _databaseOne = New lorreVel.DBDaten(AppGlobals.FDB)
        _databaseTwo = New lorreVel.DBDaten(AppGlobals.FDB)
        ' UpdateEnabledStates counts an image with Tag 1 as a document.
        _imageOn = My.Resources.green16 : _imageOn.Tag = 1
        _imageOff = My.Resources.red18
        DateField = New lorreVel.jvDatum With {.Visible = False}
        BuildControlGroups()
        LoadForm()
        _isClosing = False
    End Sub

End Class
