''' <summary>
''' Extends the flow layout panel with a single-colour outline around its client area. The outline
''' is redrawn whenever BorderColor or BorderSize changes or the panel is resized.
''' </summary>
Public Class ErweitertesFlowLayoutPanel : Inherits System.Windows.Forms.FlowLayoutPanel
    Private m_BorderColor As Color
    Private m_BorderSize As Integer = 1

    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            Me.Refresh()
        End Set
    End Property


    Public Property BorderSize() As Integer
        Get
            Return m_BorderSize
        End Get
        Set(ByVal value As Integer)
            m_BorderSize = value
            Me.Refresh()
        End Set
    End Property

    Sub New()
        m_BorderColor = Color.Black
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim p As New Pen(m_BorderColor, m_BorderSize)

        Dim r As Rectangle
        r = Me.ClientRectangle
        ' Reducing width and height by one places the right and bottom lines on the last visible
        ' pixel instead of just outside it.
        r.Width -= 1
        r.Height -= 1
        e.Graphics.DrawRectangle(p, r)
        p.Dispose()
    End Sub

    Protected Overrides Sub OnResize(ByVal eventargs As System.EventArgs)
        MyBase.OnResize(eventargs)
        ' Aktualisieren beim Bewegen
        Me.Refresh()
    End Sub

End Class
