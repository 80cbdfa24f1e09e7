''' <summary>
''' Builds one combined List &amp; Label preview from three reports on an IAufgabenheft and shows it
''' in a preview control. Setting Aufgabenheft calls ErstelleBericht, which runs each report's
''' preview, appends the second and third preview files to the first, and points the control at the
''' first file. Cancelled exposes whether that build returned False. The constructor only stores the
''' caller's window state and bounds, and the Shown handler applies them.
''' </summary>
Public Class frmDruckenAufgabenheftLL3
    Private m_Aufgabenheft As IAufgabenheft
    Private m_Cancelled As Boolean = False

    Private m_FormWindowState As FormWindowState
    Private m_FormHeight As Integer
    Private m_FormWidth As Integer
    Private m_FormTop As Integer
    Private m_FormLeft As Integer

    Public Property Aufgabenheft() As IAufgabenheft
        Get
            Return m_Aufgabenheft
        End Get
        Set(value As IAufgabenheft)
            m_Aufgabenheft = value
            ' Cancelled becomes True only when ErstelleBericht returns False; the body shown
            ' returns True once it finishes.
            If ErstelleBericht() = False Then
                Me.m_Cancelled = True
            End If
        End Set
    End Property

    Public ReadOnly Property Cancelled As Boolean
        Get
            Return Me.m_Cancelled
        End Get
    End Property


    Public Function ErstelleBericht() As Boolean
        Dim lauf As repAufgabenheftFragenLL = New repAufgabenheftFragenLL(Me.m_Aufgabenheft)
        Dim mult As repAufgabenheftMultChoiceLL = New repAufgabenheftMultChoiceLL(Me.m_Aufgabenheft)
        Dim loes As repAufgabenheftLösungsmatrixLL = New repAufgabenheftLösungsmatrixLL(Me.m_Aufgabenheft)

        ' All three previews are run and their LL objects disposed before the PreviewFile objects
        ' below open the .ll files in the reports folder.
        lauf.BerichtVorschau()
        lauf.LL.Dispose()
        mult.BerichtVorschau()
        mult.LL.Dispose()
        loes.BerichtVorschau()
        loes.LL.Dispose()

        ' Each path is ApplicationData, then DataDirectoryReports, then a file name, joined by
        ' String.Concat with no separator added. The setting must therefore bring its own leading
        ' separator, while the file name supplies the trailing one.
        Dim pf1 As combit.ListLabel18.PreviewFile = New combit.ListLabel18.PreviewFile(String.Concat(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), My.Settings.DataDirectoryReports, "\AufgabenheftFragen.ll"), False)
        Dim pf2 As combit.ListLabel18.PreviewFile = New combit.ListLabel18.PreviewFile(String.Concat(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), My.Settings.DataDirectoryReports, "\AufgabenheftMultChoice.ll"), False)
        Dim pf3 As combit.ListLabel18.PreviewFile = New combit.ListLabel18.PreviewFile(String.Concat(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), My.Settings.DataDirectoryReports, "\AufgabenheftLoesungsmatrix.ll"), False)
        ' Appending pf2 and then pf3 places their pages after pf1's in that order. All three are
        ' disposed before the control opens the combined file.
        pf1.Append(pf2)
        pf1.Append(pf3)
        pf1.Dispose()
        pf2.Dispose()
        pf3.Dispose()
        ' The control opens AufgabenheftFragen.ll, which after the appends holds the pages of all
        ' three reports.
        Me.ListLabelPreviewControl1.FileName = String.Concat(Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), My.Settings.DataDirectoryReports, "\AufgabenheftFragen.ll")

        Return True
    End Function

    Public Sub New(FormWindowState As FormWindowState, FormHeight As Integer, FormWidth As Integer, FormTop As Integer, FormLeft As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If (My.Application.Attendant.Führungskräfte) Then
            Me.Text = "SOLMEVIO Führungskräfte 01/2015 < < Aufgabenheft > >"
        Else
            Me.Text = "SOLMEVIO Mitarbeiter 01/2015 < < Aufgabenheft > >"
        End If

        ' These values are only stored here; the Shown handler applies them after the form has
        ' been displayed.
        m_FormWindowState = FormWindowState
        m_FormHeight = FormHeight
        m_FormWidth = FormWidth
        m_FormTop = FormTop
        m_FormLeft = FormLeft
    End Sub

    Private Sub ListLabelPreviewControl1_ButtonPress(ByVal sender As System.Object, _
                                                     ByVal e As combit.ListLabel18.ListLabelPreviewControl.ButtonPressEventArgs) _
                                                     Handles ListLabelPreviewControl1.ButtonPress

        Dim lButtonID As Integer = e.ButtonID

        ' Only button ID 114 closes the form; any other ID falls through with no action.
        Select Case lButtonID
            Case 114
                Me.Close()
            Case Else
        End Select


    End Sub

    Private Sub frmDruckenAufgabenheftLL3_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' A maximized caller state maximizes this form and ignores the stored bounds. Any other
        ' state copies the stored top, left, width and height.
        If m_FormWindowState = Windows.Forms.FormWindowState.Maximized Then
            Me.WindowState = Windows.Forms.FormWindowState.Maximized
        Else
            Me.Top = m_FormTop
            Me.Left = m_FormLeft
            Me.Width = m_FormWidth
            Me.Height = m_FormHeight
        End If
    End Sub
End Class
