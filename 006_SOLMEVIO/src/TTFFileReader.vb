''' <summary>
''' Finds a TrueType font's file through the Windows registry and reads from it the PostScript name,
''' a glyph id for each character code 0 to 255, and the bounding-box width of each of those glyphs.
''' ReadFile drives everything: it resolves the file name, opens one big-endian reader, reads the
''' table directory to record where the name, cmap, head, maxp, loca and glyf tables sit, then reads
''' each table found in a fixed order. The order matters because later readers use earlier results:
''' the glyph-id walk needs the cmap encoding offsets, loca needs the glyph count from maxp and the
''' offset format from head, and the width pass needs both the glyph-id map and the loca offsets.
''' All readers share the one stream and seek to absolute file positions, so none relies on where
''' the previous one stopped.
''' </summary>
Public Class TTFFileReader

    ' http://developer.apple.com/fonts/TTRefMan/RM06/index.html
    ' http://www.microsoft.com/typography/specs/
    ' http://support.microsoft.com/kb/243124/de

    ' spezifische Informationen von TrueType-Fonts
    ' finden sich in der Registry

    '[HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts]

    '"Times-Bold (TrueType)"="timesbd.ttf"
    'Name ist Name des Fonts und "(TrueType)" als Suffix
    'Wert ist Name des Font-Datei (ohne Pfad)

    '[HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders]
    '"Fonts"="C:\\WINDOWS\\Fonts"

    Private m_objReader As BinaryReaderBigEndian
    ''' <summary>
    ''' Overwritten by FindFontInRegistry on every ReadFile, so a value set through Filename
    ''' beforehand does not choose the file that is opened.
    ''' </summary>
    Private m_Filename As String
    ''' <summary>
    ''' Used as the registry value name, with " (TrueType)" appended, to look up the font file.
    ''' </summary>
    Private m_FontName As String

    ''' <summary>
    ''' Filled from the naming table's record with name ID 6; if none exists, it keeps whatever
    ''' value it already had.
    ''' </summary>
    Private m_FontPostScriptName As String

    Private m_TableDirectory As TTFTableDirectory
    Private m_NamingTable As TTFNamingTable
    Private m_cmapTable As TTFcmapTable
    Private m_headTable As TTFheadTable
    Private m_maxpTable As TTFmaxpTable
    Private m_locaTable As TTFlocaTable

    ''' <summary>
    ''' Each of these index fields holds an index into the table directory entries, or -1 when the
    ''' table was not found; ReadFile reads a table only when its index is above -1.
    ''' </summary>
    Private m_idxNamingTable As Integer = -1
    Private m_idxcmapTable As Integer = -1
    Private m_idxmaxpTable As Integer = -1
    Private m_idxlocaTable As Integer = -1
    Private m_idxheadTable As Integer = -1
    Private m_idxglyfTable As Integer = -1

    ''' <summary>
    ''' Glyph id per character code, filled only from a platform 3 / encoding 1 cmap subtable; codes
    ''' stay 0 (the missing glyph) when no such subtable exists.
    ''' </summary>
    Private m_mapANSIToGlyphId(255) As UInt16
    ''' <summary>
    ''' xMax minus xMin of each code's glyph in font units; stays 0 for glyphs without outline data.
    ''' </summary>
    Private m_breiteANSI(255) As UInt16

    ''' <summary>
    ''' Name ID that marks the PostScript name record in the naming table.
    ''' </summary>
    Private Const c_NameIDPostScript As UInt16 = 6

    Public Property Filename() As String
        Get
            Return m_Filename
        End Get
        Set(value As String)
            m_Filename = value
        End Set
    End Property

    Public Property Fontname() As String
        Get
            Return m_FontName
        End Get
        Set(value As String)
            m_FontName = value
        End Set
    End Property

    Public ReadOnly Property PostScriptName() As String
        Get
            Return m_FontPostScriptName
        End Get
    End Property

    ''' <summary>
    ''' Throws when the font name has no registry entry; otherwise opens the file and fills the
    ''' fields above, reading only the tables whose tags the directory contains.
    ''' </summary>
    Public Sub ReadFile()
        If Not FindFontInRegistry() Then
            Dim objException As New System.Exception("Font konnte nicht in der Registry gefunden werden.")
            Throw objException
        End If
        ' FileShare.Read lets other processes keep reading the font file while it is open here.
        m_objReader = New BinaryReaderBigEndian(System.IO.File.Open(m_Filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read))
        Try

        ' Fresh arrays on every call, so codes not reached by a later read do not keep values from
        ' a previous file.
        Me.m_breiteANSI = New UInt16(255) {}
        Me.m_mapANSIToGlyphId = New UInt16(255) {}

        ' Must come first: it reads from stream position 0, which is where the file was just
        ' opened, and sets every table index used below.
        Me.LiesTableDirectory()

        If Me.m_idxNamingTable > -1 Then
            Me.LiesNamingTable()
        End If

        ' The glyph-id walk needs the encoding records read by LiescmapTable, so both run
        ' together.
        If Me.m_idxcmapTable > -1 Then
            Me.LiescmapTable()
            Me.LiesGlyphIdArray()
        End If

        If Me.m_idxheadTable > -1 Then
            Me.LiesheadTable()
        End If

        If Me.m_idxmaxpTable > -1 Then
            Me.LiesmaxpTable()
        End If

        ' LieslocaTable sizes its array from maxp and picks the offset format from head, so those
        ' two reads must have run before it.
        If Me.m_idxlocaTable > -1 Then
            Me.LieslocaTable()
        End If


        ' Runs last because it indexes the loca offsets with glyph ids from the cmap walk.
        If Me.m_idxglyfTable > -1 Then
            Me.LiesZeichenBreiteANSI()
        End If
        Finally
            ' Closing the base stream also ends use of the big-endian reader wrapped around it.
            m_objReader.BaseStream.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True and sets m_Filename to a full path when the registry lists the font; otherwise
    ''' clears m_Filename and returns False.
    ''' </summary>
    Private Function FindFontInRegistry() As Boolean
        Dim objRegKey As Microsoft.Win32.RegistryKey
        ' NT-family systems keep the font list under "Windows NT"; other platforms use the plain
        ' "Windows" key.
        If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
            objRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts", False)
        Else
            objRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Fonts", False)
        End If

        Dim objRegKeyName As Object = objRegKey.GetValue(m_FontName & " (TrueType)")
        objRegKey.Close()
        If Not objRegKeyName Is Nothing Then
            m_Filename = objRegKeyName.ToString()
            ' InStr returns 0 when there is no backslash, meaning the registry holds a bare file
            ' name that must be prefixed with the fonts folder.
            If InStr(m_Filename, "\") = 0 Then
                m_Filename = GetFontDirectory() & "\" & m_Filename
            End If
            Return True
        Else
            m_Filename = ""
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the per-user Shell Folders "Fonts" entry and returns an empty string when that value
    ''' is missing.
    ''' </summary>
    Private Function GetFontDirectory() As String
        Dim objRegKey As Microsoft.Win32.RegistryKey
        objRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", False)
        Dim objRegKeyName As Object = objRegKey.GetValue("Fonts")
        objRegKey.Close()
        If Not objRegKeyName Is Nothing Then
            Return objRegKeyName.ToString()
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Reads the 12-byte offset table at the start of the file, then numTables records of 16 bytes
    ''' each (tag, checksum, offset, length).
    ''' </summary>
    Private Sub LiesTableDirectory()
        If m_objReader Is Nothing Then Exit Sub

        Dim bTag(3) As Byte
        Dim bShort(1) As Byte

        Me.m_TableDirectory = New TTFTableDirectory
        Me.m_TableDirectory.sfntVersion = m_objReader.ReadInt32()     ' 4 bytes
        Me.m_TableDirectory.numTables = m_objReader.ReadUInt16()      ' 2 bytes
        Me.m_TableDirectory.searchRange = m_objReader.ReadUInt16()    ' 2 bytes
        Me.m_TableDirectory.entrySelector = m_objReader.ReadUInt16()  ' 2 bytes 
        Me.m_TableDirectory.rangeShift = m_objReader.ReadUInt16()       ' 2 bytes

        ' Reset here so that tables absent from this file do not keep indexes from an earlier
        ' read.
        Me.m_idxNamingTable = -1
        Me.m_idxcmapTable = -1
        Me.m_idxmaxpTable = -1
        Me.m_idxlocaTable = -1
        Me.m_idxheadTable = -1
        Me.m_idxglyfTable = -1

        Me.m_TableDirectory.entries = New TTFTableDirectoryEntry(Me.m_TableDirectory.numTables - 1) {}
        Dim i As UInt16
        ' 16 Bytes für Eintrag
        For i = 1 To Me.m_TableDirectory.numTables
            Me.m_TableDirectory.entries(i - 1) = New TTFTableDirectoryEntry
            ' Tag als String Feld, 4 bytes
            For j As UInt16 = 0 To 3
                ' Builds the four-character tag one byte at a time; table tags are ASCII, so they
                ' compare directly with strings such as "cmap".
                Me.m_TableDirectory.entries(i - 1).tag = Me.m_TableDirectory.entries(i - 1).tag & Chr(m_objReader.ReadByte())
            Next j

            ' Checksum, 4 bytes
            Me.m_TableDirectory.entries(i - 1).checkSum = m_objReader.ReadUInt32()

            ' offset, 4 bytes
            Me.m_TableDirectory.entries(i - 1).offset = m_objReader.ReadUInt32()

            ' length, 4 bytes
            Me.m_TableDirectory.entries(i - 1).length = m_objReader.ReadUInt32()

            ' If a tag occurred twice, the later entry's index would win.
            If Me.m_TableDirectory.entries(i - 1).tag = "name" Then
                Me.m_idxNamingTable = i - 1
            End If
            If Me.m_TableDirectory.entries(i - 1).tag = "cmap" Then
                Me.m_idxcmapTable = i - 1
            End If

            If Me.m_TableDirectory.entries(i - 1).tag = "head" Then
                Me.m_idxheadTable = i - 1
            End If
            If Me.m_TableDirectory.entries(i - 1).tag = "maxp" Then
                Me.m_idxmaxpTable = i - 1
            End If
            If Me.m_TableDirectory.entries(i - 1).tag = "loca" Then
                Me.m_idxlocaTable = i - 1
            End If
            If Me.m_TableDirectory.entries(i - 1).tag = "glyf" Then
                Me.m_idxglyfTable = i - 1
            End If

        Next i
    End Sub

    ''' <summary>
    ''' Reads the head fields in file order; only indexToLocFormat is used afterwards, by
    ''' LieslocaTable.
    ''' </summary>
    Private Sub LiesheadTable()
        Debug.Assert(Not Me.m_objReader Is Nothing)
        If m_objReader Is Nothing Then Exit Sub

        ' The assert only fires in debug builds; in release builds the following line returns
        ' early instead.
        Debug.Assert((Me.m_idxheadTable > -1) And (Me.m_idxheadTable < Me.m_TableDirectory.numTables))
        If Me.m_idxheadTable < 0 Then Exit Sub

        Me.m_objReader.BaseStream.Seek(Me.m_TableDirectory.entries(Me.m_idxheadTable).offset, IO.SeekOrigin.Begin)
        Me.m_headTable = New TTFheadTable

        ' Version 16.16 dezimal, 4 byte
        Me.m_headTable.VersionNumber = Me.m_objReader.ReadUInt32()

        ' Wert 16.16 dezimal, 4 byte
        Me.m_headTable.fontRevision = Me.m_objReader.ReadUInt32()

        ' Unsigned long - unsigned long    
        Me.m_headTable.checkSumAdjustment = Me.m_objReader.ReadUInt32()

        ' Unsigned long - unsigned long    
        Me.m_headTable.magicNumber = Me.m_objReader.ReadUInt32()

        ' Unsigned short - unsigned short    
        Me.m_headTable.flags = Me.m_objReader.ReadUInt16()

        ' unsigned short - unsigned short      
        Me.m_headTable.unitsPerEm = Me.m_objReader.ReadUInt16()

        ' long int      8 bytes in GMT
        Me.m_headTable.created = Me.m_objReader.ReadDate()

        ' long int      8 bytes in GMT
        Me.m_headTable.modified = Me.m_objReader.ReadDate()

        ' Summe 16 Bytes

        ' FWord - "FWord" = signed integer
        m_headTable.xMin = Me.m_objReader.ReadInt16()

        ' FWord - "FWord" = signed integer
        m_headTable.yMin = Me.m_objReader.ReadInt16()

        ' FWord - "FWord" = signed integer
        m_headTable.xMax = Me.m_objReader.ReadInt16()

        ' FWord - "FWord" = signed integer
        Me.m_headTable.yMax = Me.m_objReader.ReadInt16()

        ' Summe 8 Bytes
        ' Unsigned short - unsigned short      
        Me.m_headTable.macStyle = Me.m_objReader.ReadUInt16()

        ' Unsigned short - unsigned short      
        Me.m_headTable.lowestRecPPEM = Me.m_objReader.ReadUInt16()

        ' short - short   
        Me.m_headTable.fontDirectionHint = Me.m_objReader.ReadInt16()

        ' short - short   
        Me.m_headTable.indexToLocFormat = Me.m_objReader.ReadInt16()

        ' Summe 2*2=4 Bytes
        ' short - short   
        Me.m_headTable.glyphDataFormat = Me.m_objReader.ReadInt16()
    End Sub

    ''' <summary>
    ''' Of the maxp fields, only numGlyphs is used later, to size and fill the loca offsets.
    ''' </summary>
    Private Sub LiesmaxpTable()
        Debug.Assert(Not Me.m_objReader Is Nothing)

        If m_objReader Is Nothing Then Exit Sub
        Debug.Assert((Me.m_idxmaxpTable > -1) And (Me.m_idxmaxpTable < Me.m_TableDirectory.numTables))
        If Me.m_idxmaxpTable < 0 Then Exit Sub

        Me.m_objReader.BaseStream.Seek(Me.m_TableDirectory.entries(Me.m_idxmaxpTable).offset, IO.SeekOrigin.Begin)

        Me.m_maxpTable = New TTFmaxpTable
        Me.m_maxpTable.VersionNumber = Me.m_objReader.ReadUInt32()
        Me.m_maxpTable.numGlyphs = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxPoints = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxContours = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxCompositePoints = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxCompositeContours = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxZones = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxTwilightPoints = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxStorage = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxFunctionDefs = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxInstructionDefs = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxStackElements = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxSizeOfInstructions = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxComponentElements = Me.m_objReader.ReadUInt16()
        Me.m_maxpTable.maxComponentDepth = Me.m_objReader.ReadUInt16()
    End Sub

    ''' <summary>
    ''' Reads the 6-byte naming header and the 12-byte name records first, then seeks to each
    ''' record's string, because the string reads move the stream away from the record array.
    ''' </summary>
    Private Sub LiesNamingTable()
        Debug.Assert(Not Me.m_objReader Is Nothing)

        If m_objReader Is Nothing Then Exit Sub

        Debug.Assert((Me.m_idxNamingTable > -1) And (Me.m_idxNamingTable < Me.m_TableDirectory.numTables))
        If Me.m_idxNamingTable < 0 Then Exit Sub

        Me.m_NamingTable = New TTFNamingTable

        Me.m_objReader.BaseStream.Seek(Me.m_TableDirectory.entries(Me.m_idxNamingTable).offset, IO.SeekOrigin.Begin)

        Me.m_NamingTable.formatSelector = Me.m_objReader.ReadUInt16()
        Me.m_NamingTable.countRecords = Me.m_objReader.ReadUInt16()
        Me.m_NamingTable.offsetStringStorage = Me.m_objReader.ReadUInt16()


        Me.m_NamingTable.records = New TTFNameRecord(Me.m_NamingTable.countRecords - 1) {}

        For i As Integer = 1 To Me.m_NamingTable.countRecords
            Me.m_NamingTable.records(i - 1) = New TTFNameRecord
            Me.m_NamingTable.records(i - 1).platformID = Me.m_objReader.ReadUInt16()
            Me.m_NamingTable.records(i - 1).encodingID = Me.m_objReader.ReadUInt16()
            Me.m_NamingTable.records(i - 1).languageID = Me.m_objReader.ReadUInt16()
            Me.m_NamingTable.records(i - 1).nameID = Me.m_objReader.ReadUInt16()
            Me.m_NamingTable.records(i - 1).stringLength = Me.m_objReader.ReadUInt16()
            Me.m_NamingTable.records(i - 1).stringOffset = Me.m_objReader.ReadUInt16()
        Next i

        ' A string's position is table offset + string storage offset + the record's own offset,
        ' e.g. 5000 + 300 + 40 = 5340.
        Dim pos As UInt32 ' wegen der Adressierung
        Dim b As Byte     ' eine Datei kann theoretisch bis zu 4 gb groß sein
        For i As Integer = 1 To Me.m_NamingTable.countRecords
            pos = Me.m_TableDirectory.entries(Me.m_idxNamingTable).offset
            pos = pos + Me.m_NamingTable.offsetStringStorage
            pos = pos + Me.m_NamingTable.records(i - 1).stringOffset
            Me.m_objReader.BaseStream.Seek(pos, IO.SeekOrigin.Begin)
            ' Zero bytes are dropped, so a UTF-16 big-endian string of ASCII characters, bytes 00
            ' 41 00 42, comes out as "AB".
            For j As Integer = 1 To Me.m_NamingTable.records(i - 1).stringLength
                b = Me.m_objReader.ReadByte()
                If b <> 0 Then
                    Me.m_NamingTable.records(i - 1).value = Me.m_NamingTable.records(i - 1).value & Chr(b)
                End If
            Next j

            ' If several records carry name ID 6, the last one read wins.
            If Me.m_NamingTable.records(i - 1).nameID = c_NameIDPostScript Then
                Me.m_FontPostScriptName = Me.m_NamingTable.records(i - 1).value
            End If

        Next i


    End Sub

    ''' <summary>
    ''' Reads the cmap version, the record count and one 8-byte record per encoding; the subtables
    ''' themselves are parsed by LiesGlyphIdArray.
    ''' </summary>
    Private Sub LiescmapTable()
        Debug.Assert(Not Me.m_objReader Is Nothing)

        If m_objReader Is Nothing Then Exit Sub

        Debug.Assert((Me.m_idxcmapTable > -1) And (Me.m_idxcmapTable < Me.m_TableDirectory.numTables))
        If Me.m_idxcmapTable < 0 Then Exit Sub

        Me.m_cmapTable = New TTFcmapTable
        ' Version
        Me.m_objReader.BaseStream.Seek(Me.m_TableDirectory.entries(Me.m_idxcmapTable).offset, IO.SeekOrigin.Begin)
        Me.m_cmapTable.VersionNumber = Me.m_objReader.ReadUInt16()
        Me.m_cmapTable.NumberOfEncodingTables = Me.m_objReader.ReadUInt16()

        Me.m_cmapTable.EncodingTables = New TTFEncodingTable(Me.m_cmapTable.NumberOfEncodingTables - 1) {}

        For i As Integer = 0 To Me.m_cmapTable.NumberOfEncodingTables - 1
            Me.m_cmapTable.EncodingTables(i) = New TTFEncodingTable
            Me.m_cmapTable.EncodingTables(i).PlatformID = Me.m_objReader.ReadUInt16()
            Me.m_cmapTable.EncodingTables(i).EncodingID = Me.m_objReader.ReadUInt16()
            Me.m_cmapTable.EncodingTables(i).offset = Me.m_objReader.ReadUInt32()
        Next i
    End Sub

    ''' <summary>
    ''' For each code, seeks to its glyph in glyf and reads the 10-byte glyph header to get the
    ''' bounding box; this is the ink width, not an advance width.
    ''' </summary>
    Private Sub LiesZeichenBreiteANSI()
        Debug.Assert(Not Me.m_objReader Is Nothing)

        If m_objReader Is Nothing Then Exit Sub

        Debug.Assert((Me.m_idxNamingTable > -1) And (Me.m_idxNamingTable < Me.m_TableDirectory.numTables))
        If Me.m_idxglyfTable < 0 Then Exit Sub

        Dim iGlyphId As UInt16

        Dim objGlyphData As TTFGlyphData

        For i As Integer = 0 To 255
            ' Equal loca offsets for a glyph and the next glyph mean it has no outline data (a
            ' space, for example), so its width stays 0; glyphId + 1 is valid because loca holds
            ' numGlyphs + 1 offsets.
            If Me.m_locaTable.offsets(Me.m_mapANSIToGlyphId(i)) = Me.m_locaTable.offsets(Me.m_mapANSIToGlyphId(i) + 1) Then Continue For

            Dim pos As Int64
            ' Loca offsets are relative to the glyf table, so the glyf table offset is added, e.g.
            ' 20000 + 1536 = 21536.
            pos = Me.m_TableDirectory.entries(Me.m_idxglyfTable).offset
            pos = pos + Me.m_locaTable.offsets(Me.m_mapANSIToGlyphId(i))

            Me.m_objReader.BaseStream.Seek(pos, IO.SeekOrigin.Begin)
            objGlyphData.numberOfContours = Me.m_objReader.ReadInt16()
            objGlyphData.xMin = Me.m_objReader.ReadInt16()
            objGlyphData.yMin = Me.m_objReader.ReadInt16()
            objGlyphData.xMax = Me.m_objReader.ReadInt16()
            objGlyphData.yMax = Me.m_objReader.ReadInt16()

            ' Example: xMin 50 and xMax 1050 give a width of 1000 font units.
            m_breiteANSI(i) = CShort(objGlyphData.xMax - objGlyphData.xMin)
        Next i


    End Sub

    ''' <summary>
    ''' Reads numGlyphs + 1 offsets; the extra final entry marks the end of the last glyph, so a
    ''' glyph's length is the difference between neighbouring entries.
    ''' </summary>
    Private Sub LieslocaTable()
        Debug.Assert(Not Me.m_objReader Is Nothing)

        If m_objReader Is Nothing Then Exit Sub
        Debug.Assert((Me.m_idxlocaTable > -1) And (Me.m_idxlocaTable < Me.m_TableDirectory.numTables))
        If Me.m_idxlocaTable < 0 Then Exit Sub

        Me.m_locaTable = New TTFlocaTable

        ' Anzahl Glyphs des Fonts 
        ' bei Short-Format: abzüglich eins
        ReDim Me.m_locaTable.offsets(0 To Me.m_maxpTable.numGlyphs)

        Me.m_objReader.BaseStream.Seek(Me.m_TableDirectory.entries(Me.m_idxlocaTable).offset, IO.SeekOrigin.Begin)

        For i As UInt16 = 0 To Me.m_maxpTable.numGlyphs
            If Me.m_headTable.indexToLocFormat = 0 Then
                ' 0 for short offsets, 1 for long.
                ' offset (short format) = x2
                Me.m_locaTable.offsets(i) = CType(Me.m_objReader.ReadUInt16() * 2, UInt32)
            End If
            ' Any format value other than 0 or 1 leaves every offset at 0.
            If Me.m_headTable.indexToLocFormat = 1 Then
                ' 0 for short offsets, 1 for long.
                Me.m_locaTable.offsets(i) = CType(Me.m_objReader.ReadUInt32(), UInt32)
            End If
        Next i


    End Sub

    ''' <summary>
    ''' Parses each platform 3 / encoding 1 cmap subtable as the segment-mapping layout and maps
    ''' codes 0 to 255, looked up as Unicode code points U+0000 to U+00FF, to glyph ids; a later
    ''' matching subtable overwrites an earlier one.
    ''' </summary>
    Private Sub LiesGlyphIdArray()
        Dim wert As UInt16
        Dim wseg As UInt16
        Dim j As Integer
        Dim pos As UInt32
        Dim j1 As Int64
        Dim j3 As Int64
        Dim segm As TTFSegmentMappingToDeltaValues

        For i As Integer = 0 To Me.m_cmapTable.NumberOfEncodingTables - 1
            ' 1.3.1 einlesen
            If Me.m_cmapTable.EncodingTables(i).PlatformID = 3 And Me.m_cmapTable.EncodingTables(i).EncodingID = 1 Then
                ' PlatformId 3, EnconditingId 1 
                pos = Me.m_TableDirectory.entries(Me.m_idxcmapTable).offset + Me.m_cmapTable.EncodingTables(i).offset
                Me.m_objReader.BaseStream.Seek(pos, IO.SeekOrigin.Begin)
                segm = New TTFSegmentMappingToDeltaValues
                segm.format = Me.m_objReader.ReadUInt16()
                segm.length = Me.m_objReader.ReadUInt16()
                segm.version = Me.m_objReader.ReadUInt16()
                segm.segCountX2 = Me.m_objReader.ReadUInt16()
                ' segCountX2 is twice the segment count, so halving it gives the length of each of
                ' the four segment arrays.
                wseg = CType(segm.segCountX2 / 2, System.UInt16)

                segm.searchRange = Me.m_objReader.ReadUInt16()
                segm.entrySelector = Me.m_objReader.ReadUInt16()
                segm.rangeShift = Me.m_objReader.ReadUInt16()

                segm.endCount = New UInt16(wseg - 1) {}
                For j = 0 To wseg - 1
                    segm.endCount(j) = Me.m_objReader.ReadUInt16()
                Next j

                segm.reservedPad = Me.m_objReader.ReadUInt16()

                segm.startCount = New UInt16(wseg - 1) {}
                For j = 0 To wseg - 1
                    segm.startCount(j) = Me.m_objReader.ReadUInt16()
                Next j

                segm.idDelta = New UInt16(wseg - 1) {}
                For j = 0 To wseg - 1
                    segm.idDelta(j) = Me.m_objReader.ReadUInt16()
                Next j

                ' Längen genau beachten
                j1 = Me.m_objReader.BaseStream.Position

                segm.idRangeOffset = New UInt16(wseg - 1) {}
                For j = 0 To wseg - 1
                    segm.idRangeOffset(j) = Me.m_objReader.ReadUInt16()
                Next j

                ' Each code is mapped on its own, always searching from the first segment.
                For wert = 0 To 255
                    j = 0
                    ' Suche je ANSI-Wert den passenden Range
                    Do While segm.endCount(j) < wert
                        j = j + 1
                    Loop

                    ' A start above the code means the code falls in a gap between segments and
                    ' maps to glyph 0.
                    If segm.startCount(j) <= wert Then
                        If segm.idRangeOffset(j) <> 0 Then
                            ' Address = element position (j1 + j*2) + idRangeOffset + (code -
                            ' start)*2; e.g. j1 1000, j 2, idRangeOffset 20, start 65, code 70:
                            ' 1000 + 4 + 20 + 10 = 1034.
                            j3 = CType(segm.idRangeOffset(j), Int64) + (CType(wert, Int64) - CType(segm.startCount(j), Int64)) * 2 + j1 + j * 2
                            Me.m_objReader.BaseStream.Seek(j3, System.IO.SeekOrigin.Begin)
                            Me.m_mapANSIToGlyphId(wert) = Me.m_objReader.ReadUInt16()
                            ' A 0 read from the glyph array stays the missing glyph; other values
                            ' get idDelta added modulo 65536, e.g. 10 + 65530 = 65540, giving 4.
                            If Me.m_mapANSIToGlyphId(wert) <> 0 Then
                                Me.m_mapANSIToGlyphId(wert) = (CType(Me.m_mapANSIToGlyphId(wert), Int64) + segm.idDelta(j)) Mod 65536
                            End If
                        Else
                            ' Without a range offset the glyph is code + idDelta modulo 65536, so
                            ' an idDelta of 65507 maps code 65 to 65572 - 65536 = 36.
                            Me.m_mapANSIToGlyphId(wert) = (wert + CType(segm.idDelta(j), Int64)) Mod 65536
                        End If
                    Else
                        Me.m_mapANSIToGlyphId(wert) = 0
                    End If

                Next wert
            End If

        Next i
    End Sub

End Class
