Imports NorraNix
Imports PELRAVEL_Base
Imports PELRAVEL_Base.JsonHelper
''' <summary>
''' Builds a fixed sample profile for development. Every section is returned as a JSON string, not
''' as an object.
''' </summary>
Public Class ObjetoDeInicioParaDesarrollo
    ''' <summary>
    ''' Takes no input and builds new objects on each call, so two calls give the same content only
    ''' on the same day, because several date fields come from Today. The network labels go into
    ''' their own section and also into the profile's nivelesRed, so they appear twice in the
    ''' result. The value returned is an anonymous type typed as Object, so callers can reach its
    ''' members only through late binding or reflection, and each member is a string.
    ''' </summary>
    Public Function getObjDesarrollo() As Object
        ' These labels are stored exactly as written, so any code that matches on them depends on
        ' this exact spelling and punctuation.
        Dim niveles = New NivelesRed() With {
                    .Nivel1 = "Zona",
                    .Nivel1_Id = "Id Zona.",
                    .Nivel2 = "Distrito",
                    .Nivel2_Id = "Id Distrito",
                    .Nivel3 = "Concesión",
                    .Nivel3_Id = "Id Concesión",
                    .Nivel3_Cod = "Cod Concesión",
                    .Nivel3_DimConc = "Cod-Concesión",
                    .Nivel4 = "Puntos de Venta",
                    .Nivel4_Id = "Id Punto de Venta",
                    .Nivel4_Cod = "Cod Punto de Venta",
                    .Nivel4_DimConc = "Cod-Pto.Venta"
                    }
        ' DateDataUser is fixed, while the other date fields are taken from Today and change every
        ' day.
        Dim ObjUserInfoXX = New DataUser() With {.DateDataUser = "2011-01-01",
            .DateDataUserFormat = CDate(Today.ToString("yyyy-MM-dd")),
            .DateDataUserFormat2 = Today.ToString("yyyyMMdd"),
            .DescriptionDateDataUser = Today.ToString("yyyy-MM-dd"),
            .DiaDatos = Today.ToString("yyyy-MM-dd"),
            .lastDateDataUpdate = Today.ToString("yyyy-MM-dd mm:ss")
        }
        ' The product, territory, channel, cube and map holders have no initializers, so their
        ' JSON carries only the defaults that their own types give them.
        Dim varsProductos = New VariablesProducto
        Dim varsTerrotorio = New VariablesTerritorio
        ' Each holder is a separate instance that is serialized once below, so changing one here
        ' changes only its own member of the result.
        Dim varsCanales = New VariablesCanales
        Dim varsCubo = New VariablesCubo
        ' This holder is not tied to the profile's mapasMappoint flag: the flag is set to True in
        ' the profile, while this holder keeps its defaults.
        Dim varsMapas = New VariablesMapas
        ' "0001-01-01T00:00:00" is DateTime.MinValue.
        Dim varsConsulta = New VariablesConsulta() With {
                        .FechaDesdeFormat = CDate("0001-01-01T00:00:00"),
                        .FechaHastaFormat = CDate("0001-01-01T00:00:00"),
                        .Saltar = False
                        }
        ' The coverage and efficiency holders also keep their type defaults, so the query holder
        ' above is the only variables holder given explicit values.
        Dim varsCobertura = New VariablesCobertura
        Dim varsEficiencia = New VariablesEficiencia
        ' The competition territory data is left at its defaults, even though the profile below
        ' lists competing companies in empresasCompetencia; the two are serialized on their own
        ' and nothing here links them.
        Dim territorioComp = New TerritorioCompetencias
        ' The sample limits are MaxReg 200000 and MaxTimeOut 600, with sales years 2011 to 2020.
        Dim userInfoDesarrollo = New UserInformation() With {
            .AccesoDesRed = True,
            .AccesoVentas = True,
            .AccesoVentasSeleccion = True,
            .AdminRed = True,
            .AdminSeg = False,
            .Apellidos = "DEMO",
            .AñoDesde = 2010,
            .AñoDesdePrev = 2015,
            .AñoHasta = 2024,
            .AñoHastaPrev = 2020,
            .CanalesMarca = "",
            .DataBase = "galvalia_2012",
            .desgloseProvincial = True,
            .EfficiencyKey = True,
            .Email = True,
            .Emailtxt = "contacto@valtatix.example",
            .Empresa = "DEMO",
            .ExpExcel = True,
            .ExpExcelPestañas = True,
            .ExpExcelSinFormato = True,
            .ExportInformacionCubo = False,
            .ExportNombreColumnas = True,
            .Graficos = True,
            .IdDashBoard = 1,
            .IdPc = "00000000-0000-0000-0000-000000000000",
            .IdUnico = "galvalia_2012-galvalia_2012-DEV01-<password>",
            .IdUser = "DEV01",
            .LevelDataKey = "Versión",
            .MarcaUsuario = "SEAT",
            .MarcasVentas = "SEA",
            .MaxReg = 200000,
            .MaxTimeOut = 600,
            .MesDesde = 1,
            .MesHasta = 1,
            .MesDesdePrev = 1,
            .MesHastaPrev = 12,
            .Nombre = "DEV01",
            .nombreMarca = "SEAT",
            .NombreMarcaVentas = "SEAT",
            .PassUser = "<password>",
            .PriceKey = "YES",
            .Product = "galvalia_2012",
            .PuntosVenta = True,
            .Red = "PELRAVEL",
            .RedName = "",
            .Segm = "PELRAVEL",
            .SegmName = "",
            .Tema = "Metropolis",
            .TerritoryKey = "Municipio + CP",
            .UsarCanalesMarca = "True",
            .VentasAñoDesde = 2011,
            .VentasAñoHasta = 2020,
            .VentasMesDesde = 1,
            .VentasMesHasta = 12,
            .bbddVentas = "Ventas_SEA",
            .dataBaseRED = "[galvalia_2012].dbo.",
            .empresasCompetencia = "'VALVIVIA','CITROËN','DACIA','FIAT','FORD','HONDA','HYUNDAI','MAZDA','MITSUBISHI','NISSAN','OPEL','PEUGEOT','RENAULT','SEAT','SKODA','SUZUKI','TOYOTA','VOLKSWAGEN'",
            .grTramos = "Gr.Tramos.1",
            .idRed = "64",
            .idSeg = "0",
            .redes = True,
            .tablaTerritorio = "administracionOnline.dbo.territorio_7",
            .todasProvincias = True,
            .totalEspaña = True,
            .nivelesRed = niveles,
            .urlDashBoard = Constantes_Entorno.getUrlOldWebApi,
            .accesoPublicRedOficial = True,
            .mapasMappoint = True,
            .AccesoParque = True,
            .añosParque = 2020,
            .OpenCloseReport = True,
            .nombreBbDd = "Ventas_SEA",
            .nombreRed = "PELRAVEL",
            .nombreGeoRedes = "PELRAVEL"
        }
        ' Each member holds serialized JSON, so consumers must deserialize every field on its own.
        ' proxy is serialized with whatever value it has at the time of the call.
        Dim obj = New With {
            .nivelesRed = JsonConvertSerializeObject(niveles),
            .dateUser = JsonConvertSerializeObject(ObjUserInfoXX),
            .varProducto = JsonConvertSerializeObject(varsProductos),
            .varterritorio = JsonConvertSerializeObject(varsTerrotorio),
            .VarCanales = JsonConvertSerializeObject(varsCanales),
            .VarCubo = JsonConvertSerializeObject(varsCubo),
            .VarMapas = JsonConvertSerializeObject(varsMapas),
            .VarConsultas = JsonConvertSerializeObject(varsConsulta),
            .VarCobertura = JsonConvertSerializeObject(varsCobertura),
            .VarEficiencia = JsonConvertSerializeObject(varsEficiencia),
            .VarCompetencias = JsonConvertSerializeObject(territorioComp),
            .UserInfo = JsonConvertSerializeObject(userInfoDesarrollo),
            .Proxy = JsonConvertSerializeObject(proxy)
        }

        ' All serialization runs before this block, so an error in JsonConvertSerializeObject goes
        ' straight to the caller and never enters this Catch.
        Try
            ' Returning the local variable cannot throw by itself, so this path is taken whenever
            ' the method gets this far.
            Return obj
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception object and keeps its original
            ' stack trace.
            Throw
        End Try
    End Function
End Class
