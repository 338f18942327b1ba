'  Generated from Resources.resx: the images of the tiles and of the About and welcome screens.
Namespace My.Resources

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DALDETOR.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property


        Friend ReadOnly Property DALDETOR() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DALDETOR", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DALDETOR_AddDrivers_Icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DALDETOR_AddDrivers_Icon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DALDETOR_Discard_Icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DALDETOR_Discard_Icon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DALDETOR_Load_Icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DALDETOR_Load_Icon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DALDETOR_Save_Icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DALDETOR_Save_Icon", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
