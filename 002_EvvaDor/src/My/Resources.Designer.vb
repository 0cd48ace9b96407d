Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("EvvaDor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property close_off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property close_on() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("close_on"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property install_off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("install_off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property install_on() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("install_on"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property update_off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("update_off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property update_on() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("update_on"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
