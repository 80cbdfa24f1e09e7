''' <summary>
''' The check the employee window's questionnaire report makes before it prints a picture.
''' </summary>
Partial Public Class clsBerichteKreieren

    ''' <summary>
    ''' A picture file for the report must have a whole-numbered resolution (dpi), which the report
    ''' engine needs to scale it. Text that names no existing file is not a picture and passes.
    ''' </summary>
    Public Shared Function isBtmpRsoltnInt(ByVal datei As String) As Boolean
        If String.IsNullOrEmpty(datei) OrElse Not IO.File.Exists(datei) Then Return True
        Try
            Using bild As Image = Image.FromFile(datei)
                Return bild.HorizontalResolution = Math.Round(bild.HorizontalResolution) AndAlso bild.VerticalResolution = Math.Round(bild.VerticalResolution)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
