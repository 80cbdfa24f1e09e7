''' <summary>
''' Draws a configurable border on a label: either a full rectangle or a chosen set of its four
''' sides, in a stored color and pen width. Each property setter stores its value and calls Refresh,
''' so OnPaint runs at once with the new settings. OnResize does the same, because the line
''' positions depend on the client size. OnPaint lets the base class paint first and then draws the
''' lines over it. Setting BorderLines also switches off the base BorderStyle, so only the drawn
''' lines remain.
''' </summary>
Public Class ErweitertesLabel
    Inherits Label
    ''' <summary>
    ''' Starts at None, so a new label draws no lines until BorderLines is set.
    ''' </summary>
    Private _BorderLineType As BorderLineType = BorderLineType.None
    ''' <summary>
    ''' Set to black in the constructor and handed unchanged to the Pen in OnPaint.
    ''' </summary>
    Private m_BorderColor As Color
    ''' <summary>
    ''' Pen width in pixels. A wider pen stays centred on the edge, so about half of it lies outside
    ''' the client area and is cut off.
    ''' </summary>
    Private m_BorderSize As Integer = 1

    Public Property BorderLines() As BorderLineType
        Get
            Return _BorderLineType
        End Get
        Set(ByVal Value As BorderLineType)
            ' Clears the built-in frame each time a line set is chosen, so it cannot show next to
            ' the drawn lines. BorderColor and BorderSize leave BorderStyle as it is.
            MyBase.BorderStyle = BorderStyle.None
            _BorderLineType = Value
            ' Refresh repaints immediately, running OnPaint with the new value. The other two
            ' setters use the same pattern.
            Me.Refresh()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal Value As Color)
            m_BorderColor = Value
            Me.Refresh()
        End Set
    End Property

    Public Property BorderSize() As Integer
        Get
            Return m_BorderSize
        End Get
        Set(ByVal Value As Integer)
            m_BorderSize = Value
            Me.Refresh()
        End Set
    End Property

    Public Sub New()
        ' Initialisierungen
        m_BorderColor = Color.Black
    End Sub

    ''' <summary>
    ''' Any exception raised while building the pen or drawing is caught and dropped, so the border
    ''' never stops the paint pass.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Runs first so the label text is painted before the border lines and cannot cover them.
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
            ' Example: a 100 x 20 label gives ClientRectangle (0, 0, 100, 20). After the shrink,
            ' Right is 99 and Bottom is 19, which are the last visible pixel column and row.
            rectangle.Height -= 1

            ' A single DrawRectangle call outlines all four edges of the shrunk rectangle.
            If (_BorderLineType = BorderLineType.All) Then

                ' Rahmen zeichnen
                e.Graphics.DrawRectangle(borderPen, rectangle)

            Else
                ' Single sides use the ClientRectangle shrunk by one. Values with no Case draw nothing.
                Select Case _BorderLineType
                    Case BorderLineType.Top
                        ' Horizontal line along row Top; in the 100 x 20 example it runs from (0,
                        ' 0) to (99, 0).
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

                    ' Two-side cases call DrawLine once per side with the same endpoints as the
                    ' single-side cases, so shared corners meet on the same pixel.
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

                    ' Draws exactly the same two lines as TopAndLeft.
                    Case BorderLineType.LeftAndTop
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)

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

                    ' Three-side cases leave one edge open; here it is the bottom.
                    Case BorderLineType.TopLeftAndRight
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Right, rectangle.Top)
                        e.Graphics.DrawLine(borderPen, rectangle.Left, rectangle.Top,
                                            rectangle.Left, rectangle.Bottom)
                        e.Graphics.DrawLine(borderPen, rectangle.Right, rectangle.Top,
                                            rectangle.Right, rectangle.Bottom)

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
                    ' The top edge stays open.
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
    ''' A size change alters ClientRectangle, so an immediate repaint moves the lines to the new
    ''' Right and Bottom. The base call keeps the normal handling, including raising Resize.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal eventargs As EventArgs)
        MyBase.OnResize(eventargs)
        'Die Anzeige wird bei Resize neu aufgebaut
        Me.Refresh()
    End Sub
End Class
