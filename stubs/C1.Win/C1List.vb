' Stand-in for ComponentOne's list combo (namespace C1.Win.C1List), which can't be had here.
' A plain stand-in: a ComboBox that takes items by AddItem and offers the settings the windows' designer code sets.
Namespace C1.Win.C1List

    Public Enum DataModeEnum
        Normal = 0
        AddItem = 1
    End Enum

    Public Enum MatchEntryEnum
        None = 0
        Standard = 1
        Extended = 2
    End Enum

    Public Enum LineStyleEnum
        None = 0
        [Single] = 1
        Raised = 2
        Inset = 3
    End Enum

    Public Enum ComboStyleEnum
        DropdownCombo = 0
        SimpleCombo = 1
        DropdownList = 2
    End Enum

    ''' <summary>The row divider of the drop-down list.</summary>
    Public Class GridLines
        Public Property Style As LineStyleEnum = LineStyleEnum.None
        Public Property Color As Color = Color.DarkGray
    End Class

    ''' <summary>The look of one list row, as FetchRowStyle sets it.</summary>
    Public Class Style
        Public Property ForeColor As Color = SystemColors.WindowText
        Public Property BackColor As Color = SystemColors.Window
        Public Property Font As Font
    End Class

    Public Class FetchRowStyleEventArgs
        Inherits EventArgs
        Public Sub New(row As Integer, cellStyle As Style)
            Me.Row = row
            Me.CellStyle = cellStyle
        End Sub
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property CellStyle As Style
    End Class

    Public Delegate Sub FetchRowStyleEventHandler(sender As Object, e As FetchRowStyleEventArgs)

    ''' <summary>
    ''' A drop-down combo: AddItem adds an entry (columns split at AddItemSeparator, the first one is
    ''' shown), ClearItems empties it; SelectedText is the text of the chosen entry.
    ''' </summary>
    Public Class C1Combo
        Inherits System.Windows.Forms.ComboBox

        Public Event FetchRowStyle As FetchRowStyleEventHandler
        Public Event BeforeOpen As System.ComponentModel.CancelEventHandler
        Public Event RowChange As EventHandler
        ''' <summary>The list was opened (Open) or closed (Close).</summary>
        Public Event Open As EventHandler
        Public Event Close As EventHandler

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property DataMode As DataModeEnum = DataModeEnum.AddItem
        Public Property MatchEntry As MatchEntryEnum = MatchEntryEnum.Standard
        Public Property MatchEntryTimeout As Long = 2000
        Public Shadows Property MaxDropDownItems As Short = 8
        Public ReadOnly Property RowDivider As New GridLines
        Public Property RowSubDividerColor As Color = Color.DarkGray
        Public Property SuperBack As Boolean
        Public Property PropBag As String = ""
        Public Property MouseCursor As Cursor = Cursors.Default
        Public Property EditorForeColor As Color = SystemColors.WindowText
        Public Property EditorBackColor As Color = SystemColors.Window
        Public Property EditorFont As Font
        Public Property DeadAreaBackColor As Color = Color.Empty
        Public Property ComboStyle As ComboStyleEnum = ComboStyleEnum.DropdownCombo
        Public Property ColumnWidth As Integer
        Public Property ColumnHeaders As Boolean
        Public Property CharacterCasing As CharacterCasing = CharacterCasing.Normal
        Public Property Caption As String = ""
        Public Property AutoDropDown As Boolean
        Public Property AutoCompletion As Boolean
        Public Property AutoSelect As Boolean
        Public Property AllowSort As Boolean
        Public Property AllowColSelect As Boolean
        Public Property AllowColMove As Boolean
        Public Property AddItemSeparator As Char = ";"c
        Public Property LimitToList As Boolean
        Public Property FetchRowStyles As Boolean
        Public ReadOnly Property Images As New List(Of Image)

        ''' <summary>Adds one entry; its columns are split at AddItemSeparator and the first is shown.</summary>
        Public Sub AddItem(ByVal item As String)
            Dim shown As String = If(item, "")
            Dim i As Integer = shown.IndexOf(AddItemSeparator)
            If i >= 0 Then shown = shown.Substring(0, i)
            Me.Items.Add(shown)
        End Sub

        Public Sub ClearItems()
            Me.Items.Clear()
        End Sub

        ''' <summary>The text of one column of an entry; entries keep only their first column.</summary>
        Public Overloads Function GetItemText(ByVal row As Integer, ByVal col As Integer) As String
            If col <> 0 OrElse row < 0 OrElse row >= Me.Items.Count Then Return ""
            Return Me.Items(row).ToString
        End Function

        ''' <summary>The text of the chosen entry (the edit text while none is chosen).</summary>
        Public Shadows Property SelectedText As String
            Get
                If Me.SelectedIndex >= 0 Then Return Me.Items(Me.SelectedIndex).ToString
                Return Me.Text
            End Get
            Set(value As String)
                Me.Text = value
            End Set
        End Property

        Protected Overrides Sub OnDropDown(e As EventArgs)
            Dim be As New System.ComponentModel.CancelEventArgs
            RaiseEvent BeforeOpen(Me, be)
            If be.Cancel Then
                Me.DroppedDown = False
                Exit Sub
            End If
            MyBase.OnDropDown(e)
            RaiseEvent Open(Me, EventArgs.Empty)
            If FetchRowStyles Then
                For i As Integer = 0 To Me.Items.Count - 1
                    RaiseEvent FetchRowStyle(Me, New FetchRowStyleEventArgs(i, New Style))
                Next
            End If
        End Sub

        Protected Overrides Sub OnDropDownClosed(e As EventArgs)
            MyBase.OnDropDownClosed(e)
            RaiseEvent Close(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent RowChange(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace

' Stand-in for ComponentOne's list combo (namespace C1.Win.C1List): the initialisation bracket the
' windows' designer code opens and closes around the combo (BeginInit/EndInit).
Namespace C1.Win.C1List

    Partial Public Class C1Combo
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>The designer code starts setting the combo's properties; nothing waits for the end.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>The designer code has set the combo's properties.</summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
