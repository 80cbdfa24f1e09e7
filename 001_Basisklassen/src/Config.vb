''' <summary>
''' Reads config.txt from the application directory once and sets the program configuration, a
''' company id and a network flag from its first three lines. Each line is matched by a fixed
''' prefix, and the value after the first "=" is taken. If the file is absent, the mode becomes
''' Production and the other two keep their defaults, "" and False.
''' </summary>
Public Class Config

    Private Shared _UnternehmensId As String = ""
    Private Shared _Netzwerkfassung As Boolean
    Public Shared ReadOnly Property UnternehmensId() As String
        Get
            Return _UnternehmensId
        End Get
    End Property
    Public Shared ReadOnly Property Netzwerkfassung() As Boolean
        Get
            Return _Netzwerkfassung
        End Get
    End Property

    Public Shared Sub Lesen()
        Try
            Dim pos As Short

            If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath + "\config.txt") = False Then
                Programm.Konfiguration = Programm.KonfigurationsTyp.Production
                Exit Sub
            End If

            Using objReader As System.IO.StreamReader = System.IO.File.OpenText(My.Application.Info.DirectoryPath & "\config.txt")
                Dim line As String
                line = objReader.ReadLine

                ' A first line shorter than six characters, or an empty file, throws here; the
                ' outer Catch reports it and the later lines are not read.
                If line.Substring(0, 6).ToUpper = "CONFIG" Then
                    pos = InStr(line, "=")
                    If pos > 0 Then
                        Dim konfig As String
                        ' InStr is 1-based, so Substring(pos) starts just after "=": in
                        ' "CONFIG=Test", pos is 7 and the value is "Test".
                        konfig = line.Substring(pos)
                        konfig = Trim(konfig).ToUpper
                        ' The checks are independent Ifs, and a value matching none of them leaves
                        ' Programm.Konfiguration unchanged.
                        If konfig.StartsWith("DEVEL") Then Programm.Konfiguration = Programm.KonfigurationsTyp.Develop
                        If konfig.StartsWith("PROD") Then Programm.Konfiguration = Programm.KonfigurationsTyp.Production
                        If konfig.StartsWith("TEST") Then Programm.Konfiguration = Programm.KonfigurationsTyp.Test
                    End If
                End If
                ' zweite Zeile der Datei testen:
                Try
                    line = objReader.ReadLine
                    ' The whole line is upper-cased before the value is cut out, so
                    ' "UnternehmensId=abc" stores "ABC", and spaces around "=" are kept.
                    line = line.ToUpper
                    If line.StartsWith("UNTERNEHMENSID") Then
                        pos = InStr(line, "=")
                        _UnternehmensId = line.Substring(pos)
                    End If
                Catch ex As Exception
                End Try
                ' dritte Zeile der datei testen:
                Try
                    line = objReader.ReadLine
                    line = line.ToUpper
                    If line.StartsWith("NETZWERKFASSUNG") Then
                        pos = InStr(line, "=")
                        ' Only an exact value after "=" counts: "NETZWERKFASSUNG=ja" turns the
                        ' flag on, but "NETZWERKFASSUNG = JA" does not because of the leading
                        ' space.
                        If line.Substring(pos) = "JA" Or line.Substring(pos) = "TRUE" Then
                            _Netzwerkfassung = True
                        End If
                    End If
                Catch ex As Exception

                End Try

                objReader.Close()
            End Using

        Catch ex As Exception
            Globales.Fehlermeldung(ex, "Config", "Lesen")
        End Try

    End Sub
End Class
