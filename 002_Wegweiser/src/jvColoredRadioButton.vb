' A radio button that draws a coloured circle over the standard glyph after the base paint. It
' uses OnColour when checked and OffColour when not. The colour setters turn White or Transparent
' into Color.Empty, which OnPaint reads as "draw no overlay". The pen and highlight brush are
' built once in the constructor. The circle's bounds are worked out again from
' DatabaseUpdater.UiScale on every paint.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Basisklassen

Public Class jvColoredRadioButton
    Inherits RadioButton



    Private _OnColour As Color
    Private _OffColour As Color
    Private ellipseBounds As Rectangle
    Private innerEllipseBounds As Rectangle
    Private gradentBrush As PathGradientBrush
    Private outlinePen As Pen

    Public Property OnColour() As Color

        Get
            Return Me._OnColour
        End Get
        Set(ByVal value As Color)
            ' White and Transparent are both stored as Color.Empty, so only the plain radio glyph
            ' shows in that state.
            If _
                (value = Color.White) _
                OrElse (value = Color.Transparent) Then
                Me._OnColour = Color.Empty
            Else
                Me._OnColour = value
            End If
        End Set
    End Property

    Public Property OffColour() As Color
        Get
            Return Me._OffColour
        End Get
        Set(ByVal value As Color)
            If _
                (value = Color.White) _
                OrElse (value = Color.Transparent) Then
                Me._OffColour = Color.Empty
            Else
                Me._OffColour = value
            End If
        End Set
    End Property

    Public Sub New()
        innerEllipseBounds = New Rectangle(2, 5, 7, 7)
        ' The 4x4 highlight sits inside the 7x7 circle, offset by one pixel on each axis.
        ellipseBounds = New Rectangle(3, 6, 4, 4)
        outlinePen = New Pen(New SolidBrush(Color.Black), 1)

        Dim ellipsePath As New GraphicsPath()
        ellipsePath.AddEllipse(ellipseBounds)


        ' The white-centred highlight fades to transparent and is built over the fixed 4x4 path,
        ' so it does not follow UiScale.
        gradentBrush = New PathGradientBrush(ellipsePath)
        gradentBrush.CenterColor = Color.White
        gradentBrush.SurroundColors = New Color() {Color.Transparent}
        gradentBrush.FocusScales = New PointF(0.5F, 0.5F)
        ' This style must be enabled first, or WinForms rejects a transparent BackColor.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        With e.Graphics
            .SmoothingMode = SmoothingMode.AntiAlias

            ' With UiScale 1, y is 5-(1.8-0.6)=3.8, which rounds to 4, giving (2,4,7,7); with
            ' UiScale 2 it is 10-3=7, giving (4,7,14,14).
            innerEllipseBounds =
            New Rectangle(CInt(2 * DatabaseUpdater.UiScale), CInt(5 * DatabaseUpdater.UiScale - (0.6 * (3 * DatabaseUpdater.UiScale) - 0.6)), CInt(7 * DatabaseUpdater.UiScale),
                          CInt(7 * DatabaseUpdater.UiScale))
            ellipseBounds = New Rectangle(3, 6, 4, 4)

            ' Checked draws fill and outline only, while unchecked also adds the highlight.
            If Checked Then
                If Me.OnColour <> Color.Empty Then
                    Using onBrush As New SolidBrush(Me.OnColour)
                        .FillEllipse(onBrush, innerEllipseBounds)
                    End Using
                    .DrawEllipse(outlinePen, innerEllipseBounds)
                End If
            Else
                If Me.OffColour <> Color.Empty Then
                    Using offBrush As New SolidBrush(Me.OffColour)
                        .FillEllipse(offBrush, innerEllipseBounds)
                    End Using
                    .FillEllipse(gradentBrush, ellipseBounds)
                    .DrawEllipse(outlinePen, innerEllipseBounds)
                End If
            End If
        End With
    End Sub


End Class
