' Reads the latest date stored in each matrix database and combines it with
' BDActualizacionesManager to decide whether a day's data is available. It also forwards price
' updates and sub-company lookups to MatrixDAO. One shared instance holds the DAO. The fixed-name
' getters all route through getMaxFechaEnMatrix, which passes the database name straight to the
' DAO.
Imports PELRAVEL_Base
Public Class MatrixManager

    Private matrixDAO As New MatrixDAO
    Private bdActualizacionesManager As AdministracionOnLine.BDActualizacionesManager = AdministracionOnLine.BDActualizacionesManager.Instance
    Private Shared FInstance As MatrixManager = Nothing

    Public Shared ReadOnly Property Instance() As MatrixManager
        Get
            If FInstance Is Nothing Then
                FInstance = New MatrixManager
            End If

            Return FInstance
        End Get
    End Property

    ''' <summary>
    ''' Overridable and empty here, so price updates receive no database names unless a subclass
    ''' returns some. Each read builds a new list.
    ''' </summary>
    Public Overridable ReadOnly Property BBDDsParaActualizarPrecios() As List(Of String)
        Get
            Return New List(Of String)
        End Get
    End Property

    Public Function getMaxFechaEnMatrix(ByVal bbdd As String) As DateTime
        Return matrixDAO.getMaxFechaEnMatrix(bbdd)
    End Function

    Public Function getMaxFechaEnMatrix4wm() As DateTime
        Return getMaxFechaEnMatrix("galvalia_2012")
    End Function

    Public Function getMaxFechaEnMatrix2wm() As DateTime
        Return getMaxFechaEnMatrix("2wm_2012")
    End Function

    Public Function getMaxFechaEnMatrix4wmIXVIVAN() As DateTime
        Return getMaxFechaEnMatrix("galvaliaIXVIVAN_2012")
    End Function

    Public Function getMaxFechaEnMatrix4wmLANREVIK() As DateTime
        Return getMaxFechaEnMatrix("galvaliaLANREVIK_2012")
    End Function

    Public Function getMaxFechaEnMatrix4wmVO() As DateTime
        Return getMaxFechaEnMatrix("galvaliaVO_2012")
    End Function

    Public Function getMaxFechaEnMatrixPortugal() As DateTime
        Return getMaxFechaEnMatrix("2wmPORTUGAL_2012")
    End Function

    ''' <summary>
    ''' Returns True only if fecha, given as eight digits in year, month, day order, is on or before
    ''' both the latest date in BDActualizaciones and the latest date in the matrix. producto is
    ''' used directly as the matrix database name, so it must be a name such as "galvalia_2012".
    ''' </summary>
    Public Function hayDatosDia(ByVal producto As String, ByVal fecha As String) As Boolean

        Dim resul As Boolean = False

        Dim d_fecha As DateTime = DateTime.MinValue
        Dim d_max_conf As DateTime = DateTime.MinValue
        Dim d_max_mat As DateTime = DateTime.MinValue

        Try
            ' The format requires exactly eight digits, so separators or any other length fail the
            ' parse and return False before any database is queried.
            If Not DateTime.TryParseExact(fecha, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d_fecha) Then
                Return False
            End If

            ' DateTime.MinValue counts as no recorded date, so that case also returns False. The
            ' matrix is queried only after this first date covers fecha.
            d_max_conf = bdActualizacionesManager.getMaxFecha(producto)
            If d_max_conf <> DateTime.MinValue AndAlso d_fecha <= d_max_conf Then
                resul = True
            Else
                Return False
            End If

            d_max_mat = getMaxFechaEnMatrix(producto)
            If d_max_mat <> DateTime.MinValue AndAlso d_fecha <= d_max_mat Then
                resul = True
            Else
                Return False
            End If

            Return resul

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function UpdateMatrixPrices(ByVal pricarid As String, ByVal fechaIni As DateTime, ByVal fechaFin As DateTime, ByVal precioM As Decimal, ByRef errorMessage As String) As List(Of Tuple(Of String, Integer))
        Dim result As New List(Of Tuple(Of String, Integer))
        Try
            ' errorMessage is passed through ByRef, so the DAO may set it. On an exception it is
            ' overwritten with the message and logged, and the empty list created above is
            ' returned.
            result = matrixDAO.UpdateMatrixPrices(BBDDsParaActualizarPrecios, pricarid, fechaIni, fechaFin, precioM, errorMessage)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message, ex)
            errorMessage = ex.Message
        End Try
        Return result
    End Function

    Public Function getSubEmpresaRed(ByVal bbdd As String, ByVal empresa As String, ByVal SubEmpresa As String) As String
        Return matrixDAO.getSubEmpresaRed(bbdd, empresa, SubEmpresa)
    End Function

End Class
