' Builds module labels by joining a looked-up prefix, picked by the number's size, to the number,
' and gives a fixed limit of 999 for two module ranges.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class clsAModule
    Public Shared Function GetMaxModule() As Integer
        GetMaxModule = 999
    End Function

    Public Shared Function GBModulBez(ByVal vz As Integer) As String
        ' Cases are tested in order, so 7 takes the first prefix, 42 the second and 150 the third;
        ' negative numbers also take the first.
        Select Case vz
            Case Is < 10
                Return ResourceStrings.LookupString(42749) & vz
            Case Is < 100
                Return ResourceStrings.LookupString(42745) & vz
            Case Else
                Return ResourceStrings.LookupString(47873) & vz
        End Select
    End Function

    Public Shared Function GetMaxSGPModule() As Long
        GetMaxSGPModule = 999
    End Function

    Public Shared Function DescribeLongModule(ByVal vz As Long) As String
        ' Same banding as GBModulBez, for Long values with other lookup keys.
        Select Case vz
            Case Is < 10
                Return ResourceStrings.LookupString(42726) & vz
            Case Is < 100
                Return ResourceStrings.LookupString(42721) & vz
            Case Else
                Return ResourceStrings.LookupString(21867) & vz
        End Select
    End Function
End Class
