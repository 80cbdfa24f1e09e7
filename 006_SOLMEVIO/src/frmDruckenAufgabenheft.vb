''' <summary>
''' Shows a print preview of the assigned IAufgabenheft. Setting Aufgabenheft passes it to the
''' form's own repAufgabenheft and binds that report's PrintDoc to the preview control. The zoom
''' buttons then rescale that preview, and the print button prints the same document.
''' </summary>
Public Class frmDruckenAufgabenheft
    Private m_Aufgabenheft As IAufgabenheft
    Private m_Report As repAufgabenheft = New repAufgabenheft

    Public Property Aufgabenheft() As IAufgabenheft
        Get
            Return Me.m_Aufgabenheft
        End Get
        Set(value As IAufgabenheft)
            Me.m_Aufgabenheft = value
            Me.m_Report.Aufgabenheft = Me.m_Aufgabenheft
            Me.PrintPreviewControl1.Document = Me.m_Report.PrintDoc
        End Set
    End Property

    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs) Handles btnZoomIn.Click
        PrintPreviewControl1.Zoom = PrintPreviewControl1.Zoom + 0.1
    End Sub

    Private Sub btnZoomOut_Click(sender As Object, e As EventArgs) Handles btnZoomOut.Click
        ' Zoom only steps down while it is above 0.2, so it never reaches zero; for example, 0.25
        ' becomes 0.15 and then stops.
        If PrintPreviewControl1.Zoom > 0.2 Then
            PrintPreviewControl1.Zoom = PrintPreviewControl1.Zoom - 0.1
        End If
    End Sub

    Private Sub btnDrucken_Click(sender As Object, e As EventArgs) Handles btnDrucken.Click
        ' This prints whatever document the Aufgabenheft setter bound, so that property must be
        ' set before the button is used.
        Me.PrintPreviewControl1.Document.Print()
    End Sub

    Private Sub MenDateiSchlieszen_Click(sender As Object, e As EventArgs) Handles MenDateiSchlieszen.Click
        Me.Close()
    End Sub
End Class
