' Stand-in for Word automation (namespace Microsoft.Office.Interop.Word), which can't be had here.
' A plain stand-in for the host program: there is no Word behind it, so it reports no name, version or
' build, is never visible, and Quit only marks it as ended.
Namespace Microsoft.Office.Interop.Word

    Partial Public Class Application
        Private _quit As Boolean

        ''' <summary>The application object itself, as the host gives it.</summary>
        Public ReadOnly Property Application As Application
            Get
                Return If(_quit, Nothing, Me)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property Build As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Property Visible As Boolean

        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing)
            _quit = True
            Visible = False
        End Sub
    End Class

End Namespace
