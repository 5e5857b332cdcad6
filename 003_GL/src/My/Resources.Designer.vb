Option Strict On
Option Explicit On

' The resources of GL's screens: blank placeholders (My/Resources.resx) for the names the code uses.
Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GL.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property App() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("App", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property apps_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("apps_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property back_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("back_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cal_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cal_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property camera() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("camera", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property del_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("del_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property docs_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("docs_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property filter_aus_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("filter_aus_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property forwd_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("forwd_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mail_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mail_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Menu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Menu", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property new_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("new_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property opts_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("opts_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property print_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("print_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property splay_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("splay_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property srch_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("srch_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stop_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stop_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property trash_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("trash_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property user_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("user_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property web_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("web_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wiz_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wiz_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
