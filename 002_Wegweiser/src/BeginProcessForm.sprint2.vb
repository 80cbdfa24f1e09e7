' Members that the inspection window's callers (frmSigeDirektstart, frmUeber, HazardAssessmentActions) use
' and its own files do not define, written from those callers.

Partial Class BeginProcessForm

    ''' <summary>Name of the window or object the inspection window was opened for (callers pass their form's or the object's name).</summary>
    Public Hauptname As String = ""
    ''' <summary>Whether the window is meant to be seen; the overview opens it hidden and sets False.</summary>
    Public meShow As Boolean = True
    ''' <summary>Set when the window is embedded in the safety plan's direct start.</summary>
    Public bAusSige As Boolean = False

    ' The selection parts the direct start places and fills; btpf and the info box stay hidden until it shows them.
    Friend WithEvents btpf As New Panel With {.Visible = False}
    Friend WithEvents pnlBereiche As New Panel With {.AutoScroll = True}
    Friend WithEvents cbofSgpAuswahlVorbereitung As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents lblBereichHeader As New Label With {.AutoSize = True}
    Friend WithEvents objBO_s As New Label With {.Visible = False, .BorderStyle = BorderStyle.FixedSingle}

    Private Sub AddSelectionControls(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Controls.AddRange(New Control() {btpf, pnlBereiche, cbofSgpAuswahlVorbereitung, lblBereichHeader, objBO_s})
    End Sub

    ''' <summary>Fetches the pre-selection for the direct start: the window's tree for HauptNr, loaded anew.</summary>
    Public Sub FuerSigeDirektFuellen()
        bAusSige = True
        LoadTree()
    End Sub

    ''' <summary>Lists the inspection's persons (dicPers, ID and name) in pnlBereiche, one line each.</summary>
    Public Sub Personenlisteladen()
        pnlBereiche.Controls.Clear()
        Dim y As Integer = 0
        For Each jp As KeyValuePair(Of String, String) In dicPers
            Dim lbl As New Label With {.AutoSize = True, .Text = jp.Value, .Tag = jp.Key, .Location = New Point(0, y)}
            pnlBereiche.Controls.Add(lbl)
            y += lbl.Height
        Next
    End Sub

    ''' <summary>Colours every row of the grid after the areas and persons are loaded.</summary>
    Public Sub FlexFormen()
        For lngRowLoop As Integer = 1 To DataGrid.Rows.Count - 1
            ColorizeRow(lngRowLoop)
        Next
    End Sub

    ''' <summary>Closes the window through its own close button's path (save if changed, then close).</summary>
    Public Sub Schliessen()
        OnCloseClicked()
    End Sub

End Class
