' My.Resources of lorvoLia: the images its forms show (blank placeholders).
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property popup_bkgear_large() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(64, 64)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property popup_bkgear_small() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(32, 32)
            End Get
        End Property
    End Module
End Namespace
