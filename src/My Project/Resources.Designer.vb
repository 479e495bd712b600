Namespace My.Resources
    'Resources.resx: the splash image and the program icons; each file under Resources\ is a blank placeholder.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("kx5.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property
        Friend ReadOnly Property kStart() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("kStart"), Global.System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property ikn5() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ikn5"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ik155() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ik155"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ikshanghai() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ikshanghai"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property igd115() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("igd115"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ikjs115() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ikjs115"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property idl() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("idl"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ik115() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ik115"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ikbj() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ikbj"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property iktianjin() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("iktianjin"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ikhubei() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ikhubei"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property iksx() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("iksx"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ikgx() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ikgx"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ikln() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ikln"), Global.System.Drawing.Icon)
            End Get
        End Property
        Friend ReadOnly Property ihebei() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("ihebei"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
