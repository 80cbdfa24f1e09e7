' Stand-in for Outlook automation (namespace Microsoft.Office.Interop.Outlook), which can't be had here.
' A plain stand-in for the host program: there is no Outlook behind it, so it reports no version.
Namespace Microsoft.Office.Interop.Outlook

    Partial Public Class Application

        ''' <summary>The application object itself, as the host gives it.</summary>
        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return String.Empty
            End Get
        End Property
    End Class

End Namespace
