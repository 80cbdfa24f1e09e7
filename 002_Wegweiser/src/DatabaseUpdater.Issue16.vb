''' <summary>
''' Settings and helpers of DatabaseUpdater that the windows of the overview, site, user,
''' document, accident, notice and appointment group use and nothing defined; other names of the
''' same things in those windows are pointed at these.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>Changed settings of the program parts need a restart of the program.</summary>
    Public RestartRequired As Boolean

    ''' <summary>Milliseconds the overview waits after a key in its search before it searches.</summary>
    Public ActionInterval As Integer = 500

    ''' <summary>
    ''' An entry typed into combo that is none of its items is replaced by text (the combo's
    ''' default).
    ''' </summary>
    Public Sub ReplaceUnknownEntry(ByVal combo As ComboBox, ByVal text As String)
        If combo.FindStringExact(combo.Text) < 0 Then combo.Text = text
    End Sub

    Partial Public Class ControlHighlighter

        ''' <summary>
        ''' One grid gets the focus colours of InitializeControlHandlers: no row looks selected
        ''' until the grid is entered.
        ''' </summary>
        Public Shared Sub InitializeGrid(ByVal grid As DataGridView)
            grid.ClearSelection()
            AddHandler grid.Enter, AddressOf HandleGridEnter
            AddHandler grid.Leave, AddressOf HandleGridLeave
        End Sub

    End Class

End Module
