' The tables of a TrueType file as TTFFileReader reads them, field by field in file order
' (http://www.microsoft.com/typography/specs/). All values are big-endian in the file.

''' <summary>
''' Offset table at the start of the file, followed by one entry per table.
''' </summary>
Public Structure TTFTableDirectory
    Public sfntVersion As Int32
    Public numTables As UInt16
    Public searchRange As UInt16
    Public entrySelector As UInt16
    Public rangeShift As UInt16
    Public entries() As TTFTableDirectoryEntry
End Structure

''' <summary>
''' One table of the file: its 4-character tag, checksum, and offset and length in bytes.
''' </summary>
Public Structure TTFTableDirectoryEntry
    Public tag As String
    Public checkSum As UInt32
    Public offset As UInt32
    Public length As UInt32
End Structure

''' <summary>
''' The "name" table: its header and name records.
''' </summary>
Public Structure TTFNamingTable
    Public formatSelector As UInt16
    Public countRecords As UInt16
    Public offsetStringStorage As UInt16
    Public records() As TTFNameRecord
End Structure

''' <summary>
''' One name record; value holds the string read from the string storage.
''' </summary>
Public Structure TTFNameRecord
    Public platformID As UInt16
    Public encodingID As UInt16
    Public languageID As UInt16
    Public nameID As UInt16
    Public stringLength As UInt16
    Public stringOffset As UInt16
    Public value As String
End Structure

''' <summary>
''' The "cmap" table header and its encoding records.
''' </summary>
Public Structure TTFcmapTable
    Public VersionNumber As UInt16
    Public NumberOfEncodingTables As UInt16
    Public EncodingTables() As TTFEncodingTable
End Structure

''' <summary>
''' One encoding record of "cmap"; offset counts from the start of the cmap table.
''' </summary>
Public Structure TTFEncodingTable
    Public PlatformID As UInt16
    Public EncodingID As UInt16
    Public offset As UInt32
End Structure

''' <summary>
''' The "head" table.
''' </summary>
Public Structure TTFheadTable
    Public VersionNumber As UInt32
    Public fontRevision As UInt32
    Public checkSumAdjustment As UInt32
    Public magicNumber As UInt32
    Public flags As UInt16
    Public unitsPerEm As UInt16
    Public created As Date
    Public modified As Date
    Public xMin As Int16
    Public yMin As Int16
    Public xMax As Int16
    Public yMax As Int16
    Public macStyle As UInt16
    Public lowestRecPPEM As UInt16
    Public fontDirectionHint As Int16
    Public indexToLocFormat As Int16
    Public glyphDataFormat As Int16
End Structure

''' <summary>
''' The "maxp" table.
''' </summary>
Public Structure TTFmaxpTable
    Public VersionNumber As UInt32
    Public numGlyphs As UInt16
    Public maxPoints As UInt16
    Public maxContours As UInt16
    Public maxCompositePoints As UInt16
    Public maxCompositeContours As UInt16
    Public maxZones As UInt16
    Public maxTwilightPoints As UInt16
    Public maxStorage As UInt16
    Public maxFunctionDefs As UInt16
    Public maxInstructionDefs As UInt16
    Public maxStackElements As UInt16
    Public maxSizeOfInstructions As UInt16
    Public maxComponentElements As UInt16
    Public maxComponentDepth As UInt16
End Structure

''' <summary>
''' The "loca" table: numGlyphs + 1 offsets into "glyf", in bytes.
''' </summary>
Public Structure TTFlocaTable
    Public offsets() As UInt32
End Structure

''' <summary>
''' The header of one glyph in "glyf": contour count and bounding box.
''' </summary>
Public Structure TTFGlyphData
    Public numberOfContours As Int16
    Public xMin As Int16
    Public yMin As Int16
    Public xMax As Int16
    Public yMax As Int16
End Structure

''' <summary>
''' A cmap subtable of format 4 (segment mapping to delta values).
''' </summary>
Public Structure TTFSegmentMappingToDeltaValues
    Public format As UInt16
    Public length As UInt16
    Public version As UInt16
    Public segCountX2 As UInt16
    Public searchRange As UInt16
    Public entrySelector As UInt16
    Public rangeShift As UInt16
    Public endCount() As UInt16
    Public reservedPad As UInt16
    Public startCount() As UInt16
    Public idDelta() As UInt16
    Public idRangeOffset() As UInt16
End Structure
