''' <summary>
''' One row of the alternative plan's schedule: its heading (trade choice), number, buttons,
''' option panels, bars and record id.
''' </summary>
Partial Public Class ActivityRow
    Public headerLabel As ComboBox
    Public numberLabel As Label
    Public deleteButton As Button
    Public upButton As Button
    Public downButton As Button
    Public moveUpButton As Button
    Public moveDownButton As Button
    Public goalsButton As Button
    Public optionPanel1 As Label
    Public optionPanel2 As Label
    Public ceabarbeitz As CheckBox
    Public checeabarbeitbei As CheckBox
    Public entries As New List(Of GanttBar)
    Public rowId As String = ""
End Class
