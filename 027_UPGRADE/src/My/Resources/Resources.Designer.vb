Option Strict On
Option Explicit On

' Written by hand (the generated file is missing): the images that the wizard's forms use.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("UPGRADE.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_error"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property background_gradient() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("background_gradient"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bannerge1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bannerge1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bannergs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bannergs"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property checked() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("checked"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property client() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("client"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property network_server() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("network_server"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
