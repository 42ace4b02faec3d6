Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Typed access to the resources in Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MilaTra.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property SearchUp() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SearchUp"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SearchDown() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SearchDown"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PublicChat() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("PublicChat"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property PrivateChat() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("PrivateChat"), Global.System.Drawing.Icon)
            End Get
        End Property

    End Module

End Namespace
