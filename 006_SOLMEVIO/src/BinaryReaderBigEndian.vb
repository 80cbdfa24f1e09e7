' Reads integers and a Date from a stream in big-endian order, most significant byte first, by
' adding one byte at a time to a running result and shifting that result left by eight bits. Every
' other read is inherited from BinaryReader and is left unchanged.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text

Public Class BinaryReaderBigEndian
    Inherits BinaryReader


    Public Sub New(ByVal input As Stream)
        MyBase.New(input)
    End Sub

    Public Sub New(ByVal input As Stream, ByVal encoding As Encoding)
        MyBase.New(input, encoding)
    End Sub

    ''' <summary>
    ''' This is declared Overloads, not Overrides, so the big-endian version runs only when the call
    ''' goes through a BinaryReaderBigEndian reference. For example, bytes 0x12 then 0x34 give
    ''' 0x1200 + 0x34 = 0x1234, which is 4660.
    ''' </summary>
    Public Overloads Function ReadUInt16() As UInt16
        Dim result As UInt16 = 0
        Dim ubyteRead As Byte

        ubyteRead = MyBase.ReadByte()
        result = ubyteRead
        result = result << 8
        ubyteRead = MyBase.ReadByte()
        result = CType(result + ubyteRead, UShort)

        Return result

    End Function

    Public Overloads Function ReadInt16() As Int16
        Dim result As Int16 = 0
        Dim ubyteRead As Byte

        ubyteRead = MyBase.ReadByte()
        result = ubyteRead
        result = CType(result << 8, Short)
        ubyteRead = MyBase.ReadByte()
        result = CType(result + ubyteRead, Short)

        Return result
    End Function

    Public Overloads Function ReadUInt32() As UInt32
        Dim result As UInt32 = 0
        Dim ubyteRead As Byte

        ' The shift is skipped after the fourth byte, so the first byte ends up in bits 24 to 31;
        ' bytes 00 00 01 02 give 258.
        For j As Integer = 0 To 3
            ubyteRead = MyBase.ReadByte()
            result = CType(result + ubyteRead, UInteger)
            If j < 3 Then
                result = result << 8
            End If

        Next

        Return result
    End Function

    Public Overloads Function ReadInt32() As Int32
        Dim result As Int32 = 0
        Dim ubyteRead As Byte

        For j As Integer = 0 To 3
            ubyteRead = MyBase.ReadByte
            result += ubyteRead
            If j < 3 Then
                result = CType(result << 8, Integer)
            End If

        Next
        Return result
    End Function

    ''' <summary>
    ''' Eight bytes are combined into a Long in the same way and passed to Date.FromBinary, so the
    ''' stream must hold a value in that binary Date format.
    ''' </summary>
    Public Function ReadDate() As Date
        Dim ubyteRead As Byte
        Dim result As Long = 0

        For j As Integer = 0 To 7
            ubyteRead = MyBase.ReadByte()
            result += ubyteRead
            If j < 7 Then
                result = CType(result << 8, Long)
            End If
        Next

        Return Date.FromBinary(result)
    End Function
End Class
