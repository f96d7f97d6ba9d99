Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The program's pictures. The art is not part of these files: each is a blank placeholder.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Friend ReadOnly Property imgLogo() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(200, 60)
            End Get
        End Property

        Friend ReadOnly Property imgLogoSmall() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(100, 30)
            End Get
        End Property

        Friend ReadOnly Property Loading() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property

        Friend ReadOnly Property ResizeGrip() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property resize() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property
    End Module
End Namespace
