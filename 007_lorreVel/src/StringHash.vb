''' <summary>
''' Computes a 32-bit FNV-1a hash over a string's UTF-16 code units; null and empty strings both
''' return the starting offset value unchanged.
''' </summary>
Friend NotInheritable Class StringHash

    ''' <summary>
    ''' GetHashCode function
    ''' </summary>
    ''' <param name="str">String</param>
    ''' <returns>Integer hash code</returns>
    Friend Shared Function GetHashCode(ByVal str As String) As UInteger
        Dim hashString As UInteger = 2166136261UI
        If str IsNot Nothing Then
            For i As Integer = 0 To str.Length - 1
                ' Multiplying in 64 bits and masking to the low 32 gives unsigned wraparound
                ' without raising an overflow exception.
                hashString = CUInt(((CULng(CUInt(AscW(str(i))) Xor hashString)) * 16777619UL) And &HFFFFFFFFUL)
            Next
        End If

        Return hashString
    End Function
End Class
