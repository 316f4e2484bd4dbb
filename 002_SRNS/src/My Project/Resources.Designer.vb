Namespace My.Resources

    'Strongly typed access to the images in My Project\Resources.resx.
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SRNS.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property vn0085_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vn0085_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wi0006_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wi0006_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SRNS_256() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SRNS_256", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wi0064_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wi0064_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ni0107_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ni0107_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wi0007_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wi0007_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nd0075_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nd0075_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ni0043_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ni0043_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
