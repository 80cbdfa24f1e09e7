''' <summary>
''' A grid or divider line of the plan timelines: a thin filled control placed with Wertegeben.
''' </summary>
Partial Public Class LinieGR
    Inherits Control

    Private _thickness As Integer = 1

    Public Sub New()
        MyBase.New()
        Me.BackColor = System.Drawing.Color.Black
        Me.TabStop = False
    End Sub

    ''' <summary>Places the line: left, top, width and height in the container's pixels.</summary>
    Public Sub Wertegeben(ByVal x As Integer, ByVal y As Integer, ByVal breite As Integer, ByVal hoehe As Integer)
        Me.SetBounds(x, y, Math.Max(breite, 1), Math.Max(hoehe, 1))
    End Sub

    ''' <summary>The line's colour (its fill).</summary>
    Public Property Color As System.Drawing.Color
        Get
            Return Me.BackColor
        End Get
        Set(value As System.Drawing.Color)
            Me.BackColor = value
        End Set
    End Property

    ''' <summary>Line width in pixels: the height of a horizontal line, the width of a vertical one.</summary>
    Public Property Thickness As Integer
        Get
            Return _thickness
        End Get
        Set(value As Integer)
            _thickness = Math.Max(value, 1)
            If Me.Width >= Me.Height Then Me.Height = _thickness Else Me.Width = _thickness
        End Set
    End Property

    ''' <summary>Takes the line off its container and frees it.</summary>
    Public Sub MeinFinalize()
        If Me.Parent IsNot Nothing Then Me.Parent.Controls.Remove(Me)
        Me.Dispose()
    End Sub

End Class
