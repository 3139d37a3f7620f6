Namespace My.Resources

    'A strongly-typed resource module for looking up the icons in Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WifiSpot.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property running() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("running"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property stopped() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("stopped"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
