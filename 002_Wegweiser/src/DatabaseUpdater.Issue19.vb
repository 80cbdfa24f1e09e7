Imports System.Net.NetworkInformation

''' <summary>
''' Names of DatabaseUpdater that issue 19's windows (AMS, setup, debug) read.
''' </summary>
Partial Module DatabaseUpdater

    ''' <summary>
    ''' The AMS edition in use, 2015 or 2022: frmSqlServerAuswahl sets it from the company database
    ''' (2015 when it still holds the old AMS data), AmsConstructionForm switches between them.
    ''' </summary>
    Public AmsVersion As Integer = 2022

    ''' <summary>
    ''' Opens a file given relative to the program folder (the AMS films of frmAMS) with the program
    ''' registered for it.
    ''' </summary>
    Public Sub sbStartFile(ByVal relativePath As String)
        Dim fullPath As String = IO.Path.Combine(Application.StartupPath, relativePath)
        If Not IO.File.Exists(fullPath) Then
            MsgBox("Die Datei " & fullPath & " wurde nicht gefunden.", MsgBoxStyle.Information)
            Exit Sub
        End If
        lorreVel.Hilfe.OpenDocument(fullPath)
    End Sub

    ''' <summary>The operating system is a 64-bit one.</summary>
    Public Function IsWin64Bit() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function

    ''' <summary>A network connection is there (frmWwDebug's status check).</summary>
    Public Function CheckInternet() As Boolean
        Try
            Return NetworkInterface.GetIsNetworkAvailable()
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
