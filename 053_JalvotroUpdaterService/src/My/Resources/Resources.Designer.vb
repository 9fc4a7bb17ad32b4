Option Strict On
Option Explicit On

' Written by hand (the generated file is missing): the resources that SetAccountForm uses.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("JalvotroUpdaterService.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property UpdaterBanner() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UpdaterBanner"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
