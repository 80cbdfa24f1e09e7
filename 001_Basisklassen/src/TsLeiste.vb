' Builds a toolbar with a fixed size of 110×250 that is not docked and not auto-sized, drawn with
' the Professional renderer. Every item added to it gets dark blue text.
Imports System.Drawing

Public Class TsLeiste

    Public Sub New()
        MyBase.New()
        Try
            InitializeComponent()
            Me.ForeColor = Color.Black
            Me.Dock = System.Windows.Forms.DockStyle.None
            Me.AutoSize = False
            Me.RenderMode = ToolStripRenderMode.Professional
            Me.Size = New Size(110, 250)

            If System.Environment.OSVersion.Version.Major > 5 Then
                MyBase.RightToLeft = RightToLeft.No
            End If

        Catch ex As Exception
            Fehlermeldung(ex, "TsLeiste", "New")
        End Try
    End Sub

    Private Sub TsLeiste_ItemAdded(sender As Object, e As ToolStripItemEventArgs) Handles Me.ItemAdded
        ' Only the first item gets a top margin of 10; items added later keep their own margins.
        If Me.Items.Count = 1 Then
            e.Item.Margin = New System.Windows.Forms.Padding(e.Item.Margin.Left, 10, e.Item.Margin.Right, e.Item.Margin.Bottom)
        End If
        e.Item.ForeColor = System.Drawing.Color.DarkBlue
    End Sub
End Class
