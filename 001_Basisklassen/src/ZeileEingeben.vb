' Dialog that shows one line of text for editing under a hint, with Abbrechen and Weiter buttons
' bound to Escape and Enter. TextZeile returns the edited text.
Imports System.Windows.Forms

Partial Public Class ZeileEingeben
    Inherits ASBasisFenster

    Private WithEvents btnAbbrechen As TsButton
    Private WithEvents btnWeiter As TsButton
    Private _SatzText As String

    Public Sub New(ByVal SatzText As String, ByVal Hinweistext As String)
        MyBase.New()

        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' The text is kept here until Load puts it into the text box.
        _SatzText = SatzText
        lblHinweistext.Text = Hinweistext
        btnAbbrechen = New TsButton("Abbrechen", ButtonBilder.Abbrechen, "Vorgang abbrechen", Fußleiste, 5, -1)
        btnWeiter = New TsButton("Weiter", ButtonBilder.Übernehmen, "Weiter", Fußleiste, 0, -1)
        CancelButton = CType(btnAbbrechen, IButtonControl)
        AcceptButton = CType(btnWeiter, IButtonControl)
    End Sub

    Private Sub TextZeileEingeben_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtBeschreibung.Text = _SatzText
        txtBeschreibung.Focus()
    End Sub

    Public ReadOnly Property TextZeile() As String
        Get
            ' Reads the box directly, so it also returns the edited text after Abbrechen; it does
            ' not check how the dialog was closed.
            Return txtBeschreibung.Text
        End Get
    End Property
End Class
