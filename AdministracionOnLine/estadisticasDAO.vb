''' <summary>
''' Supplies hourly usage statistics. getAccesosSimmixPorHora counts rows of accesosOnlineNew per
''' day and hour; getQuerysSimmixPorHora counts rows of estadisticasOnline and sums NumReg per hour.
''' In each query the inner TOP 50, ordered by day and hour descending, keeps the 50 most recent
''' hour buckets, and the outer query reorders them oldest first, so the caller gets a chronological
''' series. MesDiaHora is a label joining month, day and hour, each passed through the database
''' function padleft with '0' and 2.
''' </summary>
Public Class estadisticasDAO
    Inherits SqlBase

    Private Const ACCESOSSIMMIXPORHORA As String = "
        SELECT *
        FROM
        (
            SELECT TOP 50 CONVERT(DATE, AccessDateTime) AS Dia,
                          DATEPART(hour, AccessDateTime) AS Hora,
                          administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), MONTH(AccessDateTime)), '0', 2)+'-'+administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), DAY(AccessDateTime)), '0', 2)+' -'+administracionOnLine.dbo.padleft(DATEPART(hour, AccessDateTime), '0', 2) AS MesDiaHora,
                          COUNT(*) AS Accesos
            FROM administracionOnLine.dbo.accesosOnlineNew
            GROUP BY CONVERT(DATE, AccessDateTime),
                     DATEPART(hour, AccessDateTime),
                     administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), MONTH(AccessDateTime)), '0', 2)+'-'+administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), DAY(AccessDateTime)), '0', 2)+' -'+administracionOnLine.dbo.padleft(DATEPART(hour, AccessDateTime), '0', 2)
            ORDER BY 1 DESC,
                     2 DESC
        ) a
        ORDER BY 1,
                 2"

    ''' <summary>
    ''' Dia is converted to text here. The default date-to-varchar style is year-month-day, so ORDER
    ''' BY 1 on the string still sorts chronologically.
    ''' </summary>
    Private Const QUERYSSIMMIXPORHORA As String = "
        SELECT *
        FROM
        (
            SELECT TOP 50 CONVERT(VARCHAR(20), CONVERT(DATE, DateTimeQuery)) AS Dia,
                          DATEPART(hour, datetimequery) AS Hora,
                          administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), MONTH(DateTimeQuery)), '0', 2)+'-'+administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), DAY(DateTimeQuery)), '0', 2)+' -'+administracionOnLine.dbo.padleft(DATEPART(hour, DateTimeQuery), '0', 2) AS MesDiaHora,
                          COUNT(*) AS Querys,
                          SUM(NumReg) AS Registros
            FROM administracionOnLine.dbo.estadisticasOnline
            GROUP BY CONVERT(DATE, DateTimeQuery),
                     DATEPART(hour, datetimequery),
                     administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), MONTH(DateTimeQuery)), '0', 2)+'-'+administracionOnLine.dbo.padleft(CONVERT(VARCHAR(2), DAY(DateTimeQuery)), '0', 2)+' -'+administracionOnLine.dbo.padleft(DATEPART(hour, DateTimeQuery), '0', 2)
            ORDER BY 1 DESC,
                     2 DESC
        ) a
        ORDER BY 1,
                 2"

    Public Function getAccesosSimmixPorHora() As DataTable
        Try
            Return getDataTable(ACCESOSSIMMIXPORHORA)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getQuerysSimmixPorHora() As DataTable
        Try
            Return getDataTable(QUERYSSIMMIXPORHORA)
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
