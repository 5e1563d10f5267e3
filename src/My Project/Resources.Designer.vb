Namespace My.Resources

    ' A strongly-typed resource class for the images in Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GarmeTro.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property warning_Chro() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("warning_Chro", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Zentevik() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Zentevik", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property leftarrow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("leftarrow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("printer", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bullet_green() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bullet_green", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bullet_yellow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bullet_yellow", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bullet_red() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bullet_red", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
