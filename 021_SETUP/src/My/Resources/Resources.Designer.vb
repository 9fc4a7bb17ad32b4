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
                    resourceMan = New Global.System.Resources.ResourceManager("SETUP.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _036_pos() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_036_pos"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _error() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_error"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bannerge() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bannerge"), System.Drawing.Bitmap)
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

        Friend ReadOnly Property sfondo_gs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sfondo_gs"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sql() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sql"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
