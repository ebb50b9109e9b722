Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The program's resources (My.Resources).</summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("QuaneNo.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>スプラッシュのロゴ</summary>
        Friend ReadOnly Property QuaneNo_LOGO() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("QuaneNo_LOGO"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
