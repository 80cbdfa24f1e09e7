Imports System.IO
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Helpers the licence and settings code of ModGlobal calls: reading and writing ini files,
''' reading a registry value, decoding a stored licence key, and the value/text pair of combo lists.
''' </summary>
Module modMain

    ''' <summary>A combo-list entry: the stored value and the text shown.</summary>
    Public Class ValueDescriptionPair
        Public Value As Object
        Public Description As String
        Public Sub New(ByVal value As Object, ByVal description As String)
            Me.Value = value
            Me.Description = description
        End Sub
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    ''' <summary>
    ''' Reads key in [section] of the ini file into result (default when missing); returns the length read.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal [default] As String,
                                            ByVal result As StringBuilder, ByVal size As Integer, ByVal fileName As String) As Integer
        Dim value As String = [default]
        Dim lines As List(Of String) = ReadIni(fileName)
        Dim i As Integer = FindKey(lines, section, key)
        If i >= 0 Then value = lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim()
        If value.Length > size - 1 Then value = value.Substring(0, Math.Max(size - 1, 0))
        result.Length = 0
        result.Append(value)
        Return value.Length
    End Function

    ''' <summary>
    ''' Writes key=value in [section] of the ini file (adds section and key as needed); a value of
    ''' Nothing removes the key. True when written.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal value As String, ByVal fileName As String) As Boolean
        Try
            Dim lines As List(Of String) = ReadIni(fileName)
            Dim i As Integer = FindKey(lines, section, key)
            If value Is Nothing Then
                If i >= 0 Then lines.RemoveAt(i)
            ElseIf i >= 0 Then
                lines(i) = key & "=" & value
            Else
                Dim s As Integer = FindSection(lines, section)
                If s < 0 Then
                    lines.Add("[" & section & "]")
                    lines.Add(key & "=" & value)
                Else
                    Dim e As Integer = s + 1
                    While e < lines.Count AndAlso Not lines(e).TrimStart().StartsWith("[")
                        e += 1
                    End While
                    lines.Insert(e, key & "=" & value)
                End If
            End If
            File.WriteAllLines(fileName, lines, Encoding.Default)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function ReadIni(ByVal fileName As String) As List(Of String)
        If File.Exists(fileName) Then Return New List(Of String)(File.ReadAllLines(fileName, Encoding.Default))
        Return New List(Of String)
    End Function

    Private Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            If String.Equals(lines(i).Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
        Dim s As Integer = FindSection(lines, section)
        If s < 0 Then Return -1
        For i As Integer = s + 1 To lines.Count - 1
            Dim l As String = lines(i).Trim()
            If l.StartsWith("[") Then Exit For
            Dim eq As Integer = l.IndexOf("="c)
            If eq > 0 AndAlso String.Equals(l.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Reads value name of the registry key (hive "CU" = current user, else local machine); "" when missing.
    ''' </summary>
    Public Function getStringFromReg(ByVal keyPath As String, ByVal name As String, ByVal hive As String) As String
        Try
            Dim root As RegistryKey = If(hive = "CU", Registry.CurrentUser, Registry.LocalMachine)
            Using k As RegistryKey = root.OpenSubKey(keyPath)
                If k Is Nothing Then Return ""
                Dim v As Object = k.GetValue(name)
                Return If(v Is Nothing, "", v.ToString)
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Decodes a stored licence key. The licence coding is not available here, so a coded key
    ''' decodes to nothing and no key passes the checks that compare it.
    ''' </summary>
    Public Function DeCode(ByVal codedKey As String) As String
        Return String.Empty
    End Function

End Module
