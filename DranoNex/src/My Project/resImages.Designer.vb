Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Accessors of the program's images (My Project\resImages.resx).
    ''' </summary>
    Friend Module resImages

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DranoNex.resImages", GetType(resImages).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        ''' <summary>
        ''' Logo of the program (64 x 64), shown by the About box.
        ''' </summary>
        Friend ReadOnly Property vmc64() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("vmc64", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
