' The window's Load, which no piece has: it makes what the pieces read and nothing else sets (the two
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

' Routines of AmsConstructionForm that its pieces call and no piece defines, written from their callers.
Partial Public Class AmsConstructionForm

    ''' <summary>
    ''' The data of step grid x (tab page x): ConfigureGrid binds grid x to _databases(x - 1).
    ''' </summary>
    Private Sub PrepareGrid(ByVal x As Integer)
        If _databases.Count < x Then _databases.Add(New lorreVel.DBDaten(AppGlobals.FDB))
    End Sub

    ''' <summary>
    ''' Page button n (1 to 11) shows the page of AMS step n.
    ''' </summary>
    Private Sub amsProcCmdDok(ByVal n As Integer)
        MainTabControl.SelectedIndex = n
    End Sub

    ''' <summary>
    ''' A click on the entry step opens its documents, as the document buttons do.
    ''' </summary>
    Private Sub clicknachtxt(ByVal spG As String, ByRef Verz2 As Boolean)
        OpenDocuments(spG)
        Verz2 = FindControlByName(spG).DocumentCheckBox.Enabled
    End Sub

    ''' <summary>
    ''' After documents were transferred or opened for step index, its document box can be ticked
    ''' once the step shows documents.
    ''' </summary>
    Private Sub setButtonEnability(ByVal index As Integer, ByVal table As String)
        Dim step0 As AmsControl = AmsControls(index)
        step0.DocumentCheckBox.Enabled = step0.EigDokButton.Text = ResourceStrings.LookupString(68467) OrElse step0.WegDokButton.Text = ResourceStrings.LookupString(68467) OrElse step0.AmsDokButton.Text = ResourceStrings.LookupString(68467) OrElse table = ResourceStrings.LookupString(67670)
    End Sub

End Class
