' Keeps ListPanel and ScrollPanel scrolled to the same vertical position, sends ListPanel's
' horizontal scrolling to MainPanel, and runs the document button: opening the document manager,
' taking dropped files and refreshing the button's caption and tooltip. Scroll and wheel handlers
' copy the vertical value between the two panels and then pass the event to
' Scrollbalkenneu.Vertikalscrollen with both panels; the scroll handlers end with
' UpdateHorizontalScrollbar. The document actions depend on the MDI parent's ObjID and offer to
' save first when no record exists. Nested types hold the controls and bars of one time-bar row,
' and an enum lists drag modes.
Imports System.Math
Imports lorreVel
Imports lorreVel.DevTools
Imports lorreVel.modShared
Partial Public Class frmSgpClsSeldarioAblaufPlan
    Inherits System.Windows.Forms.Form

    Private Sub HandlePrimaryScroll(e As Object, g As ScrollEventArgs) Handles ListPanel.Scroll
        Dim y As Boolean = g.ScrollOrientation = ScrollOrientation.VerticalScroll
        If y Then
            Select Case g.Type
                ' Only arrow and page steps are mirrored here; thumb and end events reach the
                ' other panel only through Vertikalscrollen below.
                Case ScrollEventType.SmallDecrement, ScrollEventType.SmallIncrement, ScrollEventType.LargeDecrement, ScrollEventType.LargeIncrement
                    ScrollPanel.VerticalScroll.Value = ListPanel.VerticalScroll.Value
            End Select
            Scrollbalkenneu.Vertikalscrollen(g, ListPanel, ScrollPanel)

        Else
            ' Horizontal scrolling of the list moves MainPanel, not ScrollPanel.
            Scrollbalkenneu.Horizontalscrollen(g, ListPanel, MainPanel)
        End If
        ' Runs for both orientations, so the horizontal bar is refreshed after every scroll event.
        UpdateHorizontalScrollbar()
    End Sub
    ''' <summary>
    ''' Mirror of HandlePrimaryScroll, except that horizontal scrolling of ScrollPanel is not
    ''' forwarded; only the horizontal bar is refreshed.
    ''' </summary>
    Private Sub HandleSecondaryScroll(e As Object, g As ScrollEventArgs) Handles ScrollPanel.Scroll
        Dim y As Boolean = g.ScrollOrientation = ScrollOrientation.VerticalScroll
        If y Then
            Select Case g.Type
                Case ScrollEventType.SmallDecrement, ScrollEventType.SmallIncrement, ScrollEventType.LargeDecrement, ScrollEventType.LargeIncrement
                    ListPanel.VerticalScroll.Value = ScrollPanel.VerticalScroll.Value
            End Select
            Scrollbalkenneu.Vertikalscrollen(g, ListPanel, ScrollPanel)
        End If
        UpdateHorizontalScrollbar()
    End Sub
    ''' <summary>
    ''' Moves a fixed 21 pixels per wheel event whatever the size of Delta, starting from
    ''' ListPanel's value because the ScrollPanel value read first is overwritten. Example: value
    ''' 100 and Delta +120 give 79, Delta -120 gives 121; value 10 with Delta +120 gives -11,
    ''' clamped to 0.
    ''' </summary>
    Private Sub OnInPaneMouseWheel(e As Object, g As MouseEventArgs) Handles ScrollPanel.MouseWheel
        Try
            Dim o As Integer = 21
            Dim s As Integer = ScrollPanel.VerticalScroll.Value
            s = ListPanel.VerticalScroll.Value
            s -= Sign(g.Delta) * o
            s = Max(0, s)
            ' The upper limit here is ScrollPanel's maximum, while OnJhPaneMouseWheel uses
            ' ListPanel's.
            s = Min(s, ScrollPanel.VerticalScroll.Maximum)
            s = s
            ' ThumbPosition moves both panels; Update repaints them before the closing EndScroll
            ' event is sent with the same value.
            Dim ScrollArgs As New ScrollEventArgs(ScrollEventType.ThumbPosition, s)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgs, ListPanel, ScrollPanel)
            ListPanel.Update()
            ScrollPanel.Update()
            Dim ScrollArgs1 As New ScrollEventArgs(ScrollEventType.EndScroll, s)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgs1, ListPanel, ScrollPanel)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Same wheel step as OnInPaneMouseWheel, but read from and clamped to ListPanel.
    ''' </summary>
    Private Sub OnJhPaneMouseWheel(e As Object, g As MouseEventArgs) Handles ListPanel.MouseWheel
        Try
            Dim o As Integer = 21
            Dim s As Integer = ListPanel.VerticalScroll.Value
            s -= Sign(g.Delta) * o
            s = Max(0, s)
            s = Min(s, ListPanel.VerticalScroll.Maximum)
            s = s
            Dim ScrollArgs As New ScrollEventArgs(ScrollEventType.ThumbPosition, s)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgs, ListPanel, ScrollPanel)
            ListPanel.Update()
            ScrollPanel.Update()
            Dim ScrollArgs1 As New ScrollEventArgs(ScrollEventType.EndScroll, s)
            Scrollbalkenneu.Vertikalscrollen(ScrollArgs1, ListPanel, ScrollPanel)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Shows the message until it is answered with Ok; with an OkOnly box the loop ends after the
    ''' first confirmation.
    ''' </summary>
    Private Sub ShowOkMessageOnWork(e As Object, g As System.ComponentModel.DoWorkEventArgs)
        Dim x As Boolean = False
        Do Until x = True
            Dim y As Boolean = MsgBox(ResourceStrings.LookupString(138682), MsgBoxStyle.OkOnly) = MsgBoxResult.Ok
            If y = True Then
                x = True
            End If
        Loop
    End Sub
    Private Sub OnOpenDocuments(e As Object, g As EventArgs) Handles DocButton.Click
        Try
            ' An ObjID below 1 means the parent has no saved record yet; the user must agree to
            ' save, and No cancels opening the documents.
            Dim y As Boolean = CType(Me.MdiParent, frmSgpClsStart).ObjID < 1
            If y Then
                Dim x As MsgBoxResult = MsgBox(ResourceStrings.LookupString(61019), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299))
                If x = MsgBoxResult.No Then
                    Exit Sub
                End If
                CType(Me.MdiParent, frmSgpClsStart).Speichern()
            End If
            ' The document manager gets the table key, the parent's ObjID as its external number,
            ' the current edit level and a caption built around the name shown in SigeplanNameBox.
            Dim ndo As New frmDokuVerwaltung
            With ndo
                .Tabelle = ResourceStrings.LookupString(61237)
                .ExtNr = CType(Me.MdiParent, frmSgpClsStart).ObjID.ToString
                ndo.PrmSt = _editLevel
                .Aufruftext = ResourceStrings.LookupString(61223) & CType(Me.MdiParent, frmSgpClsStart).SigeplanNameBox.Text & ResourceStrings.LookupString(61212)
                ' The form fades while the modal dialog is open and is restored after it closes.
                FadeEffect.BeginFadeIn(Me, False)
                .ShowDialog()
                FadeEffect.BeginFadeOut(Me)
            End With
            ' Documents may have been added or removed in the dialog, so the caption and tooltip
            ' are reloaded.
            RefreshDocButton()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Exit Sub
        End Try

    End Sub
    Private Sub OnDragEnterFiles(e As Object, g As DragEventArgs) Handles DocButton.DragEnter

        If Not g.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        ' Only an ObjID of exactly 0 triggers the save prompt here; answering No returns without
        ' setting Effect, so the drop is refused.
        Dim y As Boolean = CType(Me.MdiParent, frmSgpClsStart).ObjID = 0
        If y Then
            Dim x As MsgBoxResult = MsgBox(ResourceStrings.LookupString(61209), MsgBoxStyle.YesNo, ResourceStrings.LookupString(15784))
            If x = MsgBoxResult.Yes Then
                CType(Me.MdiParent, frmSgpClsStart).Speichern()
            Else
                Exit Sub
            End If
        End If
        If g.Data.GetDataPresent(DataFormats.FileDrop) Then
            g.Effect = DragDropEffects.All
        Else
            Exit Sub
        End If
    End Sub
    Private Sub OnDropFiles(e As Object, g As DragEventArgs) Handles DocButton.DragDrop
        ' Each dropped path is opened on its own with the same table key and ObjID, and the button
        ' is refreshed after every file; empty paths are skipped.
        Dim x() As String = CType(g.Data.GetData(DataFormats.FileDrop), String())
        If x.Length > 0 Then
            For Each y As String In x
                If y.Length > 0 Then
                    DocumentTools.OpenDocumentForm(y, ResourceStrings.LookupString(61237), CType(Me.MdiParent, frmSgpClsStart).ObjID.ToString)
                    RefreshDocButton()
                End If
            Next
        Else
            Exit Sub
        End If

    End Sub
    Private Sub RefreshDocButton()
        ' getDokBtnText returns the button caption in element 0 and the tooltip text in element 1.
        Dim x As String() = getDokBtnText(AppGlobals.FDB, ResourceStrings.LookupString(61237), DirectCast(Me.MdiParent, frmSgpClsStart).ObjID)
        DocButton.Text = x(0)
        HelpToolTip.SetToolTip(DocButton, x(1))
    End Sub
#Region "KlasseZeitbalken"
    ''' <summary>
    ''' One time bar: its label, start left and width, a number, the date range as set and as
    ''' calculated, a colour and the row it belongs to.
    ''' </summary>
    Class clsBalken

        Public Zeitbalken As LabelMitBorderColor
        Public AnfangsLeft As Integer
        Public AnfangsWidth As Integer
        Public GewZeitNr As Integer
        Public ZeitraumVon As Date
        Public ZeitraumBis As Date
        Public GewFarbe As System.Drawing.Color
        Public ZeitraumVonBerechnet As Date
        Public ZeitraumBisBerechnet As Date
        ' Neue Klassenvariable für die Zeilennummer
        Public Zeilenr As Integer
    End Class
    ''' <summary>
    ''' One plan row: number label, trade combo box, delete/up/down buttons and the list of bars in
    ''' that row.
    ''' </summary>
    Class clsZeitbalkenZeile
        Public lblZeileNr As Label
        Public cboGewerk As ComboBox
        Public btnX As Button
        Public btnUp As Button
        Public btnDown As Button
        Public LiBalken As List(Of clsBalken)
        Public BalkenAnz As Integer
        Public BstGewID As Integer
        Public Sort As Integer
        Sub New()

        End Sub
        ''' <summary>
        ''' Builds the row's controls as copies of the template controls, and stores Nummer in the
        ''' Tag of the combo and all three buttons.
        ''' </summary>
        Sub New(lbl1 As Label, cboGew As ComboBox, einTip As ToolTip, del As Button, up As Button, down As Button, Nummer As Integer)
            Try
                lblZeileNr = New Label
                clsSigePlanTools.CopyLabel(lbl1, lblZeileNr)
                lblZeileNr.Visible = True
                cboGewerk = New ComboBox
                clsSigePlanTools.CopyComboBox(cboGew, cboGewerk, einTip)
                ' The height is saved before switching to Simple style and set again afterwards,
                ' so the combo keeps its copied height.
                Dim x As Integer = cboGewerk.Height
                cboGewerk.DropDownStyle = ComboBoxStyle.Simple
                cboGewerk.Height = x
                btnX = New Button
                clsSigePlanTools.CopyButton(del, btnX)
                btnUp = New Button
                clsSigePlanTools.CopyButton(up, btnUp)
                btnDown = New Button
                clsSigePlanTools.CopyButton(down, btnDown)
                LiBalken = New List(Of clsBalken)
                BalkenAnz = 0
                BstGewID = 0
                Sort = 0
                cboGewerk.Tag = Nummer
                btnUp.Tag = Nummer
                btnDown.Tag = Nummer
                btnX.Tag = Nummer
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                Exit Sub
            End Try
        End Sub
        ''' <summary>
        ''' Lays out the row left to right: label at (Links, oben), combo 8 px after the label, then
        ''' the delete, up and down buttons 1 px lower and touching each other, 2 px after the
        ''' combo. Example: Links 10 and label width 30 put the combo at 48.
        ''' </summary>
        Sub Positionfestlegen(Links As Integer, oben As Integer)
            lblZeileNr.Left = Links
            lblZeileNr.Top = oben
            cboGewerk.Top = oben
            cboGewerk.Left = lblZeileNr.Left + lblZeileNr.Width + 8
            oben = oben + 1
            btnX.Top = oben
            btnX.Left = cboGewerk.Left + cboGewerk.Width + 2
            btnUp.Top = oben
            btnUp.Left = btnX.Left + btnX.Width
            btnDown.Top = oben
            btnDown.Left = btnUp.Left + btnUp.Width
        End Sub
    End Class
#End Region
    Private Class ScrollOffsets
        Public StartOffset As Integer
        Public EndOffset As Integer
    End Class
    ''' <summary>
    ''' Without explicit values, BalkenVerschieben, AnfangsdatumVeraendern and BalkenSkalieren
    ''' become 3, 4 and 5; the last three members are aliases with those same values.
    ''' </summary>
    Private Enum DragMode2 As Integer
        Low = 0
        Mid = 1
        High = 2
        BalkenVerschieben
        AnfangsdatumVeraendern
        BalkenSkalieren
        Zeitverschiebung = BalkenVerschieben
        Anfangsverschiebung = AnfangsdatumVeraendern
        Zeitverbreiterung = BalkenSkalieren
    End Enum
End Class
