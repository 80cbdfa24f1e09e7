''' <summary>
''' The picture check the report callers make before they hand a picture document to a report.
''' </summary>
Partial Class clsBerichteKreieren

    ''' <summary>
    ''' True when the picture file has a whole-number resolution (dots per inch) in both directions,
    ''' as the reports need to place it; False for another resolution or a file that is no readable
    ''' picture. The callers only warn on False.
    ''' </summary>
    Public Shared Function isBtmpRsoltnInt(ByVal datei As String) As Boolean
        Try
            Using bild As Image = Image.FromFile(datei)
                Return bild.HorizontalResolution = Math.Round(bild.HorizontalResolution) AndAlso bild.VerticalResolution = Math.Round(bild.VerticalResolution)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
