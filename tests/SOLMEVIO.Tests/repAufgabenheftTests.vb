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

    <Theory>
    <InlineData(0, 1)>
    <InlineData(3, 1)>
    <InlineData(100, 2)>
    Public Sub PrintDoc_PrintsQuestionsThenAnswerSheetThenSolutionMatrix(anzahlFragen As Integer, seitenJeBogen As Integer)
        Dim lstMittellinie As List(Of Boolean) = Seiten(anzahlFragen).Select(Function(p) HatMittellinie(p.Image)).ToList()

        Dim intFrageseiten As Integer = lstMittellinie.IndexOf(True)
        Assert.True(intFrageseiten >= 1)
        ' After the question pages come only sheet pages: the answer sheet, then as many for the
        ' solution matrix.
        Assert.All(lstMittellinie.Skip(intFrageseiten), Sub(b) Assert.True(b))
        Assert.Equal(2 * seitenJeBogen, lstMittellinie.Count - intFrageseiten)
    End Sub

End Class
