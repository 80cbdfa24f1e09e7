''' <summary>
''' Licensing helpers that read where the program runs from. The licence itself is checked by the
''' licence part; nothing here makes or accepts a key.
''' </summary>
Public Class clsLic

    ''' <summary>
    ''' The server name in the program's start path: the host of a UNC path ("\\SRV\share\..." gives
    ''' "SRV"), or for a mapped network drive the host of the share it is connected to. A local path,
    ''' or a drive whose share cannot be found, gives "".
    ''' </summary>
    Public Shared Function getSrvNmeFrmStrtpPth(ByVal strtpPth As String) As String
        Dim unc As String = ""
        Try
            If strtpPth Is Nothing Then Return ""
            If strtpPth.StartsWith("\\") Then
                unc = strtpPth
            ElseIf strtpPth.Length >= 2 AndAlso strtpPth(1) = ":"c Then
                Dim remote As New System.Text.StringBuilder(260)
                If clsGetUncPath.WNetGetConnection(strtpPth.Substring(0, 2), remote, remote.Capacity) = 0 Then
                    unc = remote.ToString
                End If
            End If
            If Not unc.StartsWith("\\") Then Return ""
            Dim ende As Integer = unc.IndexOf("\", 2)
            If ende = -1 Then ende = unc.Length
            Return unc.Substring(2, ende - 2)
        Catch ex As Exception
            ' The network call exists only on Windows; elsewhere a mapped drive has no server.
            clsJvErr.jvErr(ex, True, strtpPth, "", True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The share behind a mapped drive letter, from the Windows network API (mpr.dll).
    ''' </summary>
    Public Class clsGetUncPath
        ''' <summary>
        ''' Writes the remote name of lpLocalName ("Z:") into lpRemoteName and returns 0, or returns a
        ''' Windows error code.
        ''' </summary>
        Public Declare Auto Function WNetGetConnection Lib "mpr.dll" (ByVal lpLocalName As String,
                                                                  ByVal lpRemoteName As System.Text.StringBuilder,
                                                                  ByRef lpnLength As Integer) As Integer
    End Class

End Class

''' <summary>
''' The licence key as the program stores it. Decoding a key needs the licence scheme, which is not
''' part of this library, so DeCode accepts no key; storing the key the user typed is plain registry
''' work.
''' </summary>
Public Class clsLicenseNew

    ''' <summary>
    ''' Decodes the licence key read from braverio.ini. Without the licence scheme no key can be
    ''' decoded, so the result is always "", and the caller treats the licence values as missing.
    ''' </summary>
    Public Shared Function DeCode(ByVal strCrypt As String) As String
        Return String.Empty
    End Function

    ''' <summary>
    ''' Stores the licence key encrypted as "LicKey" under the program's registry key in the current
    ''' user's hive. Returns True when it was written.
    ''' </summary>
    Public Shared Function setLicKeyCuReg(ByVal LicKey As String) As Boolean
        Try
            Return clsRegistry.setKeyAndVal(My.Settings.gCnstRegKey, "LicKey", clsVerschl.TextVerschluesseln(LicKey), "CU")
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
            Return False
        End Try
    End Function

End Class
