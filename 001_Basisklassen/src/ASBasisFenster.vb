' Base form with a footer strip (Fußleiste) and a help button. On Load it builds the help button
' in the footer once, naming its file after the form's full type name. Activation enables the
' footer and marks the accept button as default, and deactivation disables the footer again.
' Pressing Return clicks the accept button. Every handler catches its own exceptions and reports
' them through Fehlermeldung, so a failure never escapes an event.
Imports System.Windows.Forms
Imports System.Drawing

Public Class ASBasisFenster

#Region "Eigenschaften"
    ''' <summary>
    ''' Defaults to gold; in this class the value is only stored and returned by the property.
    ''' </summary>
    Private _ButtonSchriftfarbe As Color = Color.Gold
#End Region
#Region "Property-Deklarationen"
    ''' <summary>
    ''' Created with the form; the Load handler fills it in and places its button in the footer only
    ''' while its Button is still Nothing.
    ''' </summary>
    Public HilfeButton As New HilfeButton
#End Region
#Region "Property-Routinen"
    Public Property ButtonSchriftfarbe() As Color
        Get
            Return _ButtonSchriftfarbe
        End Get
        Set(ByVal Value As Color)
            _ButtonSchriftfarbe = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is not kept in the form; it goes straight to the help object.
    ''' </summary>
    Public WriteOnly Property HilfeDatei() As String
        Set(ByVal Value As String)
            HilfeButton.HilfeDatei = Value
        End Set
    End Property
#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        Try
            InitializeComponent()
        Catch ex As Exception
            Fehlermeldung(ex, "ASBasisFenster", "New")
        End Try

    End Sub

    ''' <summary>
    ''' The width comes in as a string and is converted implicitly when assigned to Width, so "20"
    ''' gives a 20-pixel gap; a non-numeric value throws and is reported by the catch.
    ''' </summary>
    Public Sub LeererBereichHinzufügen(ByVal AbstandInPixeln As String)
        Try
            With CType(Fußleiste.Items.Add("  "), ToolStripButton)
                ' AutoSize must be off, or the strip would size the item to its two-space text and
                ' ignore Width.
                .AutoSize = False
                .Width = AbstandInPixeln
                ' Disabled so the spacer cannot be clicked or focused.
                .Enabled = False
            End With
        Catch ex As Exception
            Fehlermeldung(ex, "ASBasisFenster", "LeererBereichHinzufügen")
        End Try
    End Sub

    Private Sub FußLeiste_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Fußleiste.Paint
        Try
            Dim stift As New System.Drawing.Pen(Color.DarkOliveGreen, 1.0F) ' Breite of pen.
            Dim rechteck As Rectangle = Fußleiste.ClientRectangle
            ' Shrunk by one pixel because DrawRectangle with a 1-pixel pen draws the right and
            ' bottom edges at X+Width and Y+Height, which would fall just outside the client area.
            rechteck.Width -= 1
            rechteck.Height -= 1
            e.Graphics.DrawRectangle(stift, rechteck)
            stift.Dispose()
        Catch ex As Exception
            Fehlermeldung(ex, "ASBasisFenster", "FußLeiste_Paint")
        End Try
    End Sub

    Private Sub ASBasisFenster_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' The 1 converts implicitly to True; the Deactivate handler uses 0 for False.
            Fußleiste.Enabled = 1

            'Default-Button immer aktivieren
            If Not IsNothing(AcceptButton) Then
                With CType(AcceptButton, TsButton)
                    AcceptButton.NotifyDefault(True)
                End With
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "ASBasisFenster", "ASBasisFenster_Activate")
        End Try
    End Sub

    Private Sub ASBasisFenster_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Try
            Fußleiste.Enabled = 0
        Catch ex As Exception
            Fehlermeldung(ex, "ASBasisFenster", "ASBasisFenster_Deactivate")
        End Try
    End Sub

    Private Sub AsBasisFenster_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Try
            ' Return acts like a click on the accept button; Handled and SuppressKeyPress stop the
            ' key from going on to other handlers.
            If e.KeyCode = (Windows.Forms.Keys.Return) Then
                If Not IsNothing(AcceptButton) Then
                    AcceptButton.PerformClick()
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
            End If
        Catch ex As Exception
            Fehlermeldung(ex, "ASBasisFenster", "AsBasisFenster_KeyUp")
        End Try
    End Sub

    Private Sub ASBasisFenster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If IsNothing(HilfeButton.Button) Then
                HilfeButton.DateiErmitteln(Me.GetType.ToString)
                HilfeButton.Erstellen(Fußleiste)
            End If

            ' A form with an accept button starts with no result, so it stays open until a button
            ' sets one.
            If Not IsNothing(Me.AcceptButton) Then
                Me.DialogResult = System.Windows.Forms.DialogResult.None
            End If


        Catch ex As Exception
            Fehlermeldung(ex, "ASBasisFenster", "Load")
        End Try
    End Sub

End Class
