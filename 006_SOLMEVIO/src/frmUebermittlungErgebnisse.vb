''' <summary>
''' Shows a form that looks up an exam booklet by its number and either loads a result-transmission
''' web page for it in the embedded browser or copies that page's address to the clipboard. Both
''' buttons follow the same order. They lock the form, blank the browser, validate the typed number,
''' then call LiesAufgabenheftAusDB, which fills the booklet fields that the URL is built from. The
''' Navigated handler unlocks the form after the real page arrives. The Shown handler restores the
''' window placement passed to the constructor.
''' </summary>
Public Class frmUebermittlungErgebnisse

    ' wenn true, dann Version der freien Klausuren, wenn false, dann Version der SOLMEVIO-Klausuren
    Dim m_flagFK As Boolean

    Dim m_HeftTyp As String
    Dim m_HeftNr As Integer
    Dim m_HeftGUID As String
    Dim m_PruefungsDatum As String
    Dim m_PruefungsOrt As String
    Dim m_Pruefer As String
    Dim m_FragenSerialisiert As String

    Dim m_FormWindowState As System.Windows.Forms.FormWindowState
    Dim m_FormHeight As Integer
    Dim m_FormWidth As Integer
    Dim m_FormTop As Integer
    Dim m_FormLeft As Integer
    ''' <summary>
    ''' Set to True in the constructor and cleared by the first link copy, so the clipboard is
    ''' emptied only once per form instance.
    ''' </summary>
    Dim m_bErsterLink As Boolean

    Public Sub New(ByVal bFK As Boolean, ByVal FormWindowState As System.Windows.Forms.FormWindowState, ByVal FormHeight As Integer, ByVal FormWidth As Integer, ByVal FormTop As Integer, ByVal FormLeft As Integer)
        InitializeComponent()
        m_flagFK = bFK
        m_FormWindowState = FormWindowState
        m_FormHeight = FormHeight
        m_FormWidth = FormWidth
        m_FormTop = FormTop
        m_FormLeft = FormLeft
        m_bErsterLink = True
    End Sub

    Private Sub btnUebermitteln_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUebermitteln.Click
        Try
            ' Cursor auf Sanduhr versetzen
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            lblError.Visible = True

            ' Blanking first removes any previously loaded page; wbBrowser_Navigated ignores
            ' about:blank, so the form stays locked until the new page arrives. DoEvents lets the
            ' wait message paint before the database call.
            wbBrowser.Navigate("about:blank")
            lblError.Text = "Bitte warten, das Formular wird geladen."
            System.Windows.Forms.Application.DoEvents()

            ' nach gültigem Heftnummerwert
            Dim bError As Boolean = False
            Try
                ' Implicit String-to-Integer conversion throws for text such as "abc", which sets
                ' bError; m_HeftNr then keeps its earlier value.
                m_HeftNr = txtPruefungNr.Text
            Catch ex As Exception
                lblError.Text = "Dies ist keine gültige Aufgabenheft-Nummer." & vbCrLf & "Bitte prüfen Sie ihre Eingabe."
                bError = True
            End Try
            ' Catches numbers that convert but are not positive, for example "0" or "-3".
            If m_HeftNr <= 0 Then
                lblError.Text = "Dies ist keine gültige Aufgabenheft-Nummer." & vbCrLf & "Bitte prüfen Sie ihre Eingabe."
                bError = True
            End If
            If bError = True Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If

            Dim iRetValue As Integer = LiesAufgabenheftAusDB()
            ' The form is left disabled here; wbBrowser_Navigated re-enables it once the target
            ' URL has loaded. On -1, LiesAufgabenheftAusDB has already written the error text.
            If iRetValue = 0 Then
                ' open link
                Dim strLink As String = My.Settings.strURLErgebnisUebermittlung & "?ahnr=" & System.Web.HttpUtility.UrlPathEncode(m_HeftNr.ToString) & _
                "&ahguid=" & System.Web.HttpUtility.UrlPathEncode(m_HeftGUID) & _
                "&ahtyp=" & System.Web.HttpUtility.UrlPathEncode(m_HeftTyp) & _
                "&port=" & Replace(System.Web.HttpUtility.UrlEncode(m_PruefungsOrt), "#", "%23") & _
                "&pdat=" & System.Web.HttpUtility.UrlPathEncode(m_PruefungsDatum) & _
                "&ppruefer=" & System.Web.HttpUtility.UrlEncode(m_Pruefer) & _
                "&fragen=" & System.Web.HttpUtility.UrlEncode(m_FragenSerialisiert)
                ' UrlEncode escapes the place, examiner and question values as query values, and
                ' '#' is additionally rewritten to %23 so it cannot start a fragment.
                wbBrowser.Navigate(strLink)
            Else
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End If

        Catch ex As Exception
            ' Also reached when LiesAufgabenheftAusDB throws, because that function has no Catch
            ' of its own.
            lblError.Text = "Es ist ein Fehler beim Laden des Aufgabenheftes aufgetreten. Bitte versuchen Sie es erneut."
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
        End Try

    End Sub

    Private Sub bntLinkWeitergeben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntLinkWeitergeben.Click
        Try
            ' Cursor auf Sanduhr versetzen
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            lblError.Visible = True
            If m_bErsterLink Then
                ' Clearing only on the first copy lets later copies in the same session append to
                ' what this form has already put on the clipboard.
                Clipboard.Clear()
                m_bErsterLink = False
            End If

            wbBrowser.Navigate("about:blank")
            ' Unlike the transmit button, no page load follows, so the form is unlocked explicitly
            ' further down rather than by wbBrowser_Navigated.
            lblError.Text = ""
            System.Windows.Forms.Application.DoEvents()

            ' nach gültigem Heftnummerwert
            Dim bError As Boolean = False
            Try
                m_HeftNr = txtPruefungNr.Text
            Catch ex As Exception
                lblError.Text = "Dies ist keine gültige Aufgabenheft-Nummer." & vbCrLf & "Bitte prüfen Sie ihre Eingabe."
                bError = True
            End Try
            If m_HeftNr <= 0 Then
                lblError.Text = "Dies ist keine gültige Aufgabenheft-Nummer." & vbCrLf & "Bitte prüfen Sie ihre Eingabe."
                bError = True
            End If
            If bError = True Then
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Exit Sub
            End If

            Dim iRetValue As Integer = LiesAufgabenheftAusDB()
            If iRetValue = 0 Then
                ' open link
                Dim strLink As String = My.Settings.strURLErgebnisUebermittlung & "?ahnr=" & System.Web.HttpUtility.UrlPathEncode(m_HeftNr.ToString) & _
                "&ahguid=" & System.Web.HttpUtility.UrlPathEncode(m_HeftGUID) & _
                "&ahtyp=" & System.Web.HttpUtility.UrlPathEncode(m_HeftTyp) & _
                "&port=" & Replace(System.Web.HttpUtility.UrlPathEncode(m_PruefungsOrt), "#", "%23") & _
                "&pdat=" & System.Web.HttpUtility.UrlPathEncode(m_PruefungsDatum) & _
                "&ppruefer=" & System.Web.HttpUtility.UrlPathEncode(m_Pruefer) & _
                "&fragen=" & System.Web.HttpUtility.UrlPathEncode(m_FragenSerialisiert)

                ' Appends with a line break so several booklet links can be collected. For
                ' example, copying booklets 5 and 7 yields two lines, one per link.
                If System.Windows.Forms.Clipboard.ContainsText Then
                    System.Windows.Forms.Clipboard.SetText(System.Windows.Forms.Clipboard.GetText & vbCrLf & strLink)
                Else
                    System.Windows.Forms.Clipboard.SetText(strLink)
                End If
                MsgBox("Der Link zur Übermittlung von Aufgabenheft Nr. " & m_HeftNr & " wurde in die Zwischenablage kopiert.")
                lblError.Text = ""
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            lblError.Text = "Es ist ein Fehler beim Laden des Aufgabenheftes aufgetreten. Bitte versuchen Sie es erneut."
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when a row exists for m_HeftNr and -1 otherwise. It sets the booklet fields from
    ''' the row and sets lblError on a miss. Database exceptions propagate to the caller.
    ''' </summary>
    Public Function LiesAufgabenheftAusDB() As Integer
        Dim strSQL As String
        Dim myConn As System.Data.OleDb.OleDbConnection
        Dim myCmd As System.Data.OleDb.OleDbCommand
        Dim myDr As System.Data.OleDb.OleDbDataReader = Nothing

        ' Heft aus der DB laden
        Dim strConnString As String = My.Settings.connStrSCCUSR & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        myConn = New System.Data.OleDb.OleDbConnection(strConnString)
        ' The '?' placeholder is filled positionally by the single parameter added below.
        strSQL = "SELECT HeftGUID, HeftTyp, Datum, Ort, Pruefer, Fragen FROM TELRIRIXAufgabenhefte WHERE HeftNr = ?"
        myCmd = New System.Data.OleDb.OleDbCommand(strSQL, myConn)
        myCmd.Parameters.AddWithValue("HeftNr", m_HeftNr)
        Try
        myConn.Open()
        myDr = myCmd.ExecuteReader()
        If myDr.HasRows = False Then
            ' es gibt kein Heft mit der angegebenen Nummer
            lblError.Text = "Aufgabenheft Nummer " & m_HeftNr & " existiert nicht."
            lblError.Visible = True
            myConn.Close()
            Return -1
        End If
        ' If several rows share the number, each pass overwrites the fields, so the last row read
        ' wins.
        While myDr.Read() = True
            m_HeftGUID = myDr("HeftGUID").ToString
            m_HeftTyp = myDr("HeftTyp").ToString
            m_FragenSerialisiert = myDr("Fragen").ToString
            m_PruefungsDatum = myDr("Datum").ToString
            m_PruefungsOrt = myDr("Ort").ToString
            m_Pruefer = myDr("Pruefer").ToString
        End While
        myConn.Close()
        Return 0
        Finally
            ' Runs on every exit path, including the early Return -1. Closing an already closed
            ' OleDbConnection is allowed.
            If myDr IsNot Nothing Then myDr.Close()
            myConn.Close()
        End Try
    End Function

    Private Sub wbBrowser_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles wbBrowser.Navigated
        ' Skips the about:blank navigation that both buttons trigger, so only a real page load
        ' clears the message and unlocks the form.
        If wbBrowser.Url <> New System.Uri("about:blank") Then
            lblError.Text = ""
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub frmUebermittlungErgebnisse_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Applied in Shown, after the form is visible. A maximized caller maximizes this form;
        ' otherwise the caller's exact position and size are copied.
        If m_FormWindowState = FormWindowState.Maximized Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Else
            Me.Top = m_FormTop
            Me.Left = m_FormLeft
            Me.Width = m_FormWidth
            Me.Height = m_FormHeight
        End If
    End Sub
End Class
