''' <summary>
''' User control showing one title label styled on Load with AppGlobals.TabColor and a shared font;
''' setText swaps U+201A for commas and shortens text over len characters to len-2 plus an ellipsis.
''' </summary>
Public Class TitleLabel3Control

#Region " LIFE CYCLE - INITIALISIERUNG "
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
#End Region
    Private Sub jvLblTtl2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With Me.TitleLabel3
            .ForeColor = AppGlobals.TabColor
            .Font = lorreVel.modShared.gFntTtl3
        End With
    End Sub

    Public Sub setText(ByVal text As String, Optional ByVal len As Integer = 40)
        text = text.Replace(ChrW(8218), ",")
        If text.Length > len Then
            Me.TitleLabel3.Text = (text.Substring(0, len - 2) & ChrW(8230))
        Else
            Me.TitleLabel3.Text = text
        End If
    End Sub
End Class
