''' <summary>
''' Grundfenster der Auswahlfenster: rechts eine Leiste (PanelBaum) mit Bild und sechs Schaltflächen, von
''' denen das abgeleitete Fenster nur die einschaltet, die es braucht.
''' </summary>
Public Class BasisFenster

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Alle sechs Schaltflächen der Leiste ausschalten und verbergen.
    ''' </summary>
    Public Sub AlleButtonsDeaktivieren()
        For Each Schalter As Button In Schaltflächen()
            Schalter.Enabled = False
            Schalter.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Eine Schaltfläche der Leiste zeigen und einschalten; der Hinweistext erscheint über ihr, das Kennwort
    ''' steht in ihrem Tag.
    ''' </summary>
    Public Sub ButtonAktivieren(ByVal Schalter As Button, ByVal Hinweis As String, ByVal Kennwort As String)
        Schalter.Visible = True
        Schalter.Enabled = True
        Schalter.Tag = Kennwort
        ToolTip1.SetToolTip(Schalter, Hinweis)
    End Sub

    Private Function Schaltflächen() As Button()
        Return {btn1, btn2, btn3, btn4, btn5, btn6}
    End Function

End Class
