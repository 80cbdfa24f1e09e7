Imports System.Net.NetworkInformation

' Values of DatabaseUpdater that the main window's pieces read and no piece declares (frmMain.NodeInsertion, .ProcessTreeAction, .Entries).
Partial Module DatabaseUpdater
    ''' <summary>The organisation number one above the last one a node may be copied under (frmMain.NodeInsertion CheckNodeLimit).</summary>
    Public MaxOrgNr As Integer
    ''' <summary>The chapter index one above the chapter whose entries may not be copied (frmMain.ProcessTreeAction).</summary>
    Public MaxChapterIndex As Integer
    ''' <summary>While set, opening a data file is refused before its version is compared (frmMain.Entries).</summary>
    Public IsOpenBlocked As Boolean
End Module

''' <summary>
''' Members of DatabaseUpdater that the employee, qualification, training and
''' instruction windows call and no piece defines; the windows' other names for them point here.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' The text of a list field must be empty or one of its entries (the entry is then selected),
    ''' because the record stores the entry's id. Otherwise the user gets the given message (or the
    ''' field's prompt from its Tag), the field gets the focus and the result is False.
    ''' </summary>
    Public Function IsComboSelectionValid(ByVal cbo As ComboBox, Optional ByVal meldung As String = "") As Boolean
        If cbo.Text = "" Then Return True
        If cbo.SelectedIndex >= 0 AndAlso cbo.GetItemText(cbo.SelectedItem) = cbo.Text Then Return True
        Dim idx As Integer = cbo.FindStringExact(cbo.Text)
        If idx >= 0 Then
            cbo.SelectedIndex = idx
            Return True
        End If
        If meldung = "" AndAlso cbo.Tag IsNot Nothing Then meldung = cbo.Tag.ToString.TrimStart("†"c)
        MsgBox(meldung, MsgBoxStyle.Information)
        cbo.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Splits the category part of a "name,category" grid cell: the category itself is returned,
    ''' a bracketed addition after it (e.g. " (2)") goes to zusatz, which the callers append to the
    ''' name. A part without a bracket is returned whole and zusatz stays empty.
    ''' </summary>
    Public Function SplitString(ByVal teil As String, ByRef zusatz As String) As String
        zusatz = ""
        If teil Is Nothing Then Return ""
        Dim pos As Integer = teil.IndexOf("("c)
        If pos < 0 Then Return teil.Trim
        zusatz = " " & teil.Substring(pos).Trim
        Return teil.Substring(0, pos).Trim
    End Function

    ''' <summary>
    ''' Opens the program's window of that class name (modeless). A name the program has no window
    ''' for opens nothing.
    ''' </summary>
    Public Sub StartForm(ByVal formName As String)
        Dim t As Type = GetType(DatabaseUpdater).Assembly.GetType("Wegweiser." & formName, False, True)
        If t Is Nothing OrElse Not GetType(Form).IsAssignableFrom(t) Then Exit Sub
        Dim frm As Form = CType(Activator.CreateInstance(t), Form)
        frm.Show()
    End Sub

End Module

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

''' <summary>
''' Names of DatabaseUpdater that the AMS, setup and debug windows read.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' The AMS edition in use, 2015 or 2022: frmSqlServerAuswahl sets it from the company database
    ''' (2015 when it still holds the old AMS data), AmsConstructionForm switches between them.
    ''' </summary>
    Public AmsVersion As Integer = 2022

    ''' <summary>
    ''' Opens a file given relative to the program folder (the AMS films of frmAMS) with the program
    ''' registered for it.
    ''' </summary>
    Public Sub sbStartFile(ByVal relativePath As String)
        Dim fullPath As String = IO.Path.Combine(Application.StartupPath, relativePath)
        If Not IO.File.Exists(fullPath) Then
            MsgBox("Die Datei " & fullPath & " wurde nicht gefunden.", MsgBoxStyle.Information)
            Exit Sub
        End If
        lorreVel.Hilfe.OpenDocument(fullPath)
    End Sub

    ''' <summary>The operating system is a 64-bit one.</summary>
    Public Function IsWin64Bit() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function

    ''' <summary>A network connection is there (frmWwDebug's status check).</summary>
    Public Function CheckInternet() As Boolean
        Try
            Return NetworkInterface.GetIsNetworkAvailable()
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module

''' <summary>
''' Members of DatabaseUpdater that the work equipment, PPE and hazardous substance windows call and
''' that exist nowhere: the one-close flag of the selection dialog, the interval input check, the
''' film-icon switch and applying the chosen font to a window's controls.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' Closing a record window shows the selection dialog (ShowSelectionDialog) only while this is
    ''' True; a window that finds it False sets it and skips the dialog once.
    ''' </summary>
    Public ReturnToSelection As Boolean

    ''' <summary>Whether the windows show their camera icon that plays the help film.</summary>
    Public show4WegweiserFilm As Boolean

    ''' <summary>
    ''' Checks an inspection interval as typed: empty or a whole number of at least 0 passes. Otherwise
    ''' message tells why and the result is False; the caller shows it and keeps the focus there.
    ''' </summary>
    Public Function CheckInput(ByVal text As String, ByRef message As String) As Boolean
        Dim value As Integer
        If text Is Nothing OrElse text.Trim() = "" Then Return True
        If Integer.TryParse(text.Trim(), value) AndAlso value >= 0 Then Return True
        message = "Das Intervall ist eine ganze Zahl (Tage, Monate, Jahre)!"
        Return False
    End Function

    Partial Public Class ControlHighlighter

        ''' <summary>
        ''' Gives every control of the collection, and the controls inside it, the program's standard
        ''' font (lorreVel.modShared.gFntStd), as after the user picked another one.
        ''' </summary>
        Shared Sub ApplyFont(ByVal controls As Control.ControlCollection)
            For Each ctl As Control In controls
                ctl.Font = lorreVel.modShared.gFntStd
                If ctl.HasChildren Then ApplyFont(ctl.Controls)
            Next
        End Sub

    End Class

End Module

''' <summary>
''' Members of DatabaseUpdater that the SiGePlan alternative/direct windows, the module editors and
''' the inspection windows call and that exist nowhere.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' The caption of the program's message boxes, as the other windows pass it
    ''' (ResourceStrings.LookupString(29299)); gJV and strWegweiser are its other names.
    ''' </summary>
    Public ReadOnly Property gCaption As String
        Get
            Return ResourceStrings.LookupString(29299)
        End Get
    End Property

    ''' <summary>Other name of gCaption (frmSigeDirFeldwert).</summary>
    Public ReadOnly Property gJV As String
        Get
            Return gCaption
        End Get
    End Property

    ''' <summary>Other name of gCaption (frmSigeDirektstart).</summary>
    Public ReadOnly Property strWegweiser As String
        Get
            Return gCaption
        End Get
    End Property

End Module
