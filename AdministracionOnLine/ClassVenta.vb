' Holds the settings for one brand's sales load and derives from them the names of the SQL Server
' objects it reads and writes. The full ClassVenta constructor builds every table name from the
' brand and the sale type as three-part names (database "Ventas_" plus brand, schema dbo, then a
' table) and stores the caller's Excel, brand-mapping and cube settings. The parameterless
' constructor sets nothing, so every property stays Nothing or zero until assigned.
Imports System.Collections.Generic

''' <summary>
''' Pairs each of four network levels with a label and its identifier column name, and adds a code
''' column name for levels 3 and 4; the constructor fills in fixed values.
''' </summary>
Public Class NivelesRed
    Public Property Nivel1 As String
    Public Property Nivel1_Id As String
    Public Property Nivel2 As String
    Public Property Nivel2_Id As String
    Public Property Nivel3 As String
    Public Property Nivel3_Id As String
    Public Property Nivel3_Cod As String
    Public Property Nivel4 As String
    Public Property Nivel4_Id As String
    Public Property Nivel4_Cod As String

    Public Sub New()
        Nivel1 = "ARMA"
        Nivel1_Id = "IDARMA"
        Nivel2 = "ZONA"
        Nivel2_Id = "IDZONA"
        Nivel3 = "CONCESIONARIO"
        Nivel3_Id = "IDCONCESION"
        Nivel3_Cod = "CODCONCESION"
        Nivel4 = "PUNTOVENTA"
        Nivel4_Id = "IDPV"
        Nivel4_Cod = "CODPV"
    End Sub
End Class

Public Class ClassVenta
    Public Property FileID As Integer
    Public Property FechaDesde As String
    Public Property FechaHasta As String
    Public Property Marca As String
    Public Property Empresa As String
    Public Property Subempresa As String
    Public Property TipoVenta As TipoVentas
    Public Property TipoRed As TipoRedVentas
    Public Property NivelRed As TipoNivelRed
    Public Property NivelesRed As NivelesRed
    Public Property MarcasMatrix As String
    Public Property CampoBastidor As String
    Public Property SheetNameExcel As String
    Public Property RangeDataExcel As String

    Public Property Bbdd As String
    Public Property BbddRedCliente As String
    Public Property TabOrigen As String
    Public Property TabProductoPELRAVEL As String
    Public Property TabMarcasRedes As String
    Public Property TabProductoRechazos As String
    Public Property TabProductoFechaMatriculacion As String
    Public Property TabEdadRechazos As String
    Public Property TabTerritorioRechazos As String
    Public Property TabRedRechazos As String
    Public Property TabRedCliente As String
    Public Property TabVentasProcesadas As String
    Public Property TabFechas As String
    Public Property TabCanales As String
    Public Property TabSubRed As String

    Public Property IdCubo As List(Of String)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Resets FileID to 0 and both dates to Nothing, then derives each table name from marca and
    ''' tipoVenta. NivelesRed is not assigned here, so it stays Nothing unless the caller sets it.
    ''' </summary>
    Public Sub New(marca As String, tipoVenta As TipoVentas, tipoRed As TipoRedVentas, tipoNivelRed As TipoNivelRed, bbddRedCliente As String, empresa As String, subempresa As String, sheetNameExcel As String, rangeDataExcel As String,
                   marcasMatrix As String, campoBastidor As String, idCubo As List(Of String))

        MyClass.New()

        FileID = 0
        FechaDesde = Nothing
        FechaHasta = Nothing

        Me.Marca = marca
        Me.TipoVenta = tipoVenta
        Me.Empresa = empresa
        Me.Subempresa = subempresa
        Me.TipoRed = tipoRed
        Me.NivelRed = tipoNivelRed

        Me.MarcasMatrix = marcasMatrix
        Me.CampoBastidor = campoBastidor

        Me.SheetNameExcel = sheetNameExcel
        Me.RangeDataExcel = rangeDataExcel

        Bbdd = "Ventas_" & marca

        Me.BbddRedCliente = bbddRedCliente

        ' Enum ToString returns the member name, so marca "ABC" with VN gives
        ' "Ventas_ABC.dbo.VENTAS_ABC_VN".
        Me.TabOrigen = Bbdd & ".dbo.VENTAS_" & marca & "_" & tipoVenta.ToString

        ' Any other bbddRedCliente value leaves TabProductoPELRAVEL as Nothing. The doubled quotes
        ' escape ES inside the openquery string literal.
        If bbddRedCliente = "galvalia_2012" Then
            Me.TabProductoPELRAVEL = " (select * from openquery(PELRAVEL_CORE,'SELECT * FROM [PELRAVEL_CORE].dbo.[View_MC_VEHICLES_PRODUCT]  WHERE Country_ID=''ES''')) "
        ElseIf bbddRedCliente = "2wm_2012" Then
            Me.TabProductoPELRAVEL = " (select * from openquery(PELRAVEL_CORE,'SELECT * FROM [PELRAVEL_CORE].dbo.[View_MC_MOTORBIKES_PRODUCT] WHERE Country_ID=''ES''')) "
        End If

        Me.TabMarcasRedes = Bbdd & ".dbo.VENTAS_MARCAS_REDES"

        ' The rejection tables append a suffix to TabOrigen, for example
        ' "Ventas_ABC.dbo.VENTAS_ABC_VN_EDAD_RECHAZOS", so each sale type gets its own set.
        Me.TabProductoRechazos = Me.TabOrigen & "_PRODUCTO_RECHAZOS"
        Me.TabProductoFechaMatriculacion = Me.TabOrigen & "_PRODUCTO_FECHA_MATRICULACION"
        Me.TabEdadRechazos = Me.TabOrigen & "_EDAD_RECHAZOS"
        Me.TabTerritorioRechazos = Me.TabOrigen & "_TERRITORIO_RECHAZOS"
        Me.TabRedRechazos = Me.TabOrigen & "_RED_RECHAZOS"

        ' The network table and the date table leave out the sale type, so VN and VO loads for one
        ' brand share them.
        Me.TabRedCliente = Bbdd & ".dbo.VENTAS_" & marca & "_RED"

        Me.TabFechas = Bbdd & ".dbo.VENTAS_" & marca & "_FECHAS"

        Me.TabCanales = Me.TabOrigen & "_CANALES"

        ' The subnetwork table and the brand-network table use fixed names inside the brand
        ' database.
        Me.TabSubRed = Bbdd & ".dbo.RED_SUBRED"

        ' The sale type comes first here, so marca "ABC" with VO gives
        ' "Ventas_ABC.dbo.VO_VENTAS_PROCESADAS".
        Me.TabVentasProcesadas = Bbdd & ".dbo." & tipoVenta.ToString & "_VENTAS_PROCESADAS"

        ' The list is stored by reference, so later changes made by the caller show up here.
        Me.IdCubo = idCubo

    End Sub

End Class
