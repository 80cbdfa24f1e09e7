''' <summary>
''' Holds two shared color settings and packs a Color into an RGB Integer.
''' </summary>
Public Class Farbe
    Public Shared Schriftfarbe As sVordergrund
    Public Shared Hintergrund As sHintergrund

    Public Shared Function ToRGB(ByVal Farbe As Color) As Integer
        Return RGB(Farbe.R, Farbe.G, Farbe.B)
    End Function
End Class
