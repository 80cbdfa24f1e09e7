' Supplies a read-only text column whose cells are drawn as radio buttons by the shared Painta,
' which fills the inset cell gray or window-colored and draws a checked or normal button;
' exceptions go to lorreVel.clsJvErr.jvErr.
Imports System.Drawing
Imports System.Windows.Forms

Public Class DataGridViewRadioButtonColumn
    Inherits DataGridViewTextBoxColumn
    Public Farbe As Color = SystemColors.Window
    Public Sub New()
        MyBase.New()
        Me.ReadOnly = True
        ToolTipText = ""
    End Sub
    Public Shared radioButtonSize As Integer = 14
    Public Shared Sub Painta(ByVal g As Graphics, ByVal cellBounds As Rectangle, ByVal state As [Boolean], ByVal bGrau As Boolean)
        Try
            cellBounds.Inflate(-1, -1)

            Dim fillColor As Color = If(bGrau, Color.Gray, SystemColors.Window)
            Dim fillBrush As Brush = New SolidBrush(fillColor)
            g.FillRectangle(fillBrush, cellBounds)
            ' Shrinks the height to radioButtonSize: a 22-pixel inset height gives (22-14)/2 = 4,
            ' removed top and bottom, leaving 14.
            cellBounds.Inflate(0, -1 * CInt((cellBounds.Height - radioButtonSize) / 2))

            ControlPaint.DrawRadioButton(g, cellBounds, If(state, ButtonState.Checked, ButtonState.Normal))
            fillBrush.Dispose()

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False)
        End Try
    End Sub


End Class
