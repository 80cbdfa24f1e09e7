Imports combit.ListLabel18
Imports System.Windows.Forms
Public Class frmDruckenGesamtkatalog

    Private m_flagFK As Boolean
    Private m_Cancelled As Boolean = False
    Private m_FormWindowState As FormWindowState
    Private m_FormHeight As Integer
    Private m_FormWidth As Integer
    Private m_FormTop As Integer
    Private m_FormLeft As Integer

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return m_Cancelled
        End Get
    End Property

    ''' <summary>
    ''' m_flagFK is set before InitializeComponent so both reports built by ErstelleBericht get it.
    ''' If either preview is cancelled, Cancelled becomes True and the caller should not show the
    ''' form.
    ''' </summary>
    Public Sub New(bFK As Boolean, FormWindowState As System.Windows.Forms.FormWindowState, FormHeight As Integer, FormWidth As Integer, FormTop As Integer, FormLeft As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        m_flagFK = bFK
        InitializeComponent()

        ' Fügen Sie die Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        If Not ErstelleBericht() Then
            m_Cancelled = True
        End If

        If My.Application.Attendant.Führungskräfte = True Then
            Me.Text = "SOLMEVIO Führungskräfte 01/2015 < < Gesamtkatalog > >"
        Else
            Me.Text = "SOLMEVIO Mitarbeiter 01/2015 < < Gesamtkatalog > >"
        End If

        m_FormWindowState = FormWindowState
        m_FormHeight = FormHeight
        m_FormWidth = FormWidth
        m_FormTop = FormTop
        m_FormLeft = FormLeft


    End Sub

    Public Function ErstelleBericht() As Boolean

        Dim rGesamtkatalogLL As New repGesamtkatalogLL(m_flagFK)
        Dim rGesamtkatalogLLLoesungen As New repGesamtkatalogLLLoesungen(m_flagFK)

        ' Bericht Beantwortete Fragen für eine Antwort erstellen
        If Not rGesamtkatalogLL.BerichtVorschau() Then ' Bericht ist cancelled -> redisplay
            rGesamtkatalogLL.LL.Dispose()
            Return False
        End If
        rGesamtkatalogLL.LL.Dispose()

        'Bericht Lösungen erstellen
        If Not rGesamtkatalogLLLoesungen.BerichtVorschau Then
            rGesamtkatalogLLLoesungen.LL.Dispose()
            Return False
        End If
        rGesamtkatalogLLLoesungen.LL.Dispose()

        'Berichte zusammenfügen
        Dim pf As New PreviewFile(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports & "\Gesamtkatalog" & ".ll", False)
        Dim pfLoesungen As New PreviewFile(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports & "\GesamtkatalogLoesungen" & ".ll", False)
        ' This appends the solution pages to the catalogue file, so Gesamtkatalog.ll alone holds
        ' the merged preview that is loaded below.
        pf.Append(pfLoesungen)

        ' Destroy old ListLabel and PreviewFile Objects, if there is one
        pf.Dispose()
        ' Both preview files are released before the control opens the merged file.
        pfLoesungen.Dispose()

        Me.ListLabelPreviewControl1.FileName = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & My.Settings.DataDirectoryReports & "\Gesamtkatalog.ll"

        Return True

    End Function

    Private Sub ListLabelPreviewControl1_ButtonPress(sender As Object, e As combit.ListLabel18.ListLabelPreviewControl.ButtonPressEventArgs) Handles ListLabelPreviewControl1.ButtonPress

        Dim buttons As Integer


        buttons = e.ButtonID
        Select Case buttons
            ' Exit Button
            Case 114
                Me.Close()

        End Select
    End Sub

    ''' <summary>
    ''' The saved placement is applied here, after CenterParent has positioned the form. A saved
    ''' Minimized state falls into the Else branch and returns as a normal window with the saved
    ''' bounds, while Maximized ignores them.
    ''' </summary>
    Private Sub frmDruckenGesamtkatalog_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' True Restore Operations
        If m_FormWindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Maximized
        Else
            ' 'Undo' Minimized State and set height, width, top and left for normal windows forms
            Me.Top = m_FormTop      'Spalte im Formular
            Me.Left = m_FormLeft    'Reihe im Formular
            Me.Width = m_FormWidth  'Breite des Formulars
            Me.Height = m_FormHeight 'Länge des Formulars
        End If


    End Sub
End Class
