''' <summary>
''' Groups one user's account data: login fields, product and database names, company and personal
''' names, several keys, and numeric limits for timeout and record count. It also holds segment and
''' network types and many on/off options for reports, exports, maps and access areas. All members
''' are auto-implemented properties with no logic or checks, so values are read and written exactly
''' as given.
''' </summary>
Public Class Usuario
    Public Property IdUser As String
    Public Property PassUser As String
    Public Property Product As String
    Public Property BbDd As String
    Public Property Empresa As String
    Public Property Nombre As String
    Public Property Apellidos As String
    Public Property PriceKey As String
    Public Property EfficiencyKey As String
    Public Property LevelDataKey As String
    Public Property TerritoryKey As String
    ''' <summary>
    ''' MaxTimeOut and MaxReg are plain Integers with no range enforced here, and they are 0 if left
    ''' unset.
    ''' </summary>
    Public Property MaxTimeOut As Integer
    Public Property MaxReg As Integer
    Public Property TipoSeg As String
    Public Property TipoRed As String
    Public Property AdminSeg As String
    Public Property AdminRed As String
    Public Property OpenCloseReport As Boolean
    Public Property OpcionCanales As String
    Public Property Graficos As Boolean
    Public Property ExpExcel As Boolean
    Public Property ExpExcelSinFormato As Boolean
    Public Property ExpExcelPestañas As Boolean
    ''' <summary>
    ''' Email is only an on/off option. The address text itself, if any, is kept in txtEmail.
    ''' </summary>
    Public Property Email As Boolean
    Public Property txtEmail As String
    Public Property TotalEspaña As Boolean
    Public Property TodasProvincias As Boolean
    Public Property DesgloseMuniCp As Boolean
    Public Property Redes As Boolean
    Public Property MapasProvincia As Boolean
    Public Property Indices As Boolean
    Public Property MapasMappoint As Boolean
    ''' <summary>
    ''' Several access-related members, such as MarcasVentas here and the AccesoDesRed group at the
    ''' end, are Strings rather than Booleans, so their values are kept as text rather than as
    ''' flags.
    ''' </summary>
    Public Property MarcasVentas As String
    Public Property PuntosVenta As Boolean
    Public Property MarcaUsuario As String
    Public Property AccesoVentasSeleccion As Boolean
    Public Property AccesoCubosCCube As Boolean
    Public Property AccesoPrevisiones As Boolean
    Public Property mappointIngles As Boolean
    Public Property AccesoDesRed As String
    Public Property AccesoRedPostVenta As String
    Public Property AccesoDesRedPostVenta As String

    ''' <summary>
    ''' Leaves every String as Nothing, every Boolean as False and both Integers as 0 until the
    ''' properties are assigned.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(idUser As String, passUser As String, product As String, bbDd As String, empresa As String, nombre As String, apellidos As String, priceKey As String, efficiencyKey As String, levelDataKey As String, territoryKey As String, maxTimeOut As Integer, maxReg As Integer, tipoSeg As String, tipoRed As String, adminSeg As String, adminRed As String, openCloseReport As Boolean, opcionCanales As String, graficos As Boolean, expExcel As Boolean, expExcelSinFormato As Boolean, expExcelPestañas As Boolean, email As Boolean, txtEmail As String, totalEspaña As Boolean, todasProvincias As Boolean, desgloseMuniCp As Boolean, redes As Boolean, mapasProvincia As Boolean, indices As Boolean, mapasMappoint As Boolean, marcasVentas As String, puntosVenta As Boolean, marcaUsuario As String, accesoVentasSeleccion As Boolean, accesoCubosCCube As Boolean, accesoPrevisiones As Boolean, mappointIngles As Boolean, accesoDesRed As String, accesoRedPostVenta As String, accesoDesRedPostVenta As String)
        Me.New()
    End Sub
End Class
