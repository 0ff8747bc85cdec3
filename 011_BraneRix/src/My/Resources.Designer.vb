' My.Resources of BraneRix (Resources.resx beside it): the images Activation.vb and frmMsgExit.Designer.vb name.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("BraneRix.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _0622b2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_0622b2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logodesktopdtl() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logodesktopdtl", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property progressbar() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("progressbar", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bg_news() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bg_news", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property loa01() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("loa01", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dialog_ok() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dialog_ok", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dialog_ok2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dialog_ok2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dialog_cancel() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dialog_cancel", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dialog_cancel2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dialog_cancel2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dialog_msg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("dialog_msg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2dialog_msg() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_2dialog_msg", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
