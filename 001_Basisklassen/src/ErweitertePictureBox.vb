''' <summary>
''' Adds a configurable border to a control, drawn in OnPaint with a pen of BorderColor and
''' BorderSize on the client edges that BorderLines selects. Each of the three properties calls
''' Refresh when set, and OnResize does the same, so the border is redrawn at once for new settings
''' or a new size. Setting BorderLines also clears the inherited BorderStyle, so only the custom
''' lines appear.
''' </summary>
Public Class ErweitertePictureBox

    ''' <summary>
    ''' Starts as None, so no border is drawn until BorderLines is assigned.
    ''' </summary>
    Private _BorderLineType As BorderLineType = BorderLineType.None
    Private m_BorderColor As Color
    ''' <summary>
    ''' Pen width. Strokes wider than 1 are centered on the edge lines, so part of the stroke falls
    ''' outside the client area and is clipped.
    ''' </summary>
    Private m_BorderSize As Integer = 1

    Public Shadows Property BorderLines() As BorderLineType
        Get
            Return _BorderLineType
        End Get
        Set(ByVal value As BorderLineType)
            ' Clears the inherited border so it is not drawn alongside the custom lines. Assigning
            ' BorderLines later never restores it.
            Me.BorderStyle = BorderStyle.None
            _BorderLineType = value
            Me.Refresh()
        End Set
    End Property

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
        ' A Color field defaults to Color.Empty, so the constructor sets black explicitly.
        m_BorderColor = Color.Black
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        ' Any exception while drawing the border is caught and discarded, so OnPaint returns
        ' normally after the base painting has run.
        Try
            ' The Using block disposes the pen even on the early Exit Sub in the All case.
            Using p As New Pen(m_BorderColor, m_BorderSize)
            Dim r As Rectangle

            ' Shrinking by one keeps the right and bottom edges on the last visible pixel. A
            ' 100×50 client area gives Right 99 and Bottom 49, so the lines land at x = 99 and y =
            ' 49 instead of 100 and 50, which lie outside the control.
            r = Me.ClientRectangle
            r.Width -= 1
            r.Height -= 1
            If _BorderLineType = Basisklassen.BorderLineType.All Then
                e.Graphics.DrawRectangle(p, r)
                Exit Sub
            Else
                ' The single-side cases use the same shrunk rectangle, so right and bottom lines stay inside.
                ' None, and any value without a case, draws nothing.
                Select Case _BorderLineType
                    Case Basisklassen.BorderLineType.Top
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                    Case Basisklassen.BorderLineType.Left
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                    Case Basisklassen.BorderLineType.Right
                        e.Graphics.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)
                    Case Basisklassen.BorderLineType.Bottom
                        e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)

                    Case Basisklassen.BorderLineType.TopAndLeft
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                    Case Basisklassen.BorderLineType.TopAndRight
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                        e.Graphics.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)
                    Case Basisklassen.BorderLineType.TopAndBottom
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                        e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)

                    ' LeftAndTop draws the same two lines as TopAndLeft.
                    Case Basisklassen.BorderLineType.LeftAndTop
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                    Case Basisklassen.BorderLineType.LeftAndRight
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                        e.Graphics.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)
                    Case Basisklassen.BorderLineType.LeftAndBottom
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                        e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)

                    Case Basisklassen.BorderLineType.RightAndBottom
                        e.Graphics.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)
                        e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)

                    ' Three-sided cases draw the named sides one after another. All uses
                    ' DrawRectangle instead of four separate lines.
                    Case Basisklassen.BorderLineType.TopLeftAndRight
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                        e.Graphics.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)

                    Case Basisklassen.BorderLineType.TopRightAndBottom
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                        e.Graphics.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)
                        e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)

                    Case Basisklassen.BorderLineType.TopLeftAndBottom
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Top)
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                        e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)

                    Case Basisklassen.BorderLineType.LeftRigthAndBottom
                        e.Graphics.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                        e.Graphics.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)
                        e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)

                End Select

            End If
            End Using

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The border is derived from the current ClientRectangle, so each size change calls Refresh to
    ''' redraw it at the new edges.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal eventargs As System.EventArgs)
        MyBase.OnResize(eventargs)
        ' Aktualisieren beim Bewegen
        Me.Refresh()
    End Sub
End Class
