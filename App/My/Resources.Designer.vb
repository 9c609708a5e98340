Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  App's images; each is a blank placeholder.
    '''</summary>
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

        Friend ReadOnly Property AudioMixerIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AudioMixerIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BackIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BackIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DiagnosticsIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DiagnosticsIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GTIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GTIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ListIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ListIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MediaConverterIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MediaConverterIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NextIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NextIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PhotoIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PhotoIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RGBIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RGBIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReplayIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ReplayIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SafeAreaIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SafeAreaIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property screenShot() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("screenShot", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SearchIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SearchIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SettingsIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SettingsIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UndoIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UndoIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property UndockIcon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UndockIcon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zzzzi() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzzzi", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property Template_ShortcutButton() As String
            Get
                Return ResourceManager.GetString("Template_ShortcutButton", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Template_ShortcutButton_WithImage() As String
            Get
                Return ResourceManager.GetString("Template_ShortcutButton_WithImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property w() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("w", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property x() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("x", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property m() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("m", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property s() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("s", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzza() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzza", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzzo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzzo", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzv() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzv", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzu() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzu", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzn", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzd() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzd", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzo", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property zzk() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("zzk", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
