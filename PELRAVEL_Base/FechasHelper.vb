Imports System.Globalization

Namespace PELRAVEL_Base

    ''' <summary>Dates as yyyyMMdd text.</summary>
    Public Class FechasHelper

        Private Const FORMATO As String = "yyyyMMdd"

        Private Shared Function Leer(fecha As String) As Date
            Return Date.ParseExact(fecha, FORMATO, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>The same day one month before (the month's last day where it is shorter).</summary>
        Public Shared Function fechaMesAnterior(ByVal fecha As String) As String
            Return Leer(fecha).AddMonths(-1).ToString(FORMATO)
        End Function

        ''' <summary>The same day one year before (28 February for a 29 February).</summary>
        Public Shared Function fechaAñoAnterior(ByVal fecha As String) As String
            Return Leer(fecha).AddYears(-1).ToString(FORMATO)
        End Function

        ''' <summary>Spanish name of the month of a date written by Date.ToString ("Marzo").</summary>
        Public Shared Function nombreMes(ByVal fecha As String) As String
            Dim nombre As String = CultureInfo.GetCultureInfo("es-ES").DateTimeFormat.GetMonthName(CDate(fecha).Month)
            Return Char.ToUpper(nombre(0)) & nombre.Substring(1)
        End Function

        ''' <summary>Last day of the month of a yyyyMM01 date.</summary>
        Public Shared Function fechaFinMesActual(ByVal fecha As String) As String
            Return Leer(fecha).AddMonths(1).AddDays(-1).ToString(FORMATO)
        End Function

    End Class

End Namespace
