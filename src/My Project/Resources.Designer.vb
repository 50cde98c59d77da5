Namespace My.Resources
    ' The resources of Resources.resx: the stand-in tools' executables and the two text files that
    ' MileTra_Load writes beside them.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("MileTra.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ctrtool() As Byte()
            Get
                Return CType(ResourceManager.GetObject("ctrtool", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property makerom() As Byte()
            Get
                Return CType(ResourceManager.GetObject("makerom", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property _3dstool() As Byte()
            Get
                Return CType(ResourceManager.GetObject("_3dstool", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property hactool() As Byte()
            Get
                Return CType(ResourceManager.GetObject("hactool", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property DebugPaste() As Byte()
            Get
                Return CType(ResourceManager.GetObject("DebugPaste", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property hacbuild() As Byte()
            Get
                Return CType(ResourceManager.GetObject("hacbuild", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property tf() As Byte()
            Get
                Return CType(ResourceManager.GetObject("tf", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property ignore_3dstool() As String
            Get
                Return ResourceManager.GetString("ignore_3dstool", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property game_info_preset() As String
            Get
                Return ResourceManager.GetString("game_info_preset", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
