Namespace My.Resources

    ''' <summary>
    ''' Typed access to the project's resources (My Project/Resources.resx): the shapefiles that
    ''' the map layers load.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PELRAVEL.MapasCore.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Cps_Simplificado_3_dbf() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Cps_Simplificado_3_dbf", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property Cps_Simplificado_3_shp() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Cps_Simplificado_3_shp", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property Municipios_dbf() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Municipios_dbf", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property Municipios_shp() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Municipios_shp", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property Provincias_dbf() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Provincias_dbf", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property Provincias_shp() As Byte()
            Get
                Return CType(ResourceManager.GetObject("Provincias_shp", resourceCulture), Byte())
            End Get
        End Property

    End Module
End Namespace
