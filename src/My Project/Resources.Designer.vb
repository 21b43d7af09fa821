Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GarleVik.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property folder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cd() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cd", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_open_2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("document_open_2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property db_add() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("db_add", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property db_remove() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("db_remove", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property av_play() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("av_play", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property av_pause() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("av_pause", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property media_playback_stop_3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("media_playback_stop_3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property av_fast_forward() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("av_fast_forward", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property av_mute() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("av_mute", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property av_beginning() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("av_beginning", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property av_end() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("av_end", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property r0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("r0", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property r1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("r1", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property r2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("r2", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property r3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("r3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
End Module
End Namespace
