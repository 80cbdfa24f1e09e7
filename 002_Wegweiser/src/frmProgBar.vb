' Provides a small WinForms progress window and a parameter class that carries its texts to the
' worker routines. The constructors fill an action label and a step/total label pair, and the
' window shows a wait cursor while open. reset and showMsg act on the instance held in
' DatabaseMaintenance.ProgressForm rather than on Me. They therefore change that shared window
' whichever instance they are called on.
Imports System.Windows.Forms
Imports lorreVel.clsJvErr

Public Class frmProgBar
#Region " Konstruktoren "
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ProgressBar.Value = 0

        lblAktion.Text = ""
        SlashLabel.Text = ""
        lblStp.Text = ""
        lblStps.Text = ""
    End Sub

    Public Sub New(Aktion As String, stp As String, stps As String)
        MyBase.New()
        Try
            InitializeComponent()

            ProgressBar.Value = 0

            lblAktion.Text = Aktion
            lblStp.Text = stp
            lblStps.Text = stps

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "Beim Ausführen der Prozedur aufgetreten!")
        End Try
    End Sub

    ''' <summary>
    ''' Also sets the bar Maximum. A negative max makes the setter throw, and jvErr reports it.
    ''' </summary>
    Public Sub New(Aktion As String, stp As String, stps As String, max As Integer)
        MyBase.New()
        Try
            InitializeComponent()

            ProgressBar.Value = 0

            lblAktion.Text = Aktion
            lblStp.Text = stp
            lblStps.Text = stps

            ProgressBar.Maximum = max
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "Beim Ausführen der Prozedur aufgetreten!")
        End Try
    End Sub

    ''' <summary>
    ''' This form shows only the action text: the step labels are blanked and the height shrinks to
    ''' 53 scaled by DatabaseUpdater.UiScale.
    ''' </summary>
    Public Sub New(Aktion As String)
        MyBase.New()
        InitializeComponent()

        ProgressBar.Value = 0

        lblAktion.Text = Aktion
        lblStp.Text = ""
        SlashLabel.Text = ""
        lblStps.Text = ""

        Me.Height = 53 * DatabaseUpdater.UiScale
    End Sub
#End Region

#Region "Event"

    Private Sub frmProgBar_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub frmProgBar_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Cursor = Cursors.Default
    End Sub


#End Region

#Region "public Procedures"
    Public Sub reset(stp As String, pbMaxValue As Integer)
        ' Starts a new phase: a new maximum, the bar back at zero and new step text, repainted at
        ' once, while only Me.Height acts on this instance.
        DatabaseMaintenance.ProgressForm.ProgressBar.Maximum = pbMaxValue
        DatabaseMaintenance.ProgressForm.ProgressBar.Value = 0
        DatabaseMaintenance.ProgressForm.lblStp.Text = stp
        DatabaseMaintenance.ProgressForm.Update()
        Me.Height = 53 * DatabaseUpdater.UiScale
    End Sub

    Public Sub showMsg(msgText As String)
        DatabaseMaintenance.ProgressForm.lblAktion.Text = msgText
        DatabaseMaintenance.ProgressForm.lblStp.Text = ""
        DatabaseMaintenance.ProgressForm.SlashLabel.Text = ""
        DatabaseMaintenance.ProgressForm.lblStps.Text = ""
        ' Filling the bar to its Maximum shows the phase as complete while the message is
        ' displayed.
        DatabaseMaintenance.ProgressForm.ProgressBar.Value = DatabaseMaintenance.ProgressForm.ProgressBar.Maximum
        DatabaseMaintenance.ProgressForm.Update()
    End Sub
#End Region

End Class

Public Class clsPbText
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The argument order is title, from, to, text, unlike the frmProgBar constructor, which takes
    ''' text, from, to.
    ''' </summary>
    Public Sub New(pbTitle As String, pbFrom As String, pbTo As String, pbText As String)
        txtTitle = pbTitle
        txtFrom = pbFrom
        txtTo = pbTo
        txtText = pbText
    End Sub

    Public Property txtTitle As String
    Public Property txtText As String
    Public Property txtFrom As String
    Public Property txtTo As String
End Class
