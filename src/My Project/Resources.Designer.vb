Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GarlaRen.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property PlugInIcon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PlugInIcon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property strFilterBox() As String
            Get
                Return ResourceManager.GetString("strFilterBox", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sqlFillInfo2() As String
            Get
                Return ResourceManager.GetString("sqlFillInfo2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sqlUpdateInfoGBeleg() As String
            Get
                Return ResourceManager.GetString("sqlUpdateInfoGBeleg", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
