Option Strict On
Option Explicit On

' The part's resources: texts of its messages and blank placeholder images for its buttons and windows.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Gefährdungsbeurteilungen.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Kontrolle() As String
            Get
                Return ResourceManager.GetString("Kontrolle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatensatzEinfügen() As String
            Get
                Return ResourceManager.GetString("DatensatzEinfügen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatensatzLesen() As String
            Get
                Return ResourceManager.GetString("DatensatzLesen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatensatzAktualisieren() As String
            Get
                Return ResourceManager.GetString("DatensatzAktualisieren", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatensatzLöschen() As String
            Get
                Return ResourceManager.GetString("DatensatzLöschen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FehlerGefZeileLöschen() As String
            Get
                Return ResourceManager.GetString("FehlerGefZeileLöschen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Mehrfach() As String
            Get
                Return ResourceManager.GetString("Mehrfach", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property strFontName() As String
            Get
                Return ResourceManager.GetString("strFontName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property aPfeilSeitHoch() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("aPfeilSeitHoch", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_down_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_down_24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_left_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_left_24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_right_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_right_24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_up_24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_up_24", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property aseitHoch() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("aseitHoch", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AufgabenIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AufgabenIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bdh() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bdh", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property new_grouping_element() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("new_grouping_element", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NewBaustein16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NewBaustein16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bdr() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("bdr", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property bookPencil() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("bookPencil", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Warning() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Warning", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

    End Module
End Namespace
