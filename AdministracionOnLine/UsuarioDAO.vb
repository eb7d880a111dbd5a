Imports PELRAVEL_Base
Public Class UsuarioDAO
    Inherits SqlBase

    ''' <summary>
    ''' Matches a permissions row on both user id and password through parameters; the selected
    ''' columns feed the conversion to Usuario in comprobarLogin.
    ''' </summary>
    Private Const GET_USUARIO As String = "SELECT [IdUser]
                                  ,[PassUser]
                                  ,[Product]
                                  ,[BbDd]
                                  ,[Empresa]
                                  ,[Nombre]
                                  ,[Apellidos]
                                  ,[PriceKey]
                                  ,[EfficiencyKey]
                                  ,[LevelDataKey]
                                  ,[TerritoryKey]
                                  ,[MaxTimeOut]
                                  ,[MaxReg]
                                  ,[TipoSeg]
                                  ,[TipoRed]
                                  ,[AdminSeg]
                                  ,[AdminRed]
                                  ,[OpenCloseReport]
                                  ,[OpcionCanales]
                                  ,[Graficos]
                                  ,[ExpExcel]
                                  ,[ExpExcelSinFormato]
                                  ,[ExpExcelPestañas]
                                  ,[Email]
                                  ,[txtEmail]
                                  ,[TotalEspaña]
                                  ,[TodasProvincias]
                                  ,[DesgloseMuniCp]
                                  ,[Redes]
                                  ,[MapasProvincia]
                                  ,[Indices]
                                  ,[MapasMappoint]
                                  ,[MarcasVentas]
                                  ,[PuntosVenta]
                                  ,[MarcaUsuario]
                                  ,[AccesoVentasSeleccion]
                                  ,[AccesoCubosCCube]
                                  ,[AccesoPrevisiones]
                                  ,[mappointIngles]
                                  ,[AccesoDesRed]
                                  ,[AccesoRedPostVenta]
                                  ,[AccesoDesRedPostVenta]
                              FROM [administracionOnline].[dbo].[NewPermisos] 
                                WHERE IdUser=@IdUser and PassUser=@Password"

    ''' <summary>
    ''' Rows come back ordered by Radio, so callers can rely on that order.
    ''' </summary>
    Private Const COLORES_RADIO As String = "
                SELECT *
                FROM AdministracionOnLine.dbo.ColoresRadio
                ORDER BY Radio"

    ''' <summary>
    ''' Returns Nothing when the id and password match no row, so callers must test for Nothing
    ''' before use.
    ''' </summary>
    Friend Function comprobarLogin(usuario As String, password As String) As Usuario
        Try
            ' Parameter names are listed in the same order as their values.
            Dim dt As DataTable = Me.getDataTable(GET_USUARIO, {"IdUser", "Password"}, {usuario, password})
            ' Zero rows covers both an unknown user and a wrong password; the two cases are not
            ' told apart.
            If dt.Rows.Count = 0 Then
                Return Nothing
            Else
                ' If several rows matched, every row is converted but only the first becomes the
                ' result.
                Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Usuario)(dt)(0)
            End If

        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace; nothing is logged
            ' here, unlike VersionesDao.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Takes no parameters and returns the whole colour table in Radio order.
    ''' </summary>
    Friend Function getColoresRadio() As DataTable
        Try
            Return Me.getDataTable(COLORES_RADIO)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
