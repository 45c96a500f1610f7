Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Typed access to the images in My/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("C_AltalioSim.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Alert() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Alert"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EditUndo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EditUndo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EditRedo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EditRedo"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
