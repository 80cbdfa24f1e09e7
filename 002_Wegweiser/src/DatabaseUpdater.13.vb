Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1List
Imports System.Math
Imports lorreVel


Partial Module DatabaseUpdater

    Partial Public Class ControlHighlighter

        ''' <summary>
        ''' Walks a form's controls and wires focus colours. Calling it again on the same controls
        ''' attaches every handler a second time.
        ''' </summary>
        Overloads Shared Sub InitializeControlHandlers(ByVal controls As Control.ControlCollection, Optional ByVal selectGrid As Boolean = True)

            For Each Ctl As Control In controls
                Select Case True
                    ' Only these container types are descended into; controls inside any other
                    ' container are left unwired.
                    Case TypeOf Ctl Is Panel, TypeOf Ctl Is TabControl, TypeOf Ctl Is TabPage, TypeOf Ctl Is GroupBox
                        InitializeControlHandlers(Ctl.Controls, selectGrid)
                    Case Else
                        If TypeOf Ctl Is DataGridView Then
                            ' Start with no selected row, so nothing looks highlighted before the
                            ' grid is entered.
                            DirectCast(Ctl, DataGridView).ClearSelection()
                            AddHandler Ctl.Enter, AddressOf HandleGridEnter
                            AddHandler Ctl.Leave, AddressOf HandleGridLeave
                        ElseIf TypeOf Ctl Is C1FlexGrid Then

                            ' True gives the grid focus; False only moves the row selection to row
                            ' 0.
                            If selectGrid Then
                                CType(Ctl, C1FlexGrid).Select()
                            Else
                                CType(Ctl, C1FlexGrid).RowSel = 0
                            End If
                            AddHandler Ctl.Enter, AddressOf HandleGridEnter
                            AddHandler Ctl.Leave, AddressOf HandleGridLeave
                        ElseIf TypeOf Ctl Is ListBox Then
                            ' Without DrawMode you can only change fore and backcolor but no font.
                            CType(Ctl, ListBox).DrawMode = DrawMode.OwnerDrawFixed

                            ' Create the handler.
                            AddHandler CType(Ctl, ListBox).DrawItem, AddressOf DrawListItem

                            ' Add the event handler.
                            AddHandler CType(Ctl, ListBox).SelectedIndexChanged, AddressOf RefreshListOnSelectionChange

                            AddHandler CType(Ctl, ListBox).Enter, AddressOf HandleGridEnter
                            AddHandler CType(Ctl, ListBox).Leave, AddressOf HandleGridLeave

                        End If
                End Select
            Next

        End Sub

        Protected Shared Sub HandleGridEnter(ByVal sender As Object, ByVal e As EventArgs)
            Select Case True
                Case TypeOf sender Is DataGridView
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionForeColor = Color.White
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionBackColor = dgvColHlgt
                Case TypeOf sender Is C1FlexGrid
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.ForeColor = Color.White
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.BackColor = dgvColHlgt
                Case TypeOf sender Is ListBox
                    ' List boxes keep no selection colour of their own; repainting makes
                    ' DrawListItem check Focused again and switch between the strong and the muted
                    ' colour.
                    DirectCast(sender, ListBox).Invalidate()
            End Select
        End Sub
        Protected Shared Sub HandleGridLeave(ByVal sender As Object, ByVal e As EventArgs)
            Select Case True
                Case TypeOf sender Is DataGridView
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionForeColor = Color.Black
                    DirectCast(sender, DataGridView).DefaultCellStyle.SelectionBackColor = dgvCol2ndHlgt
                Case TypeOf sender Is C1FlexGrid
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.ForeColor = Color.Black
                    DirectCast(sender, C1FlexGrid).Styles.Highlight.BackColor = dgvCol2ndHlgt
                Case TypeOf sender Is ListBox
                    DirectCast(sender, ListBox).Invalidate()
            End Select
        End Sub

        Protected Shared Sub DrawListItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
            Dim gr As Graphics = e.Graphics
            Dim MyRow As Integer = e.Index

            ' Unselected rows keep the list's own fore colour and font.
            Dim textColor As Color = CType(sender, ListBox).ForeColor
            Dim itemFont As Font = CType(sender, ListBox).Font
            CType(sender, ListBox).SuspendLayout()


            ' An empty list can still raise DrawItem with Index -1, so this return keeps
            ' Items.Item(-1) from being read below.
            If CType(sender, ListBox).Items.Count = 0 Then
                Exit Sub
            End If

            Try
                ' CHECK IF CURRENT LINE IS SELECTED LINE
                ' SETS BACKCOLOR TO HIGHLIGHT COLOR BUT APPLIES ALSO TO OTHER UNFOCUSED LISTBOX
                For Each MyItem As Object In CType(sender, ListBox).SelectedIndices
                    ' SelectedIndices holds every selected row in a multi-select list, so any
                    ' selected row gets the highlight, not just the current one.
                    If MyRow = CInt(MyItem) Then
                        ' CLEAR Background of current row
                        e.DrawBackground()

                        ' HANDLE BACKCOLOR EFFECT ----------------------------
                        If CType(sender, ListBox).Focused Then
                            gr.FillRectangle(New SolidBrush(dgvColHlgt), e.Bounds)
                            textColor = Color.White
                        Else
                            gr.FillRectangle(New SolidBrush(dgvCol2ndHlgt), e.Bounds)
                            textColor = Color.Black

                        End If
                    End If

                Next

                ' HANDLE SELECTED LINE FOCUS EFFECT -------------------------
                Dim itemText As String = CType(sender, ListBox).Items.Item(MyRow).ToString
                gr.DrawString(itemText, itemFont, New SolidBrush(textColor), e.Bounds.X, e.Bounds.Y)
            Catch ex As Exception
                Debug.Print("Error in dw colors:" & MyRow & ":" & CType(sender, ListBox).Items.Item(MyRow).ToString)
                clsJvErr.jvErr(ex, True, , , False, "dHighlightListBoxInFocus")
            End Try

            CType(sender, ListBox).ResumeLayout()

        End Sub
        Protected Shared Sub RefreshListOnSelectionChange(ByVal sender As Object, ByVal e As EventArgs)
            ' Repaint the whole list so the previously selected row also loses its highlight, not
            ' only the new row.
            DirectCast(sender, ListBox).Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' Values are set explicitly, so reordering members does not change their numbers.
    ''' </summary>
    Public Enum Zustand
        Initial = 0
        Loaded = 1
        Edited = 2
        Closed = 3
    End Enum

    Public Enum HighlightKind
        Option1 = 0
        Option2 = 1
        Option3 = 2
        Option4 = 3
    End Enum
    Public Enum SelectionKind
        Mode1 = 0
        Mode2 = 1
        Mode3 = 2
        Mode4 = 3
    End Enum

    Public Enum GridColumnKind
        Column0 = 0
        Column1 = 1
        Column2 = 2
        Column3 = 3
        Column4 = 4
        Column5 = 5
        Column6 = 6
        Column7 = 7
        Column8 = 8
    End Enum
End Module
