' Reads the SQL Server connection settings from the application's exe.config into SQLWerte.
' fuelleSqlWerteAusExCfg asks getExCfgVal for four setting names and takes the results by
' position, decrypting the login and password. getExCfgVal returns values in request order but
' skips names it cannot find, so a shorter list makes the positional reads throw and the loader
' report failure.
Imports System.Xml

Public Class clsExeConfig

    ''' <summary>
    ''' Vorgegebene Elemente aus exe.config suchen und die Liste sortiert nach liStgNam ausgeben
    ''' </summary>
    ''' <param name="liStgNams"></param>
    ''' <param name="strFile"></param>
    ''' <returns></returns>
    Public Shared Function getExCfgVal(liStgNams As List(Of String), strFile As String) As List(Of String)
        Dim liRet As New List(Of String)
        Dim xmlDoc As New XmlDocument
        ' With no resolver set, external references in the file are not fetched while it loads.
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(strFile)

            ' Only element children of the first child of the first "setting" element are
            ' searched. Each child's first attribute is taken as its name, and the inner text of
            ' its first child as its value.
            Dim mainxml As XmlNode = xmlDoc.GetElementsByTagName("setting")(0)
            Dim strCurNam As String

            ' One entry is added per found name, in the order of liStgNams. A failed load is
            ' logged and returns an empty list.
            For Each stgNam As String In liStgNams
                For Each xmlNod As XmlNode In mainxml.FirstChild.ChildNodes
                    If xmlNod.NodeType <> XmlNodeType.Element Then Continue For
                    strCurNam = xmlNod.Attributes(0).Value
                    If stgNam = strCurNam Then
                        liRet.Add(xmlNod.FirstChild.InnerText)
                        Exit For
                    End If
                Next xmlNod
            Next stgNam

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
        Return liRet
    End Function

    ''' <summary>
    ''' sql-Werte aus exe.config holen
    ''' </summary>
    ''' <returns>false, wenn nicht alle Elemente ausgelesen werden konnten</returns>
    Public Shared Function fuelleSqlWerteAusExCfg() As Boolean
        Dim blRet As Boolean = False
        SQLWerte.exCfgSqlInstServername = ""
        SQLWerte.exCfgSqlInstDataPath = ""
        SQLWerte.exCfgSqlInstAnmeldename = ""
        SQLWerte.exCfgSqlInstKennwort = ""
        SQLWerte.exCfgExt = False

        Try
            ' Returns True only when the config file exists and all four values were read. A
            ' missing file returns False without logging anything.
            Dim fi As New System.IO.FileInfo(System.Windows.Forms.Application.StartupPath + csExeCfg)
            If fi.Exists Then
                Dim liExCfgVals As List(Of String) = getExCfgVal(New List(Of String) _
                                     From {gsExeCfgNode1SqlInstServernm,
                                     gsExeCfgNode1SqlInstPath,
                                     gsExeCfgNode1SqlInstAnmelder,
                                     gsExeCfgNode1SqlInstKennwrt}, fi.FullName)
                ' Fewer than four returned values make these indexed reads throw, and the catch
                ' then clears the fields and returns False. Server name and path are used as
                ' stored. Login and password are decrypted, and a result containing gcstrFehler
                ' becomes empty.
                SQLWerte.exCfgSqlInstServername = liExCfgVals(0)
                SQLWerte.exCfgSqlInstDataPath = liExCfgVals(1)
                SQLWerte.exCfgSqlInstAnmeldename = clsVerschl.TextEntschluesseln(liExCfgVals(2))
                If SQLWerte.exCfgSqlInstAnmeldename.Contains(gcstrFehler) Then
                    SQLWerte.exCfgSqlInstAnmeldename = ""
                End If
                SQLWerte.exCfgSqlInstKennwort = clsVerschl.TextEntschluesseln(liExCfgVals(3))
                If SQLWerte.exCfgSqlInstKennwort.Contains(gcstrFehler) Then
                    SQLWerte.exCfgSqlInstKennwort = ""
                End If
                SQLWerte.exCfgExt = True
                blRet = True
            End If

        Catch ex As Exception
            SQLWerte.exCfgSqlInstServername = ""
            SQLWerte.exCfgSqlInstDataPath = ""
            SQLWerte.exCfgSqlInstAnmeldename = ""
            SQLWerte.exCfgSqlInstKennwort = ""
            SQLWerte.exCfgExt = False
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
        Return blRet
    End Function

End Class
