Namespace My.Resources

    'The images of My Project/Resources.resx, read through the ResourceManager.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("velriLin.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Eye_Invisible() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Eye_Invisible", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Eye_Visible() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Eye_Visible", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _exit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("exit", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property network() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("network", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property network_w() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("network_w", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property delete_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("delete_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Programming_Save_As_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Programming_Save_As_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("add_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Data_Add_Row_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Data_Add_Row_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Data_Delete_Row_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Data_Delete_Row_icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_donateCC_LG() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("btn_donateCC_LG", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NetworkShares() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NetworkShares", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrow_48() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("arrow_48", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
