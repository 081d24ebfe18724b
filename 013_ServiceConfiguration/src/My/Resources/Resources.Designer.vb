Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The images of the project (Resources.resx).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ServiceConfiguration.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Help_16_256() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help_16_256"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
