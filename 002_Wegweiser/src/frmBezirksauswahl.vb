' District selection dialog. On load it fills a combo box with the bez_bezirk column of
' tbl_bezirke; the select button stores the combo's selected index in the public field bezirk and
' closes. Callers read bezirk after the form closes; cancel leaves it at -1. Every close saves the
' form's location to the settings.
Imports lorreVel
Imports lorreVel.modShared
Public Class frmBezirksauswahl

    ''' <summary>
    ''' Zero-based combo position, not bez_nr. It maps to a district only through the row order of
    ''' the query in the load handler.
    ''' </summary>
    Public bezirk As Integer = -1 ' mit wie vielter Bezirk im Combo ausgewählt wurde

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        sbBckCol(Me, e, 40, 120, 0)
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        bezirk = cboBezirk.SelectedIndex
        Me.Close()
    End Sub

    Private Sub frmBezirksauswahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intHeigth As Short
        Dim intWidth As Short
        Dim imgPiq As System.Drawing.Image = My.Resources.piq
        ' Thumbnail at half size, e.g. a 200x120 image gives 100x60.
        intWidth = CShort(imgPiq.Width / 2)
        intHeigth = CShort(imgPiq.Height / 2)

        If ModGlobal.pfcCenterFrm(Me, "") = False Then Me.CenterToParent()
        If DatabaseUpdater.DebugMode Then DatabaseUpdater.IncrementEntryCount(Me.Name)
        Me.Icon = My.Resources.pkr
        Panel2.BackgroundImage = imgPiq.GetThumbnailImage(intWidth, intHeigth, Nothing, System.IntPtr.Zero)
        ' GetThumbnailImage returns a separate image, so the source can be released here.
        imgPiq.Dispose()

        Dim bz As New DBDaten(AppGlobals.FDB)
        bz.HoleDaten("SELECT bez_nr, bez_bezirk FROM tbl_bezirke", True, False)
        For Each News As DataRow In bz.Tabelle.Rows
            ' Only the name is added, so the position in the combo is the only link back to the
            ' row.
            cboBezirk.Items.Add(News("bez_bezirk"))
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmBezirksauswahl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F1 Then
            Call Hilfe.pdfNamedDest(Me.Name, "")
        End If
    End Sub

    Private Sub frmBezirksauswahl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on both select and cancel, so the last position is always remembered.
        My.Settings.frmBezirksAuswahl = Me.Location
        My.Settings.Save()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmBezirksauswahl_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        cboBezirk.Focus() ' Fokus auf Combobox Bezirke setzen
    End Sub
End Class
