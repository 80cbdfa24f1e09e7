' Stand-in for Word automation (namespace Microsoft.Office.Interop.Word): the document variables
' 002_Wegweiser's clsFormularausgabe writes the chosen contact, site/object and recipient into.
' They only hold what is set on them.
Namespace Microsoft.Office.Interop.Word

    Partial Public Class Document
        Public ReadOnly Property Variables As New Variables
    End Class

    Public Class Variables
        Private ReadOnly _Liste As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The variable of that name; like Word, reading a missing one fails.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Variable
            Get
                Return _Liste(CStr(Index))
            End Get
        End Property

        Public Function Add(ByVal Name As String, Optional ByVal Value As Object = Nothing) As Variable
            Dim v As New Variable With {.Name = Name, .Value = If(Value Is Nothing, "", CStr(Value))}
            _Liste.Add(Name, v)
            Return v
        End Function
    End Class

    Public Class Variable
        Public Property Name As String
        Public Property Value As String
    End Class

End Namespace
