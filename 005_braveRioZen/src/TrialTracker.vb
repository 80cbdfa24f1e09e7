''' <summary>
''' Tracks licensing and trial state for up to four installed products, paints a gradient form
''' background, and starts programs or files through the shell. LoadRegistryState reads machine-wide
''' (LocalMachine) keys and fills the Track flags, serials, edition code, machine id and last-used
''' date. It must run first, because IsTrialValid and BuildAndOpenReport branch on those flags and
''' values. IsTrialValid then reads per-user (CurrentUser) install dates under the same key paths
''' and compares elapsed months with TrialMonths. BuildAndOpenReport joins the collected values into
''' a path, opens it through the shell and writes today's date back into each tracked per-user key.
''' Dates move through the registry as compact strings written by FormatCompactDate and read by
''' ParseCompactDate, and all state lives in public module fields shared with the rest of the
''' program.
''' </summary>
Module TrialTracker

#Region "DECLARACIONES"

    Public Activated As Boolean
    Public PrimaryInstallDate As Date
    Public SecondaryInstallDate As Date
    Public TertiaryInstallDate As Date
    Public QuaternaryInstallDate As Date
    ''' <summary>
    ''' Filled only from the primary LocalMachine key; it stays DateTime.MinValue when that key or
    ''' value is absent, and IsTrialValid then measures the primary product from its install date
    ''' alone.
    ''' </summary>
    Public LastUsedDate As Date
    ''' <summary>
    ''' Held as text; IsTrialValid treats Nothing, empty and two specific resource values as special
    ''' cases and otherwise compares it as a month count against DateDiff results.
    ''' </summary>
    Public TrialMonths As String
    ''' <summary>
    ''' Loaded with CByte from registry text, so only text converting to a number from 0 to 255
    ''' loads without an exception.
    ''' </summary>
    Public EditionCode As Byte
    Public PrimarySerial As String
    Public SecondarySerial As String
    Public QuaternarySerial As String
    ''' <summary>
    ''' Starts empty so LoadRegistryState can tell whether the primary key already supplied an id
    ''' before the tertiary key is read.
    ''' </summary>
    Public MachineId As String = ""
    Public RequestedAction As String
    ''' <summary>
    ''' Each Track flag is switched on by LoadRegistryState when the matching LocalMachine key
    ''' exists and is never switched off in this module; the other methods skip every product whose
    ''' flag is False.
    ''' </summary>
    Public TrackPrimary As Boolean = False
    Public TrackSecondary As Boolean = False
    Public TrackTertiary As Boolean = False
    Public TrackQuaternary As Boolean = False
    ''' <summary>
    ''' Read only by BuildAndOpenReport, to decide whether the backup path also receives today's
    ''' date; nothing in this module sets it.
    ''' </summary>
    Public BackupEnabled As Boolean = False
    Public ChannelName As String

    Public HeaderFont As Font = New Font(ResourceText.jl(8945), 12, FontStyle.Bold, GraphicsUnit.Point, CType(1, Byte))
    Public AccentColor As Color = Color.FromArgb(47, 116, 179)
    ''' <summary>
    ''' The same key path is opened under LocalMachine for installation data and under CurrentUser
    ''' for per-user dates, so one string serves both hives.
    ''' </summary>
    Public PrimaryRegistryPath As String = ResourceText.jl(10407)
    Public SecondaryRegistryPath As String = ResourceText.jl(10390)
    Public TertiaryRegistryPath As String = ResourceText.jl(10315)
    Public QuaternaryRegistryPath As String = ResourceText.jl(10303)
    Public BackupRegistryPath As String = ResourceText.jl(10261)
    Public LightBandColor As Color = Color.FromArgb(222, 230, 238)
    Public DarkBandColor As Color = Color.FromArgb(212, 222, 232)
    Public HighlightStartColor As Color = Color.FromArgb(249, 185, 127)
    Public HighlightEndColor As Color = Color.FromArgb(245, 130, 30)
    Public SeparatorColor As Color = Color.FromArgb(245, 130, 30)
    Public BorderColor As Color = Color.FromArgb(252, 217, 186)
    ''' <summary>
    ''' Module fields initialize in textual order, so the two band colors already hold their values
    ''' here; assigning new colors later does not change these brushes.
    ''' </summary>
    Public DarkBandBrush As Brush = New SolidBrush(DarkBandColor)
    Public LightBandBrush As Brush = New SolidBrush(LightBandColor)
    Public ThumbnailAbortCallback As Image.GetThumbnailImageAbort = Nothing

    Public ApplicationFolder As String = ResourceText.jl(12239)
    Public LegacyFolder As String = ResourceText.jl(12236)
    ''' <summary>
    ''' Takes the ApplicationFolder string at module start; later assignments to ApplicationFolder
    ''' do not change CurrentFolder or WorkingFolder.
    ''' </summary>
    Public CurrentFolder As String = ApplicationFolder
    Public WorkingFolder As String = ApplicationFolder
    Public ConfigFileName As String = ResourceText.jl(12232)
#End Region

#Region "CONTROL DE LICENCIAMIENTO"

    'Obtener datos de licenciamiento del registro
    Public Sub LoadRegistryState()
        ' Opened read-only under LocalMachine; whether this key exists decides on its own whether
        ' the primary product is tracked.
        Dim Key_Base As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(PrimaryRegistryPath, False)
        Dim Key_App As Microsoft.Win32.RegistryKey = Key_Base

        If Key_App IsNot Nothing Then
            TrackPrimary = True

            ' A missing value leads ParseCompactDate to return DateTime.MinValue rather than
            ' throw.
            LastUsedDate = ParseCompactDate(CStr(Key_App.GetValue(ResourceText.jl(12163))))
            ' ReadRegistryString reads from LocalMachine too, because it passes the root name that
            ' ReadRegistryValue maps to that hive.
            MachineId = ReadRegistryString(PrimaryRegistryPath, ResourceText.jl(12186))
            ' CByte throws on text outside 0 to 255 or not numeric, and this Sub has no handler,
            ' so the exception reaches the caller.
            EditionCode = CByte(ReadRegistryString(PrimaryRegistryPath, ResourceText.jl(12140)))
        End If

        Key_App = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(TertiaryRegistryPath, False)
        If Key_App IsNot Nothing Then
            TrackTertiary = True
            PrimarySerial = ReadRegistryString(TertiaryRegistryPath, ResourceText.jl(12140))

            ' When both the primary and tertiary keys supply an id, the smaller integer is kept;
            ' for example 42 and 17 leave "17". Both texts must convert with CInt or the call
            ' throws.
            If MachineId <> "" Then
                MachineId = CStr(MinimoEntreDosIntegers(CInt(MachineId), CInt(ReadRegistryString(TertiaryRegistryPath, ResourceText.jl(12186)))))
            Else
                MachineId = ReadRegistryString(TertiaryRegistryPath, ResourceText.jl(12186))
            End If
        Else
            ' Without a tertiary key, PrimarySerial gets the same placeholder text that
            ' ReadRegistryString returns for a missing value, so later code sees one form in both
            ' cases.
            PrimarySerial = ResourceText.jl(12128)
        End If

        Key_App = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SecondaryRegistryPath, False)
        If Key_App IsNot Nothing Then
            TrackSecondary = True
            SecondarySerial = ReadRegistryString(SecondaryRegistryPath, ResourceText.jl(12140))
        End If

        Key_App = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(QuaternaryRegistryPath, False)
        If Key_App IsNot Nothing Then
            TrackQuaternary = True
            QuaternarySerial = ReadRegistryString(QuaternaryRegistryPath, ResourceText.jl(12140))
        End If

    End Sub

#End Region

#Region "SAVE VALUES IN REGISTRY"

    ''' <summary>
    ''' Compara fechas
    ''' </summary>
    ''' <param name="strD1"></param>
    ''' <param name="strD2"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ObtenerFechaMenor(strD1 As String, strD2 As String) As String


        ' Returns whichever input string parses to the earlier date, keeping strD1 on a tie.
        ' ParseCompactDate turns empty or unparsable text into DateTime.MinValue, so such a string
        ' counts as the earlier one.
        Try
            Dim d1 As DateTime = ParseCompactDate(strD1)
            Dim d2 As DateTime = ParseCompactDate(strD2)

            If (d1 > d2) Then
                Return strD2
            Else
                Return strD1
            End If

        Catch ex As Exception
            Return strD1
        End Try
    End Function

    ''' <summary>
    ''' Returns the smaller argument; LoadRegistryState uses it to merge machine ids read from two
    ''' keys.
    ''' </summary>
    Private Function MinimoEntreDosIntegers(Int1 As Integer, Int2 As Integer) As Integer

        Try
            If Int1 < Int2 Then
                Return Int1
            Else
                Return Int2
            End If
        Catch ex As Exception
            Return Int1
        End Try

    End Function

    ''' <summary>
    ''' Check your permission to app by your Key in Windows Registry.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsTrialValid() As Boolean
        ' Reached only when no early Return fires; becomes True when any tracked product's elapsed
        ' months exceed TrialMonths, and stays False otherwise.
        Dim result As Boolean

        Try
            Dim rkey As Microsoft.Win32.RegistryKey = Nothing
            Dim subRkey As Microsoft.Win32.RegistryKey = Nothing
            result = False

            ' The month limit lives in a separate CurrentUser key. When that key is absent, it is
            ' created with an empty value, and TrialMonths keeps whatever it held before, which is
            ' Nothing on a first run.
            rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ResourceText.jl(9346), False)

            If rkey Is Nothing Then
                WriteRegistryValue(ResourceText.jl(9346), ResourceText.jl(9316), "")
            Else
                TrialMonths = CStr(rkey.GetValue(ResourceText.jl(9316)))
            End If

            ' For each tracked product, a missing per-user key is created with an empty install
            ' date and the method returns False at once. Later calls parse that empty date to
            ' DateTime.MinValue.
            If TrackPrimary Then
                rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(PrimaryRegistryPath, False)

                If rkey Is Nothing Then
                    WriteRegistryValue(PrimaryRegistryPath, ResourceText.jl(12158), "")
                    Return False
                Else
                    ' Every product uses the same value name for its per-user install date; an
                    ' empty value becomes DateTime.MinValue.
                    PrimaryInstallDate = ParseCompactDate(CStr(rkey.GetValue(ResourceText.jl(12158))))
                End If
            End If

            If TrackSecondary Then
                rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SecondaryRegistryPath, False)

                If rkey Is Nothing Then
                    WriteRegistryValue(SecondaryRegistryPath, ResourceText.jl(12158), "")
                    Return False
                Else
                    SecondaryInstallDate = ParseCompactDate(CStr(rkey.GetValue(ResourceText.jl(12158))))
                End If
            End If

            If TrackTertiary Then
                rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(TertiaryRegistryPath, False)

                If rkey Is Nothing Then
                    WriteRegistryValue(TertiaryRegistryPath, ResourceText.jl(12158), "")
                    Return False
                Else
                    TertiaryInstallDate = ParseCompactDate(CStr(rkey.GetValue(ResourceText.jl(12158))))
                End If
            End If

            If TrackQuaternary Then
                rkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(QuaternaryRegistryPath, False)

                If rkey Is Nothing Then
                    WriteRegistryValue(QuaternaryRegistryPath, ResourceText.jl(12158), "")
                    Return False
                Else
                    QuaternaryInstallDate = ParseCompactDate(CStr(rkey.GetValue(ResourceText.jl(12158))))
                End If
            End If

            'Check your permission
            If TrialMonths Is Nothing Or TrialMonths = "" Then
                ' With no month limit stored, the method returns True without looking at any
                ' install date.
                Return True
            ElseIf TrialMonths = ResourceText.jl(12128) Then
                ' Two resource values settle the result before any date arithmetic: this one
                ' returns True and the next returns False.
                Return True
            ElseIf TrialMonths = ResourceText.jl(10033) Then
                Return False
            Else
                If TrackPrimary Then
                    ' An install date of DateTime.MinValue returns True immediately, so the
                    ' products checked after this one are not examined.
                    If PrimaryInstallDate = DateTime.MinValue Then
                        Return True
                    ElseIf LastUsedDate = DateTime.MinValue Then
                        ' DateDiff with DateInterval.Month counts calendar-month boundaries
                        ' crossed, not whole months. With TrialMonths "3", an install in month 1
                        ' and today in month 5 of the same year gives 4, which exceeds the limit.
                        ' TrialMonths is converted from text for the comparison.
                        If DateDiff(DateInterval.Month, PrimaryInstallDate, Today) > TrialMonths Then
                            ' Turns a label on the FEchazoBG form blue to mark which product
                            ' passed its limit; each product has its own label.
                            FEchazoBG.Exp_MC.ForeColor = Color.Blue
                            result = True
                        End If
                    ElseIf Not (TrialMonths Is Nothing Or TrialMonths = "") Or LastUsedDate = DateTime.MinValue Or PrimaryInstallDate = DateTime.MinValue Then
                        If PrimaryInstallDate > LastUsedDate Then
                            If DateDiff(DateInterval.Month, PrimaryInstallDate, Today) > TrialMonths Then
                                FEchazoBG.Exp_MC.ForeColor = Color.Blue
                                result = True
                            End If
                        Else
                            ' When the last recorded use is on or after the install date, months
                            ' count from that use and both primary labels are coloured.
                            If DateDiff(DateInterval.Month, LastUsedDate, Today) > TrialMonths Then
                                FEchazoBG.Exp_OC.ForeColor = Color.Blue
                                FEchazoBG.Exp_MC.ForeColor = Color.Blue
                                result = True
                            End If
                        End If
                    End If
                End If
                If TrackSecondary Then
                    If SecondaryInstallDate = DateTime.MinValue Then
                        Return True
                    ElseIf SecondaryInstallDate <> DateTime.MinValue AndAlso DateDiff(DateInterval.Month, SecondaryInstallDate, Today) > TrialMonths Then
                        FEchazoBG.Exp_RC.ForeColor = Color.Blue
                        result = True
                    End If
                End If
                If TrackTertiary Then
                    If TertiaryInstallDate = DateTime.MinValue Then
                        Return True
                    ElseIf TertiaryInstallDate <> DateTime.MinValue AndAlso DateDiff(DateInterval.Month, TertiaryInstallDate, Today) > TrialMonths Then
                        FEchazoBG.Exp_Po.ForeColor = Color.Blue
                        result = True
                    End If
                End If
                If TrackQuaternary Then
                    If QuaternaryInstallDate = DateTime.MinValue Then
                        Return True
                    ElseIf QuaternaryInstallDate <> DateTime.MinValue AndAlso DateDiff(DateInterval.Month, QuaternaryInstallDate, Today) > TrialMonths Then
                        FEchazoBG.Exp_BA.ForeColor = Color.Blue
                        result = True
                    End If
                End If
            End If

            If rkey IsNot Nothing Then
                rkey.Close()
            End If

            If subRkey IsNot Nothing Then
                subRkey.Close()
            End If
        Catch ex As Exception
            ' Any exception, including a TrialMonths that cannot be converted to a number, is
            ' shown in a message box and reported as False.
            MsgBox(ex.ToString)
            Return False
        Finally

        End Try

        Return result
    End Function

    ''' <summary>
    ''' Taked value string of Registry
    ''' </summary>
    ''' <param name="KeyName"></param>
    ''' <param name="ValueName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadRegistryString(ByVal KeyName As String, ByVal ValueName As String) As String

        Try
            ' Passes the root name that makes ReadRegistryValue read LocalMachine. Nothing and
            ' empty results both become the same placeholder resource text, while an exception
            ' yields an empty string instead.
            Dim valor As String = ReadRegistryValue(KeyName, ValueName, ResourceText.jl(10147))

            If valor Is Nothing Then
                Return ResourceText.jl(12128)
            End If

            If valor = "" Then
                Return ResourceText.jl(12128)
            End If

            Return valor
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Taked value string of Registry
    ''' </summary>
    ''' <param name="KeyName"></param>
    ''' <param name="ValorName"></param>
    ''' <param name="RootRegistry"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadRegistryValue(ByVal KeyName As String, ByVal ValorName As String, Optional ByVal RootRegistry As String = "CU") As String

        Try
            Dim Valor As String = ""
            ' CurrentUser is the default. When RootRegistry equals the resource root name, the key
            ' is reopened under LocalMachine and the CurrentUser handle is dropped. A missing key
            ' returns an empty string.
            Dim RegVal As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyName, False)

            If RootRegistry = ResourceText.jl(10147) Then
                RegVal = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(KeyName, False)
            End If

            If RegVal Is Nothing Then
                Return ""
            End If

            Valor = CStr(RegVal.GetValue(ValorName))

            Return Valor
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Save value string to Registry
    ''' </summary>
    ''' <param name="KeyName"></param>
    ''' <param name="ValueName"></param>
    ''' <param name="ValueString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WriteRegistryValue(ByVal KeyName As String, ByVal ValueName As String, ByVal ValueString As String) As Boolean

        Dim RK As Microsoft.Win32.RegistryKey
        Dim subRk As Microsoft.Win32.RegistryKey

        Try
            'Get the base first
            subRk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyName, True)

            If subRk Is Nothing Then
                RK = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyName)
            Else
                RK = subRk
            End If

            RK.SetValue(ValueName, ValueString)
            RK.Close()

        Catch ex As Exception

        End Try
    End Function

    Public Sub BuildAndOpenReport()

        Dim Mensaje As String
        Dim stCnx As String
        Dim valores As String
        Dim ubic As String
        Dim Archivo As String
        Dim text() As String
        Dim fsr As System.IO.FileStream
        Dim srLine As System.IO.StreamReader
        Dim lin As String
        Dim tercero As String
        Dim cuarto As String

        Try
            ' The shell target starts as ConfigFileName and grows with each tracked product's
            ' data, so its final text depends on which Track flags LoadRegistryState set.
            ubic = ConfigFileName
            valores = ""
            Mensaje = ""
            stCnx = ""

            If TrackPrimary Then
                ' The primary segment's opening text depends on ChannelName, followed by
                ' ApplicationFolder, the shared separator and EditionCode.
                If ChannelName = ResourceText.jl(10144) Then
                    valores = ResourceText.jl(12148) & ApplicationFolder & ResourceText.jl(12111) & CStr(EditionCode)
                Else
                    valores = ResourceText.jl(12109) & ApplicationFolder & ResourceText.jl(12111) & CStr(EditionCode)
                End If

                Try

                    ' An optional file beside the executable supplies extra pairs. Each line is
                    ' split on a resource separator, and its first two fields are appended to
                    ' stCnx, each followed by a joiner. A line with fewer than two fields throws,
                    ' and the inner Catch then skips the remaining lines and the deletion.
                    Archivo = Application.StartupPath & ResourceText.jl(12105)

                    If System.IO.File.Exists(Archivo) Then
                        srLine = Nothing
                        fsr = Nothing

                        stCnx = ResourceText.jl(12074)

                        fsr = System.IO.File.Open(Archivo, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                        srLine = New System.IO.StreamReader(fsr, System.Text.Encoding.Default)

                        While Not srLine.EndOfStream
                            lin = srLine.ReadLine()
                            text = Split(lin, ResourceText.jl(9336), -1, CompareMethod.Binary)
                            stCnx = stCnx & text(0) & ResourceText.jl(12068) & text(1) & ResourceText.jl(12068)
                        End While

                        fsr.Close()
                        srLine.Close()

                        Try
                            ' Deleted after reading, so its pairs are used once; a failed delete
                            ' is ignored.
                            System.IO.File.Delete(Archivo)
                        Catch ex As Exception
                        End Try

                    End If
                Catch ex As Exception
                End Try
            End If

            If TrackSecondary Then
                ' Each later segment is ApplicationFolder, the shared separator and a serial. It
                ' is joined to earlier text by a joiner that differs per product, and no joiner is
                ' added when nothing precedes it.
                If valores = "" Then
                    valores = valores & ApplicationFolder & ResourceText.jl(12111) & SecondarySerial
                Else
                    valores = valores & ResourceText.jl(12066) & ApplicationFolder & ResourceText.jl(12111) & SecondarySerial
                End If
            End If

            If TrackTertiary Then
                ' Uses PrimarySerial, which LoadRegistryState read from the tertiary key.
                tercero = ApplicationFolder & ResourceText.jl(12111) & PrimarySerial
                If valores = "" Then
                    valores &= tercero
                Else
                    valores = valores & ResourceText.jl(12092) & tercero
                End If
            End If

            If TrackQuaternary Then
                cuarto = ApplicationFolder & ResourceText.jl(12111) & QuaternarySerial
                If valores = "" Then
                    valores &= cuarto
                Else
                    valores = valores & ResourceText.jl(12086) & cuarto
                End If
            End If

            ' MachineId is always appended; when no product was tracked, it stands alone without
            ' the folder prefix.
            If valores = "" Then
                valores &= MachineId
            Else
                valores = valores & ResourceText.jl(12080) & ApplicationFolder & ResourceText.jl(12111) & MachineId
            End If

            ubic &= valores
            ' ubic has text whenever ConfigFileName or any segment has text, so the message box
            ' appears only when all of them are empty; stCnx is added after this check.
            If ubic <> "" Then
                OpenFileWithShell(ubic & stCnx)
            Else
                MsgBox(ResourceText.jl(12043), MsgBoxStyle.Information, ResourceText.jl(12026))
            End If


            If TrackPrimary Then
                ' After the open, today's compact date is written under CurrentUser for each
                ' tracked path, and for the backup path when BackupEnabled is set.
                WriteRegistryValue(PrimaryRegistryPath, ResourceText.jl(11969), FormatCompactDate(Today))
            End If

            If TrackSecondary Then
                WriteRegistryValue(SecondaryRegistryPath, ResourceText.jl(11969), FormatCompactDate(Today))
            End If

            If TrackTertiary Then
                WriteRegistryValue(TertiaryRegistryPath, ResourceText.jl(11969), FormatCompactDate(Today))
            End If

            If TrackQuaternary Then
                WriteRegistryValue(QuaternaryRegistryPath, ResourceText.jl(11969), FormatCompactDate(Today))
            End If

            If BackupEnabled Then
                WriteRegistryValue(BackupRegistryPath, ResourceText.jl(11969), FormatCompactDate(Today))
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "START PRODUCT"

    Public Sub LaunchRequestedProgram()
        Dim ProductStart As New Diagnostics.Process()
        Dim Run_Arg As String = ""

        Try
            ' RequestedAction is upper-cased and trimmed before matching, so only upper-case
            ' resource values can match. Five actions start the program path from the primary
            ' LocalMachine key, each with a different argument. The other three read other keys,
            ' append a suffix for two of them, and pass no argument.
            Select Case (RequestedAction.ToUpper().Trim())
                Case ResourceText.jl(9184)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(PrimaryRegistryPath, ResourceText.jl(11991), ResourceText.jl(10147))
                    Run_Arg = ResourceText.jl(11945)
                Case ResourceText.jl(9212)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(PrimaryRegistryPath, ResourceText.jl(11991), ResourceText.jl(10147))
                    Run_Arg = ResourceText.jl(11942)
                Case ResourceText.jl(9208)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(PrimaryRegistryPath, ResourceText.jl(11991), ResourceText.jl(10147))
                    Run_Arg = ResourceText.jl(11939)
                Case ResourceText.jl(9204)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(PrimaryRegistryPath, ResourceText.jl(11991), ResourceText.jl(10147))
                    Run_Arg = ResourceText.jl(11936)
                Case ResourceText.jl(9200)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(PrimaryRegistryPath, ResourceText.jl(11991), ResourceText.jl(10147))
                    Run_Arg = ResourceText.jl(11965)
                Case ResourceText.jl(9160)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(SecondaryRegistryPath, ResourceText.jl(11991), ResourceText.jl(10147))
                Case ResourceText.jl(9164)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(TertiaryRegistryPath, ResourceText.jl(11962), ResourceText.jl(10147)) & ResourceText.jl(11958)
                Case ResourceText.jl(9156)
                    ProductStart.StartInfo.FileName = ReadRegistryValue(QuaternaryRegistryPath, ResourceText.jl(11917), ResourceText.jl(10147)) & ResourceText.jl(11904)
            End Select

            ' An unmatched action leaves FileName empty, and a Nothing RequestedAction throws
            ' earlier. The Catch swallows both cases, so nothing starts and no message appears.
            Process.Start(ProductStart.StartInfo.FileName, Run_Arg)

        Catch ex As Exception
        End Try

    End Sub

    Public Function OpenFileWithShell(ByVal FilePath As String) As Boolean
        Dim startInfo As Diagnostics.ProcessStartInfo

        Try
            startInfo = New Diagnostics.ProcessStartInfo()

            With startInfo
                .FileName = FilePath
                .Verb = ResourceText.jl(11924)
            End With

            ' Starts the path with the resource verb. It returns True once the start succeeds;
            ' otherwise it shows the error text and returns False.
            Process.Start(startInfo)

            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

    End Function

#End Region

#Region "FUNCIONES EXTRAS SELDELOR-SELDARIO"


    Public Sub PaintGradientBackground(ByVal MyCon As Control, ByVal e As System.Windows.Forms.PaintEventArgs, ByVal YRectangle As Short, ByVal BordeRec As Short)
        ' Example: a 200 by 100 control with YRectangle 30 and BordeRec 5 gets a body gradient at
        ' (5,30,190,70), a left strip at (0,30,7,70) and a right strip at (195,30,5,70).
        Dim x As Short = BordeRec
        Dim y As Short = YRectangle
        Dim w As Integer = MyCon.Width - 2 * BordeRec
        Dim h As Integer = MyCon.Height - YRectangle

        ' degradé entre les 2 arrières plan
        Dim rect As New Rectangle(x, y, w, h)
        Dim b As New Drawing2D.LinearGradientBrush(rect, DarkBandColor, LightBandColor, Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(b, rect)
        b.Dispose()

        ' Rectangle left
        Dim rectL As Rectangle = New Rectangle(0, YRectangle, BordeRec + 2, MyCon.Height - YRectangle)
        ' The left strip is BordeRec+2 wide, so it covers two pixels of the body gradient.
        e.Graphics.FillRectangle(DarkBandBrush, rectL)

        ' Rectangle right
        Dim rectR As Rectangle = New Rectangle(MyCon.Width - BordeRec, YRectangle, BordeRec, MyCon.Height - YRectangle)
        e.Graphics.FillRectangle(LightBandBrush, rectR)

        ' With no header height, the header band and both separator lines are skipped.
        If YRectangle = 0 Then
            Exit Sub
        End If

        Dim rect3 As New Rectangle(BordeRec, 0, MyCon.Width - 2 * BordeRec, YRectangle)
        Dim b3 As New Drawing2D.LinearGradientBrush(rect3, Color.White, DarkBandColor, Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(b3, rect3)
        b3.Dispose()

        Dim rect4 As New Rectangle(0, 0, BordeRec + 2, YRectangle)
        e.Graphics.FillRectangle(Brushes.White, rect4)

        Dim rect5 As New Rectangle(MyCon.Width - BordeRec, 0, BordeRec, YRectangle)
        e.Graphics.FillRectangle(DarkBandBrush, rect5)

        ' Set Ligne en bas
        Dim rect2 As New Rectangle(0, YRectangle, MyCon.Width, 1)
        ' Two one-pixel lines are drawn at rows YRectangle and YRectangle+1, over the top rows of
        ' the body area painted earlier.
        Dim b2 As New Drawing2D.LinearGradientBrush(rect2, Color.White, SeparatorColor, Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(b2, rect2)
        b2.Dispose()

        ' Set Ligne en Top
        Dim rect6 As New Rectangle(0, YRectangle + 1, MyCon.Width, 1)
        Dim b6 As New Drawing2D.LinearGradientBrush(rect6, HighlightStartColor, HighlightEndColor, Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(b6, rect6)
        b6.Dispose()

    End Sub

    Public Function ParseCompactDate(ByVal value As String) As DateTime
        Dim result As DateTime
        Dim texto As String
        ' The resource culture decides how the rebuilt day, month, year text is parsed.
        Dim myCulture As System.Globalization.CultureInfo = New System.Globalization.CultureInfo(ResourceText.jl(11887))

        Try
            ' Empty or placeholder text returns the default DateTime, DateTime.MinValue, which
            ' IsTrialValid treats as a missing date; in VB string comparison, Nothing also equals
            ' "".
            If value = "" OrElse value = ResourceText.jl(12128) Then
                Return result
            End If

            ' Reads the FormatCompactDate layout: characters 1-4 year, 5-6 month, 7-8 day,
            ' rearranged as day, month, year with a resource separator. Shorter text gives shorter
            ' pieces from Mid and usually fails to parse.
            texto = Mid(value, 7, 2) & ResourceText.jl(10157) & Mid(value, 5, 2) & ResourceText.jl(10157) & Mid(value, 1, 4)

            result = DateTime.Parse(texto, myCulture)
        Catch ex As Exception
            ' Parse failures show a message box and return DateTime.MinValue, so callers never
            ' receive an exception from here.
            MsgBox(ex.Message)
        End Try

        Return result
    End Function

#End Region

    Public Function FormatCompactDate(ByVal dateToFilter As Date) As String

        Dim myStatus As String
        Dim mes As String
        Dim dia As String

        Try
            ' Builds the year followed by a two-character month and day. A single-digit month or
            ' day gets the placeholder resource text prefixed, so month 3 becomes two characters,
            ' which matches the fixed positions ParseCompactDate reads back with Mid.
            mes = CStr(dateToFilter.Month)

            If Len(mes) = 1 Then
                mes = ResourceText.jl(12128) & mes
            End If

            dia = CStr(dateToFilter.Day)

            If Len(dia) = 1 Then
                dia = ResourceText.jl(12128) & dia
            End If

            myStatus = CStr(dateToFilter.Year) & mes & dia

            Return myStatus

        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try
    End Function

End Module
