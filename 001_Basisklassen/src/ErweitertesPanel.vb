''' <summary>
''' Gives a panel a border made of a full rectangle or a chosen set of its sides, drawn with a
''' stored color and pen width. Every setter stores its value and calls Refresh, so OnPaint runs at
''' once with the new settings. OnResize repaints too, because the line coordinates come from the
''' current client size. OnPaint lets the base class paint and raise Paint first, then draws the
''' lines over the result. Choosing BorderLines switches the panel's own BorderStyle off, so that
''' only these lines frame it.
''' </summary>
Public Class ErweitertesPanel
    Inherits Panel
    ''' <summary>
    ''' No initializer; the constructor sets it to black before the first paint.
    ''' </summary>
    Private m_BorderColor As Color
    ''' <summary>
    ''' Passed as the Pen width. Values above 1 spread equally to both sides of each line, so the
    ''' outer half is clipped at the client edges.
    ''' </summary>
    Private m_BorderSize As Integer = 1
    ''' <summary>
    ''' None draws nothing, because OnPaint has neither a Case for it nor the All branch.
    ''' </summary>
    Private _BorderLineType As BorderLineType = BorderLineType.None

    ''' <summary>
    ''' Changing the color repaints immediately; the line set and the BorderStyle are untouched.
    ''' </summary>
    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal Value As Color)
            m_BorderColor = Value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' No range check: the value goes straight to the Pen on the next paint.
    ''' </summary>
    Public Property BorderSize() As Integer
        Get
            Return m_BorderSize
        End Get
        Set(ByVal Value As Integer)
            m_BorderSize = Value
            Me.Refresh()
        End Set
    End Property

    Public Property BorderLines() As BorderLineType
        Get
            Return _BorderLineType
        End Get
        Set(ByVal Value As BorderLineType)
            ' Turns off the panel's built-in frame whenever a line set is chosen, so the two
            ' borders never show together.
            BorderStyle = BorderStyle.None
            _BorderLineType = Value
            ' Forces the repaint now, rather than waiting for the next invalidation, so the new
            ' line set is visible at once.
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Line type and width come from the field initializers; only the color is set here.
    ''' </summary>
    Public Sub New()
        m_BorderColor = Color.Black
    End Sub

    ''' <summary>
    ''' Child controls are drawn over the panel's surface, so a child touching an edge can hide the
    ''' border line there.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' The base call paints first and raises Paint, so handler output lies under the border
        ' lines.
        MyBase.OnPaint(e)

        ' Rahmen zeichnen
        Try
            'Bestimmtes Pen-Objekt mit aktuellem Bordersize und Bordercolor erzeugen
            Using borderPen As New Pen(m_BorderColor, m_BorderSize)

            'Rechteck erzeugen
            Dim rectangle As Rectangle

            'Rechteck auf Breite und Höhe des Clientbereiches festlegen
            rectangle = Me.ClientRectangle

            'Aufgrund des border mit subtrahieren. Der Border liegt sonst außerhalb
            rectangle.Width -= 1
            ' Example: a 200 x 50 panel gives ClientRectangle (0, 0, 200, 50). After the shrink,
            ' Right is 199 and Bottom is 49, the last pixel column and row inside the panel.
            rectangle.Height -= 1

            ' One DrawRectangle call closes all four sides at once; the Select below handles
            ' partial sets.
            If (_BorderLineType = BorderLineType.All) Then

                ' Rahmen zeichnen
                e.Graphics.DrawRectangle(borderPen, rectangle)

            Else

                ' Single sides use the ClientRectangle reduced by one pixel as well. Values without a Case,
                ' including None, draw nothing.
                Select Case _BorderLineType
                    Case BorderLineType.Top
                        ' Runs along row Top from Left to Right; for a 200 x 50 panel that is (0,
                        ' 0) to (199, 0).
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                    Case BorderLineType.Left
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                    Case BorderLineType.Right
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)
                    Case BorderLineType.Bottom
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Bottom,
                                            rectangle.Right, rectangle.Bottom)

                    ' Each side is a separate DrawLine using the same endpoints as the single-side
                    ' cases, so the two lines share the corner pixel (Left, Top).
                    Case BorderLineType.TopAndLeft
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                    Case BorderLineType.TopAndRight
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)
                    Case BorderLineType.TopAndBottom
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Bottom,
                                            rectangle.Right, rectangle.Bottom)

                    ' Same lines as TopAndLeft, drawn in the same order.
                    Case BorderLineType.LeftAndTop
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)

                    ' The two vertical edges only; top and bottom stay open.
                    Case BorderLineType.LeftAndRight
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)
                    Case BorderLineType.LeftAndBottom
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Bottom,
                                            rectangle.Right, rectangle.Bottom)
                    Case BorderLineType.RightAndBottom
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Bottom,
                                            rectangle.Right, rectangle.Bottom)

                    Case BorderLineType.TopLeftAndRight
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)

                    ' Three sides are drawn and the left edge is left open.
                    Case BorderLineType.TopRightAndBottom
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Bottom,
                                            rectangle.Right, rectangle.Bottom)
                    Case BorderLineType.TopLeftAndBottom
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Bottom,
                                            rectangle.Right, rectangle.Bottom)
                    ' Left, right and bottom are drawn; only the top stays open.
                    Case BorderLineType.LeftRigthAndBottom
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Bottom,
                                            rectangle.Right, rectangle.Bottom)

                End Select
            End If
            End Using

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The client size has changed, so an immediate repaint redraws the right and bottom lines at
    ''' their new positions.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal eventargs As EventArgs)
        'Die Basisklasse auch benachrichtigen
        MyBase.OnResize(eventargs)
        'Die Anzeige wird bei Resize neu aufgebaut
        Me.Refresh()
    End Sub
End Class
