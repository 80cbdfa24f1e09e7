' Builds lists of SQL command strings from in-memory dictionaries, the form's record data, an
' address query and image files. Each list goes to the SQLite helper in one call, with a
' connection string from the caller. Text values have their single quotes doubled before they are
' spliced between looked-up fragments. Images are loaded from disk, scaled and recompressed as
' JPEG, then stored as Base64 text inside the commands. Each save method catches its own
' exceptions and reports them through jvErr, so one failing step does not stop the others.
' QueueCommand gathers commands in the shared Commands list until it is called with an empty
' string, which flushes them.
Imports System.DirectoryServices
Imports System.IO
Imports System.Data.SqlClient
Imports lorreVel.clsJvErr
Imports lorreVel.clsPics
Imports lorreVel.clsJvSqLite
Imports lorreVel.clsDok
Imports C1.Win.C1FlexGrid
Imports lorreVel


Partial Public Class BeginProcessForm
    Inherits frmParGrand

#Region "Variablen"

#End Region

    ''' <summary>
    ''' Turns each dicPers entry into one command. A key like "12" is written as 12. CInt throws on
    ''' a key like "12a", which lands in the Catch, so no command from this batch is run. A null
    ''' value becomes empty text.
    ''' </summary>
    Private Sub SavePersons(ByVal connString As String)

        Try

            Dim lstStrings = New List(Of String)

            Dim lte As New lorreVel.clsJvSqLite(Paths(2))

            For Each jp As KeyValuePair(Of String, String) In dicPers

                lstStrings.Add(ResourceStrings.LookupString(167925) & CInt(jp.Key) & ResourceStrings.LookupString(167896) & If(jp.Value, "").Replace("'", "''") & ResourceStrings.LookupString(167876))

            Next

            ' Calls the helper only when there is at least one command to run.
            If lstStrings.Count > 0 Then
                lte.sqliteCommandExec(lstStrings, connString)
            End If

        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub
    ''' <summary>
    ''' Works the same way as SavePersons but reads dicNachunternehmer and uses a different leading
    ''' fragment.
    ''' </summary>
    Private Sub SaveSubcontractors(ByVal connString As String)

        Try

            Dim lstStrings = New List(Of String)

            Dim lte As New lorreVel.clsJvSqLite(Paths(2))

            For Each jp As KeyValuePair(Of String, String) In dicNachunternehmer

                lstStrings.Add(ResourceStrings.LookupString(167872) & CInt(jp.Key) & ResourceStrings.LookupString(167896) & If(jp.Value, "").Replace("'", "''") & ResourceStrings.LookupString(167876))

            Next

            If lstStrings.Count > 0 Then
                lte.sqliteCommandExec(lstStrings, connString)
            End If

        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub
    ''' <summary>
    ''' Writes a fixed set of project metadata: the major and minor application version, the backup
    ''' source file name, the first record's field, HauptNr and today's date, plus several
    ''' statements with no spliced values.
    ''' </summary>
    Private Sub SaveProjectInfo(ByVal connString As String)

        Try

            Dim lstStrings = New List(Of String)

            Dim lte As New lorreVel.clsJvSqLite(Paths(2))

            ' Only row 0 is read. An empty table throws here, so the handler runs before any
            ' command is sent.
            Dim stMand = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString

            lstStrings.Add(ResourceStrings.LookupString(167706) & My.Application.Info.Version.Major & ResourceStrings.LookupString(167876))
            lstStrings.Add(ResourceStrings.LookupString(167774) & My.Application.Info.Version.Minor & ResourceStrings.LookupString(167876))
            lstStrings.Add(ResourceStrings.LookupString(167057) & DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False).Replace("'", "''") & ResourceStrings.LookupString(167876))
            lstStrings.Add(ResourceStrings.LookupString(167123) & stMand.Replace("'", "''") & ResourceStrings.LookupString(167876))
            lstStrings.Add(ResourceStrings.LookupString(166933) & HauptNr & ResourceStrings.LookupString(167876))
            ' These statements contain no values, and they run in the order they are added to the
            ' list.
            lstStrings.Add(ResourceStrings.LookupString(166997))
            lstStrings.Add(ResourceStrings.LookupString(167312))
            lstStrings.Add(ResourceStrings.LookupString(167365))
            lstStrings.Add(ResourceStrings.LookupString(167286))
            lstStrings.Add(ResourceStrings.LookupString(225982))
            lstStrings.Add(ResourceStrings.LookupString(226018))
            lstStrings.Add(ResourceStrings.LookupString(225833))
            lstStrings.Add(ResourceStrings.LookupString(225874))
            lstStrings.Add(ResourceStrings.LookupString(226203))
            lstStrings.Add(ResourceStrings.LookupString(226244))
            lstStrings.Add(ResourceStrings.LookupString(226051))
            lstStrings.Add(ResourceStrings.LookupString(226112))
            ' ToShortDateString follows the current culture, so the stored text depends on the
            ' machine's regional settings.
            lstStrings.Add(ResourceStrings.LookupString(225416) & Today.ToShortDateString & ResourceStrings.LookupString(167876))
            lstStrings.Add(ResourceStrings.LookupString(225335))

            lte.sqliteCommandExec(lstStrings, connString)

        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub
    ''' <summary>
    ''' Stores each address row that matches Filter, together with a scaled Base64 image whose path
    ''' comes from that row.
    ''' </summary>
    Private Sub SaveTableEntries(ByVal connString As String)

        Try

            Dim lstStrings = New List(Of String)

            Dim lte As New lorreVel.clsJvSqLite(Paths(2))
            Dim addressData As New lorreVel.DBDaten(AppGlobals.FDB)

            ' Scale percent is 100 by default, 50 for the second radio button and 75 for the
            ' first. The second is tested first, so it wins if both are checked.
            Dim lg As Integer = 100

            If SecondRadioButton.Checked Then
                lg = 50
            ElseIf FirstRadioButton.Checked Then
                lg = 75
            End If

            addressData.HoleDaten(ResourceStrings.LookupString(225397) + Filter + ResourceStrings.LookupString(225664), True, False)


            If addressData.Tabelle.Rows.Count > 0 Then

                For Each row As DataRow In addressData.Tabelle.Rows
                    Dim stLogo As String = ""
                    ' Column 2 and column 1 are joined with no separator, so column 2 must already
                    ' end with one, for example "C:\logos\" & "a.png". A missing file gives an
                    ' empty logo after a message box.
                    stLogo = ScaleImageToBase64(row(2).ToString & row(1).ToString, lg)

                    ' All six columns and the logo are quote-escaped. The column order 0 to 5 must
                    ' match the order of the fragments around them.
                    lstStrings.Add(ResourceStrings.LookupString(225675) + row(0).ToString.Replace("'", "''") & ResourceStrings.LookupString(167896) + row(1).ToString.Replace("'", "''") & ResourceStrings.LookupString(225558) + row(2).ToString.Replace("'", "''") & ResourceStrings.LookupString(225558) + row(3).ToString.Replace("'", "''") & ResourceStrings.LookupString(225553) + row(4).ToString.Replace("'", "''") & ResourceStrings.LookupString(10201) & row(5).ToString.Replace("'", "''") & ResourceStrings.LookupString(167896) + stLogo.Replace("'", "''") + ResourceStrings.LookupString(225565))

                Next

                If lstStrings.Count > 0 Then lte.sqliteCommandExec(lstStrings, connString)

            End If

        Catch ex As Exception

            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

        End Try

    End Sub
    ''' <summary>
    ''' Returns the file's image bytes as Base64 without scaling. A missing file shows a message
    ''' with the path. The result is empty on a missing file and on any exception.
    ''' </summary>
    Private Function ReadImageAsBase64(ByVal ext As String, ByVal reserved As Integer) As String

        Dim stLogo As String = ""

        Try

            If File.Exists(ext) Then

                Dim bitBild As Image = Nothing

                Try

                    ' A load failure is swallowed here and leaves bitBild as Nothing.
                    bitBild = Image.FromFile(ext)

                Catch ex As Exception

                End Try

                Dim converter = New ImageConverter
                Dim byteImage = CType(converter.ConvertTo(bitBild, GetType(Byte())), Byte())
                converter = Nothing
                If bitBild IsNot Nothing Then bitBild.Dispose()

                stLogo = DocumentTools.EncodeBase64(byteImage)

            Else
                MsgBox(ResourceStrings.LookupString(225546) + ext, MsgBoxStyle.Information, ResourceStrings.LookupString(225646))
            End If

        Catch ex As Exception

        End Try
        Return stLogo
    End Function
    ''' <summary>
    ''' Loads the file and scales it by fPercent (50, 75 or 100 from SaveTableEntries). It then
    ''' recompresses the image as JPEG at quality 85 and returns the Base64 of the converted bytes,
    ''' or empty text on failure.
    ''' </summary>
    Private Function ScaleImageToBase64(ByVal ext As String, ByVal fPercent As Double) As String

        Dim stLogo As String = ""

        Try

            If File.Exists(ext) Then

                Dim dimsReduction As System.Drawing.Bitmap = CType(System.Drawing.Image.FromFile(ext), System.Drawing.Bitmap)
                ' bmpSource keeps the loaded bitmap so it can still be disposed after
                ' dimsReduction is replaced by the scaled copy. Image.FromFile keeps the file
                ' locked until this disposal.
                Dim bmpSource As System.Drawing.Bitmap = dimsReduction
                dimsReduction = lorreVel.clsPics.bmpScaleByPercent(dimsReduction, fPercent)

                Dim imgImage As Image = dimsReduction
                imgImage = lorreVel.clsPics.imgCompressJpg(imgImage, 85)

                Dim converter = New ImageConverter
                Dim byteImage = CType(converter.ConvertTo(imgImage, GetType(Byte())), Byte())
                converter = Nothing
                ' Disposal happens only after the byte array has been produced, because ConvertTo
                ' reads from imgImage.
                imgImage.Dispose()
                dimsReduction.Dispose()
                bmpSource.Dispose()

                stLogo = DocumentTools.EncodeBase64(byteImage)

            Else
                MsgBox(ResourceStrings.LookupString(225546) + ext, MsgBoxStyle.Information, ResourceStrings.LookupString(225646))
            End If

        Catch ex As Exception

        End Try
        Return stLogo
    End Function
    ''' <summary>
    ''' Decodes the Base64 text and writes the bytes to the path in ext, replacing any existing
    ''' file. It returns one looked-up message on success and another if decoding or writing throws.
    ''' </summary>
    Private Function WriteBase64File(ByVal base64 As String, ByVal ext As String) As String

        Dim tmpString As String = ResourceStrings.LookupString(603)

        Try

            Dim bytes As Byte() = DocumentTools.DecodeBase64(base64)
            File.WriteAllBytes(ext, bytes)

        Catch ex As Exception
            tmpString = ResourceStrings.LookupString(225603)
        End Try
        Return tmpString
    End Function

    Private Sub EnumerateRows(ByRef tblTmp As DataTable)

        Dim lte As New lorreVel.clsJvSqLite(Paths(2))
        Dim stTabName As String = DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False)
        Dim stMand = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString

        For Each row As DataRow In tblTmp.Rows
        Next

    End Sub
    ''' <summary>
    ''' A non-empty command is only appended to Commands. An empty one flushes the queue to a
    ''' database whose name is built from HauptNr, the record's first-row field and the backup
    ''' source file name.
    ''' </summary>
    Private Sub QueueCommand(ByVal command As String)

        Try

            If command = "" Then


                Dim lte As New lorreVel.clsJvSqLite(Paths(2))
                Dim stTabName = _recordData.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
                Dim dbFullName As String = lte.slGetFullDBName(HauptNr.ToString & ResourceStrings.LookupString(29327) + stTabName, DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False), _mode)
                Dim connString = lte.sqLiteGetConnString(dbFullName)
                lte.sqliteCommandExec(Commands, connString)
                ' The queue is cleared only after execution returns. If execution throws, the
                ' commands stay queued and are sent again on the next flush.
                Commands.Clear()
            Else
                Commands.Add(command)
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

End Class
