''' <summary>
''' Bar of the plan timelines: a label with a coloured frame all round (BorderColor, BorderThickness).
''' Made with a container it is placed on it; made from another bar it takes that bar's look and place.
''' </summary>
Partial Public Class LabelMitBorderColor
    Inherits Basisklassen.ErweitertesLabel

    Public Sub New()
        MyBase.New()
        Me.BorderLines = Basisklassen.BorderLineType.All
    End Sub

    Public Sub New(ByVal related As Control)
        Me.New()
        Dim template As LabelMitBorderColor = TryCast(related, LabelMitBorderColor)
        If template IsNot Nothing Then
            Me.BackColor = template.BackColor
            Me.ForeColor = template.ForeColor
            Me.BorderColor = template.BorderColor
            Me.BorderSize = template.BorderSize
            Me.Font = template.Font
            Me.Size = template.Size
            Me.AutoSize = template.AutoSize
            Me.TextAlign = template.TextAlign
            Me.Cursor = template.Cursor
            Me.ContextMenuStrip = template.ContextMenuStrip
            If template.Parent IsNot Nothing Then template.Parent.Controls.Add(Me)
        ElseIf related IsNot Nothing Then
            related.Controls.Add(Me)
        End If
    End Sub

    Public Property BorderThickness As Integer
        Get
            Return Me.BorderSize
        End Get
        Set(value As Integer)
            Me.BorderSize = value
        End Set
    End Property

End Class
