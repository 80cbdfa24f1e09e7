Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The project's resources (My/Resources.resx): the window icon and the logo SppCheckForm shows.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property frmIco() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("frmIco", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property HgrLogo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HgrLogo", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
