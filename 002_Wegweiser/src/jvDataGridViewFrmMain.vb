''' <summary>
''' The main window's record grid: a DataGridView that paints double-buffered.
''' </summary>
Partial Public Class jvDataGridViewFrmMain
    Inherits DataGridView

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class
