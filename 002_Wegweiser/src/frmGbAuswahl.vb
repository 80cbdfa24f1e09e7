Imports lorreVel

''' <summary>
''' Details of frmGbAuswahl Class
''' </summary>
Public Class frmGbAuswahl

    ''' <summary>
    ''' Algemeine Variable für Grösse und Farbe von der Backgroundpicture 
    ''' </summary>
    Dim _lngHeigth As Short
    ''' <summary>
    ''' Algemeine Variable für Grösse und Farbe von der Backgroundpicture 
    ''' </summary>
    Dim _lngWidth As Short
    ''' <summary>
    ''' Algemeine Variable für Grösse und Farbe von der Backgroundpicture 
    ''' </summary>
    Dim _byFarbe As Byte

    ''' <summary>
    ''' Sets the size and color of the background picture
    ''' </summary>
    Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _lngHeigth = 40
        ' Read after InitializeComponent so the designer size counts; the Double quotient is
        ' rounded into a Short, e.g. a width of 430 gives 143.
        _lngWidth = (Me.Width / 3)
        _byFarbe = 0
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        sbBckCol(Me, e, _lngHeigth, _lngWidth, _byFarbe)
    End Sub


    ''' <summary>
    ''' If Form opens -> Title will be set
    ''' </summary>
    Private Sub frmGbAuswahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Gefährdung Auswahl"
        Me.btnSeldario.Focus()
    End Sub

    ''' <summary>
    ''' If baustelle button was pushed -> Saves selection -> Close form
    ''' </summary>
    Private Sub btnSeldario_Click(sender As Object, e As EventArgs) Handles btnSeldario.Click
        ' Ignore is the plain result; OK is returned only when the box is ticked, so the caller
        ' can tell a one-time pick from a lasting one.
        Me.DialogResult = Windows.Forms.DialogResult.Ignore
        ' 1 means Baustelle and 2 Dienststelle; the value is saved whether or not the box is
        ' ticked.
        My.Settings.showGbAuswahl = 1
        My.Settings.Save()

        If chkDontShowGbSelect.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' if dienststelle button was pushed -> Saves selection -> Close form
    ''' </summary>
    Private Sub btnDienst_Click(sender As Object, e As EventArgs) Handles btnDienst.Click
        Me.DialogResult = Windows.Forms.DialogResult.Ignore
        My.Settings.showGbAuswahl = 2
        My.Settings.Save()

        If chkDontShowGbSelect.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

        Me.Close()
    End Sub


    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves the stored selection unchanged.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' If F1 was pushed -> Icons to Helpfile and connects directly to chapter
    ''' </summary>
    Private Sub picF1_Click(sender As Object, e As EventArgs) Handles picF1.Click
        Hilfe.pdfNamedDest(Me.Name, "")
    End Sub

    ''' <summary>
    ''' If F1 key was pushed -> Shows Helpfile and connects directly to chapter
    ''' </summary>
    Private Sub frmGbAuswahl_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        ' KeyPreview is on, so F1 arrives here even while a button has focus.
        If e.KeyCode = Keys.F1 Then
            Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

End Class
