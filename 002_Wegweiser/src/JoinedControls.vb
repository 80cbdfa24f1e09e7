''' <summary>
''' The row of controls that the handlers and loaders of frmArbeitsmittel and PsaForm name and that no
''' designer code creates: laid out plainly at the bottom of the window, which grows by the row.
''' </summary>
Friend NotInheritable Class JoinedControls

    ''' <summary>A read-only list, one full row selected at a time.</summary>
    Friend Shared Function Liste(ByVal name As String) As DataGridView
        Return New DataGridView With {.Name = name, .Size = New Size(720, 110), .AllowUserToAddRows = False, .ReadOnly = True,
                                      .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    End Function

    Friend Shared Function Knopf(ByVal name As String, Optional ByVal text As String = "") As Button
        Return New Button With {.Name = name, .Text = text, .AutoSize = True}
    End Function

    ''' <summary>Puts the controls in a row docked at the bottom; the row takes room below the designed layout instead of covering it.</summary>
    Friend Shared Function Zeile(ByVal frm As Form, ByVal ParamArray controls() As Control) As FlowLayoutPanel
        Dim panel As New FlowLayoutPanel With {.Name = "JoinedPanel", .Dock = DockStyle.Bottom, .AutoSize = True}
        panel.SuspendLayout()
        frm.SuspendLayout()
        panel.Controls.AddRange(controls)
        frm.Controls.Add(panel)
        panel.ResumeLayout(False)
        panel.PerformLayout()
        frm.ResumeLayout(False)
        frm.MaximumSize = New Size(frm.MaximumSize.Width, Math.Max(frm.MaximumSize.Height, frm.Height + panel.Height))
        frm.ClientSize = New Size(frm.ClientSize.Width, frm.ClientSize.Height + panel.Height)
        Return panel
    End Function

End Class
