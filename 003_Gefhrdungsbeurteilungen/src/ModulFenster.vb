''' <summary>
''' Anlegen eines Moduls (GefBUAnwenderEditor.AddModuleNode): Nummer aus den freien Modulnamen (AvailableNames)
''' und Titel. Nach OK stehen sie in ModuleNumber und ModuleTitle.
''' </summary>
Public Class ModulFenster

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>Die freien Modulnamen; der erste ist vorgewählt.</summary>
    Public WriteOnly Property AvailableNames As List(Of String)
        Set(value As List(Of String))
            NumberCombo.Items.Clear()
            NumberCombo.Items.AddRange(value.ToArray())
            If NumberCombo.Items.Count > 0 Then NumberCombo.SelectedIndex = 0
        End Set
    End Property

    Public ReadOnly Property ModuleNumber As String
        Get
            Return NumberCombo.Text
        End Get
    End Property

    Public ReadOnly Property ModuleTitle As String
        Get
            Return TitleTextBox.Text
        End Get
    End Property

End Class
