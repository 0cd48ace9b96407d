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
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property off() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("off"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _on() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("on"), System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property disabled() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("disabled"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
