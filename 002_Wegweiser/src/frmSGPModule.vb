' Shows rows read from the table "v5_objPDF" in a grid and can copy them into a new Word document.
' On load, the data is bound to the grid and only the "Bezeichnung" and "Info" columns are shown.
' The Word button then reads those same two cells from each grid row. The form's background
' gradient is redrawn on every paint, with its midpoint taken from the current width. F1 and the
' help picture both open the help entry for this form's name.
Imports lorreVel
Imports lorreVel.Hilfe
Imports lorreVel.modShared
Imports lorreVel.clsJvErr
Public Class frmSGPModule

    Private GradStart As Short = 77
    ''' <summary>
    ''' Field initializers run before InitializeComponent, so this starts from the form's width before the
    ''' designer size is applied; it is recomputed from the current width on each paint.
    ''' </summary>
    Private GradMid As Short = CShort(Me.Width / 3)

    Public Sub New()
        InitializeComponent()
        ' Repaints the whole form on resize, so the gradient midpoint follows the new width
        ' instead of leaving stale strips.
        Me.ResizeRedraw = True
        ' This handler has no Handles clause, so wiring it here is its only hookup; adding Handles
        ' as well would make it run twice per click.
        AddHandler BtnWord.Click, AddressOf BtnWord_Click
    End Sub

    Private Sub frmSGPModule_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.F1 Then
            pdfNamedDest(Me.Name, "")
            Exit Sub
        End If

    End Sub


    Private Sub frmUserE_Load(ByVal sender As Object,
                              ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim pDat As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

            Dim x = pDat.HoleDaten("v5_objPDF", True, False)

            With Me
                JvLblTtl1.setText("Schutzgebiets-Erstellung", 40)
                If DatabaseUpdater.DebugMode Then Call DatabaseUpdater.IncrementEntryCount(Me.Name)
                Panel1.BackgroundImage = My.Resources.logo2.GetThumbnailImage(Panel1.Width, Panel1.Height, AppGlobals.ThumbnailCallback, IntPtr.Zero)

                ' The grid binds to the table that HoleDaten filled in pDat.
                DgvStandard.DataSource = pDat.Tabelle

                DgvStandard.AlternatingRowsDefaultCellStyle.BackColor = modShared.dgvCol1

                ' Hides every column first, so only the two re-enabled below are shown whatever
                ' the query returns.
                For i As Integer = 0 To DgvStandard.Columns.Count - 1
                    DgvStandard.Columns(i).Visible = False
                Next

                ' If the table lacks this column, Columns returns Nothing, and the resulting
                ' exception is reported by the Catch.
                DgvStandard.Columns("Bezeichnung").Visible = True
                DgvStandard.Columns("Info").Visible = True

                DgvStandard.Columns("Bezeichnung").Width = 110
                DgvStandard.Columns("Bezeichnung").HeaderText = "Anlage"

                DgvStandard.Columns("Info").Width = 295

                DgvStandard.Columns("Info").HeaderText = "Dokument"
            End With


        Catch ex As Exception
            jvErr(ex, True, "", "", False, "Mitarbeiter")
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub frmSGPModule_Paint(ByVal sender As System.Object,
                                   ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' For example, a width of 1000 gives 333.33, which CShort rounds to 333.
        GradMid = CShort(Me.Width / 3)
        sbBckCol(Me, e, GradStart, GradMid, 0, 0)


    End Sub

    ''' <summary>
    ''' SGP erstellen: the rows of the list, each with its Bezeichnung and its Info field, written
    ''' into a new Word document, which is then shown.
    ''' </summary>
    Private Sub BtnWord_Click(sender As Object, e As EventArgs)
        Try
            Dim wordApp As New Microsoft.Office.Interop.Word.Application
            wordApp.Documents.Add()
            For Each row As DataGridViewRow In DgvStandard.Rows
                ' Skips the empty entry row at the bottom of the grid, which holds no data.
                If row.IsNewRow Then Continue For
                ' Convert.ToString turns DBNull cells into empty text; vbCr ends each Word
                ' paragraph, so each row becomes one tab-separated line.
                wordApp.Selection.TypeText(Convert.ToString(row.Cells("Bezeichnung").Value) & vbTab & Convert.ToString(row.Cells("Info").Value) & vbCr)
            Next
            wordApp.Visible = True
        Catch ex As Exception
            jvErr(ex, True, "", "", False, Me.Name)
        End Try
    End Sub

    Private Sub picF1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picF1.Click
        lorreVel.Hilfe.pdfNamedDest(Me.Name)

    End Sub
End Class
