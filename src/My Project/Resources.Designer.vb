' The program's images, read through My.Resources. The image files are blank placeholders.
Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property bgypicture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bgypicture"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Convoy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Convoy"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StarsFsx() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("StarsFsx"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property windows_logo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("windows_logo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property FSX_at_War_Convoy_Planner_Splash_Screen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("FSX_at_War_Convoy_Planner_Splash_Screen"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CVN68Nimitz() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CVN68Nimitz"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
