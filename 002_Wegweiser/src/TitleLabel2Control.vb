''' <summary>
''' User control showing one title label styled on Load with AppGlobals.ButtonColor and a shared
''' font; setText turns U+201A low quotation marks into commas and cuts text longer than len.
''' </summary>
Public Class TitleLabel2Control

#Region " LIFE CYCLE - INITIALISIERUNG "
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
#End Region

    Private Sub jvLblTtl2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Me.TitleLabel2
            .ForeColor = AppGlobals.ButtonColor
            .Font = lorreVel.modShared.gFntTtl2
        End With
    End Sub

    Public Sub setText(ByVal text As String, Optional ByVal len As Integer = 40)
        text = text.Replace(ChrW(8218), ",")
        If text.Length > len Then
            ' With len 40, a 45-character text becomes 38 characters plus an ellipsis; a len below
            ' 2 makes Substring throw.
            Me.TitleLabel2.Text = (text.Substring(0, len - 2) & ChrW(8230))
        Else
            Me.TitleLabel2.Text = text
        End If
    End Sub

    Private Sub jvLblTtl2_Click(sender As Object, e As EventArgs) Handles TitleLabel2.Click

    End Sub
End Class
