Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

''' <summary>
''' The GDI+ booklet as frmDruckenAufgabenheft previews it: the question pages, then the answer sheet,
''' then the solution matrix, each section starting on a page of its own. The two sheets split the
''' page into two columns by a vertical line in the middle; question pages have no such line.
''' </summary>
Public Class repAufgabenheftTests

    Public Sub New()
        StandInPrinter.Register()
    End Sub

    Private Shared Function Seiten(anzahlFragen As Integer) As PreviewPageInfo()
        Dim objHeft As New Aufgabenheft With {.Titel = "Prüfung", .Untertitel = "Teil 1", .Ort = "Köln", .Datum = "01.02.2015"}
        For i As Integer = 1 To anzahlFragen
            objHeft.Fragen.Add(NeueFrage("A" & i & "-M", "M"))
        Next
        Dim objReport As New repAufgabenheft With {.Aufgabenheft = objHeft}
        Dim objController As New PreviewPrintController
        objReport.PrintDoc.PrintController = objController
        objReport.PrintDoc.Print()
        Return objController.GetPreviewPageInfo()
    End Function

    ''' <summary>
    ''' True when a column in the middle third of the page is dark over a third of the page height.
    ''' </summary>
    Private Shared Function HatMittellinie(objSeite As Image) As Boolean
        Using objBild As New Bitmap(objSeite)
            Dim objDaten As BitmapData = objBild.LockBits(New Rectangle(0, 0, objBild.Width, objBild.Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim intPixel(objBild.Width * objBild.Height - 1) As Integer
            Marshal.Copy(objDaten.Scan0, intPixel, 0, intPixel.Length)
            objBild.UnlockBits(objDaten)
            For x As Integer = objBild.Width \ 3 To 2 * objBild.Width \ 3
                Dim intDunkel As Integer = 0
                For y As Integer = 0 To objBild.Height - 1
                    Dim c As Color = Color.FromArgb(intPixel(y * objBild.Width + x))
                    If c.A > 128 AndAlso c.GetBrightness() < 0.5F Then intDunkel += 1
                Next
                If intDunkel > objBild.Height \ 3 Then Return True
            Next
        End Using
        Return False
    End Function

    ''' <summary>
    ''' How many rows a sheet page holds depends on the header heights, which repAufgabenheft measures with
    ''' MeasureString (font and libgdiplus of the machine), and on the default paper, so the test fixes no
    ''' page count. A few questions fit on one page per sheet; 100 rows of 6.4 mm in two columns never do.
    ''' </summary>
    <Theory>
    <InlineData(0, False)>
    <InlineData(3, False)>
    <InlineData(100, True)>
    Public Sub PrintDoc_PrintsQuestionsThenAnswerSheetThenSolutionMatrix(anzahlFragen As Integer, mehrereSeitenJeBogen As Boolean)
        Dim lstMittellinie As List(Of Boolean) = Seiten(anzahlFragen).Select(Function(p) HatMittellinie(p.Image)).ToList()

        Dim intFrageseiten As Integer = lstMittellinie.IndexOf(True)
        Assert.True(intFrageseiten >= 1)
        ' After the question pages come only sheet pages: the answer sheet, then as many for the
        ' solution matrix.
        Assert.All(lstMittellinie.Skip(intFrageseiten), Sub(b) Assert.True(b))
        Dim intBogenseiten As Integer = lstMittellinie.Count - intFrageseiten
        Assert.Equal(0, intBogenseiten Mod 2)
        Assert.Equal(mehrereSeitenJeBogen, intBogenseiten > 2)
    End Sub

End Class
