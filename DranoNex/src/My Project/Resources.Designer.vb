Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Accessors of the program's own resources (My Project\Resources.resx).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DranoNex.Resources", GetType(Resources).Assembly)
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
        ''' Third part of the program's version (the first two come from the assembly version).
        ''' </summary>
        Friend ReadOnly Property Revision() As String
            Get
                Return ResourceManager.GetString("Revision", resourceCulture)
            End Get
        End Property

    End Module

End Namespace
