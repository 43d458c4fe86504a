' My.Resources of LinqLayer: the update definitions DatabaseUpdate reads (dbVersion, Tables, kept
' in Resources.resx) and the images the WPF controls show (blank placeholders).
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("LinqLayer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property ico_call() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property ico_schd() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property ico_proj() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property ico_doc() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property ico_billing() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property OTP2x2() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property ContactListBack_2() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property ContactListBackHover() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_gray() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_red() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_blue() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_green() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_pink() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_yellow() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_lightgeen() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        ''' <summary>Blank placeholder image.</summary>
        Friend ReadOnly Property cIcon_lightblue() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(16, 16)
            End Get
        End Property

        Friend ReadOnly Property dbVersion() As String
            Get
                Return ResourceManager.GetString("dbVersion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tables() As String
            Get
                Return ResourceManager.GetString("Tables", resourceCulture)
            End Get
        End Property

    End Module
End Namespace
