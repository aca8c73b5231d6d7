Namespace My.Resources

    'Strongly typed access to Resources.resx: the program's icon and the blank placeholder images.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("HardMon.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property favicon() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("favicon", resourceCulture), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icomputer() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icomputer", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imb() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imb", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icpu() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icpu", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property igpu() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("igpu", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iram() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iram", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ihdd() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ihdd", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ibattery() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ibattery", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property inetwork() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("inetwork", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iother() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iother", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sclock() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sclock", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sload() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sload", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stemp() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stemp", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property spower() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("spower", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sfan() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sfan", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property svoltage() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("svoltage", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property susage() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("susage", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property spercent() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("spercent", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sdischargerate() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sdischargerate", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property schargerate() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("schargerate", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property schemistry() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("schemistry", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property smanufacturer() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("smanufacturer", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sdesigncapacity() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sdesigncapacity", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property shealth() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("shealth", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sdownload() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sdownload", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property supload() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("supload", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i_save() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("i_save", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i_font() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("i_font", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i_grid() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("i_grid", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i_refresh() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("i_refresh", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property i_info() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("i_info", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icons8_check_24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icons8_check_24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icons8_warning_24() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icons8_warning_24", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bat() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bat", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
