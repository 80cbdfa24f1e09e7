''' <summary>
''' Lists each row of the caller-supplied ModGeftab in a selection grid, so ModGeftab must be set
''' before the form loads. Column 1 of each row is looked up in Unterweisungsoriginal and column 0
''' in Gefaehrdung, the two tables read through different connections, and the grid shows the hidden
''' GefID, the looked-up area and a combined status.
''' </summary>
Public Class frmSgpClsGefSprung
    Public ModGeftab As DataTable
    ''' <summary>
    ''' Set by the caller before showing; False only changes the caption and label to say that all
    ''' listed entries already exist.
    ''' </summary>
    Public bSprung As Boolean = True
    Private Sub frmSgpClsGefSprung_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim icol = SelectionGrid.Columns.Add("GefID", "GefID")
        Dim irow = SelectionGrid.Columns.Add("UntBereich", "UntBereich")
        Dim iobj = SelectionGrid.Columns.Add("Status", "Status")
        Dim sZeile(2) As Object
        Dim dbgeftab As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)
        Dim dbUbgeftab As New lorreVel.DBDaten(AppGlobals.FDB)

        Dim iRw As Integer
        Dim aZeilen() As System.Data.DataRow
        Dim aGefZeile() As System.Data.DataRow
        dbUbgeftab.HoleDaten("Select A820, A825 from Unterweisungsoriginal", True, False)
        dbgeftab.HoleDaten("Select A810, A815, A830 from Gefaehrdung", True, False)
        SelectionGrid.Columns(0).Visible = False
        SelectionGrid.Columns(1).Visible = True
        SelectionGrid.Columns(2).Visible = True
        SelectionGrid.Columns(1).FillWeight = 50
        SelectionGrid.Columns(2).FillWeight = 50

        For iRw = 0 To ModGeftab.Rows.Count - 1

            sZeile(0) = ModGeftab.Rows(iRw)("GefID")

            ' The value goes unquoted into the filter text, so it must be a valid filter literal,
            ' and a match must exist because element 0 is read directly.
            aZeilen = dbUbgeftab.Tabelle.Select("A820=" & ModGeftab.Rows(iRw)(1).ToString)

            sZeile(1) = aZeilen(0)("A825")

            aGefZeile = dbgeftab.Tabelle.Select("A810=" & ModGeftab.Rows(iRw)(0).ToString)
            sZeile(2) = aGefZeile(0)("A815").ToString & "  -  " & aGefZeile(0)(2).ToString

            SelectionGrid.Rows.Add(sZeile)
        Next

        SelectionGrid.Rows(0).Selected = True

        If bSprung = False Then
            Me.Text = "Gefährdungen bereits vorhanden ! "
            InfoLabel.Text = "Alle hier aufgeführten Gefährdungen sind bereits vorhanden:"
        End If
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        ' Abort marks an explicit close; a cell double-click closes without setting a result, so
        ' the caller can tell the two apart.
        DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub SelectionGrid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles SelectionGrid.CellDoubleClick
        Me.Close()
    End Sub

    Private Sub frmSgpClsGefSprung_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        lorreVel.modShared.sbBckCol(Me, e, 1, CInt(Me.Width / 3), 0, 0)
    End Sub
End Class
