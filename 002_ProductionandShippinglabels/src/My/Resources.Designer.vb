Option Strict On
Option Explicit On

Namespace My.Resources

    'The program's pictures, read from My/Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Production_and_Shipping_labels.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property default_pic() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("default_pic"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
