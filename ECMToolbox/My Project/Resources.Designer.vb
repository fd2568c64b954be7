Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ECM_Toolbox.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ECM_Background() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ECM_Background"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SplashScreen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SplashScreen"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
