<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDruckenGesamtkatalog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDruckenGesamtkatalog))
        Me.ListLabelPreviewControl1 = New combit.ListLabel18.ListLabelPreviewControl(Me.components)
        Me.SuspendLayout()
        '
        'ListLabelPreviewControl1
        '
        Me.ListLabelPreviewControl1.AllowRbuttonUsage = True
        Me.ListLabelPreviewControl1.BackColor = System.Drawing.SystemColors.Control
        Me.ListLabelPreviewControl1.CurrentPage = 0
        Me.ListLabelPreviewControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListLabelPreviewControl1.ForceReadOnly = False
        Me.ListLabelPreviewControl1.Location = New System.Drawing.Point(0, 0)
        Me.ListLabelPreviewControl1.Name = "ListLabelPreviewControl1"
        Me.ListLabelPreviewControl1.Size = New System.Drawing.Size(1055, 714)
        Me.ListLabelPreviewControl1.SlideshowMode = False
        Me.ListLabelPreviewControl1.TabIndex = 1
        Me.ListLabelPreviewControl1.Text = "ListLabelPreviewControl1"
        Me.ListLabelPreviewControl1.ToolbarButtons.Exit = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.GotoFirst = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.GotoLast = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.GotoNext = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.GotoPrev = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.NextFile = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.PageRange = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.PreviousFile = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.PrintAllPages = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.PrintCurrentPage = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.PrintToFax = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.SaveAs = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.SearchNext = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.SearchOptions = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.SearchStart = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.SearchText = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.SendTo = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.SlideshowMode = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.ZoomCombo = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.ZoomReset = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.ZoomRevert = combit.ListLabel18.LlButtonState.Visible
        Me.ListLabelPreviewControl1.ToolbarButtons.ZoomTimes2 = combit.ListLabel18.LlButtonState.Visible
        '
        'frmDruckenGesamtkatalog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1055, 714)
        Me.Controls.Add(Me.ListLabelPreviewControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDruckenGesamtkatalog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDruckenGesamtkatalog"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListLabelPreviewControl1 As combit.ListLabel18.ListLabelPreviewControl

End Class
