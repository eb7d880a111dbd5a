' Answers working-day questions for a country's calendar (default "ES") by passing dates as
' yyyyMMdd strings to DiasLaborablesPaisDAO, and works out further dates from those answers. A
' single lazily created instance, reached through Instance, owns the DAO. Simple queries go
' straight to the DAO. The last-working-day methods parse the date and step back one day at a
' time, asking esLaborable at each step. The GetFechaNormalizada family combines counts from
' several of these methods to find the comparable day in an earlier month or year. Methods that
' parse or shift a date log any failure through the inherited [Error] and rethrow it.
Imports System.Globalization
Imports PELRAVEL_Base

Public Class DiasLaborablesPaisManager
    Inherits LoggerHelper

#Region "Attributes"

    ''' <summary>
    ''' Owned by the single instance; every calendar query below goes through it.
    ''' </summary>
    Private diaslaborablesDAO As DiasLaborablesPaisDAO

    ''' <summary>
    ''' The calendar's answer for a working day; esLaborable compares against it.
    ''' </summary>
    Public Const LABORABLE_CONST As String = "1"
    ''' <summary>
    ''' esLaborable returns False for this value and for any other answer that is not
    ''' LABORABLE_CONST.
    ''' </summary>
    Public Const FESTIVO_CONST As String = "0"

    ''' <summary>
    ''' Holds the one instance, built the first time Instance is read; because the constructor is
    ''' private, Instance is the only way to get an object.
    ''' </summary>
    Private Shared FInstance As DiasLaborablesPaisManager = Nothing

#End Region

#Region "Constructors"

    Private Sub New()

        diaslaborablesDAO = New DiasLaborablesPaisDAO

    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Instance() As DiasLaborablesPaisManager
        Get
            If (FInstance Is Nothing) Then
                FInstance = New DiasLaborablesPaisManager()
            End If
            Return FInstance
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The DAO takes the country first and the date second, the reverse of this method's order, so
    ''' keep that order when editing the call.
    ''' </summary>
    Public Function selectDiasEnMes(ByVal fecha As String, Optional ByVal pais As String = "ES") As DataTable

        Return diaslaborablesDAO.selectDiasEnMes(pais, fecha)

    End Function


    ''' <summary>
    ''' incluirDia decides whether fecha itself is counted; the normalization methods below pass
    ''' False.
    ''' </summary>
    Public Function getDiasRestantesLaborablesEnMes(ByVal fecha As String, incluirDia As Boolean, Optional ByVal pais As String = "ES") As Integer

        Return diaslaborablesDAO.selectDiasRestantesLaborablesEnMes(fecha, incluirDia, pais)

    End Function
    Public Function getDiasPasadosLaborablesEnMes(ByVal fecha As String, incluirDia As Boolean, Optional ByVal pais As String = "ES") As Integer

        Return diaslaborablesDAO.selectDiasPasadosLaborablesEnMes(fecha, incluirDia, pais)

    End Function
    ''' <summary>
    ''' Returns True only when the DAO answers exactly LABORABLE_CONST; FESTIVO_CONST or any other
    ''' text gives False.
    ''' </summary>
    Public Function esLaborable(ByVal fecha As String, Optional ByVal pais As String = "ES") As Boolean

        If (diaslaborablesDAO.esLaborable(fecha, pais).CompareTo(LABORABLE_CONST) = 0) Then

            Return True

        Else

            Return False

        End If

    End Function
    ''' <summary>
    ''' These four pass a working-day ordinal (numeroDiaLaborable) to the DAO to find the matching
    ''' day in a related month; the GetFechaNormalizada methods choose which one to call.
    ''' </summary>
    Public Function getDiaAnioAnteriorDesdeLaborableFechaActual(ByVal fecha As String, numeroDiaLaborable As Integer, Optional ByVal pais As String = "ES") As Integer

        Return diaslaborablesDAO.selectMismoDiaLaborableEnMesEnAnioAnterior(fecha, numeroDiaLaborable, pais)

    End Function

    Public Function getDiaAnioAnteriorDesdeLaborableFechaActualFechaEntera(ByVal fecha As String, numeroDiaLaborable As Integer, Optional ByVal pais As String = "ES") As String

        Return diaslaborablesDAO.selectMismoDiaLaborableEnMesEnAnioAnteriorFechaEntera(fecha, numeroDiaLaborable, pais)

    End Function

    Public Function getDiaMesAnteriorDesdeLaborableFechaActualFechaEntera(ByVal fecha As String, numeroDiaLaborable As Integer, Optional ByVal pais As String = "ES") As String

        Return diaslaborablesDAO.selectMismoDiaLaborableEnMesEnMesAnteriorFechaEntera(fecha, numeroDiaLaborable, pais)

    End Function

    Public Function getDiarDesdeLaborableFechaActualFechaEntera(ByVal fecha As String, numeroDiaLaborable As Integer, Optional ByVal pais As String = "ES") As String

        Return diaslaborablesDAO.selectMismoDiaLaborableEnMesEnFechaEntera(fecha, numeroDiaLaborable, pais)

    End Function


    Public Function getDiasLaborablesEnMes(ByVal fecha As String, Optional ByVal pais As String = "ES") As Integer

        Return diaslaborablesDAO.getDiasLaborablesEnMes(fecha, pais)

    End Function
    Public Function getDiasLaborablesEnMesAnterior(ByVal fecha As String, Optional ByVal pais As String = "ES") As Integer

        Try

            ' FechasHelper.fechaMesAnterior moves the date back one month, so the DAO counts the
            ' previous month's working days; a failure logs the original fecha and is rethrown.
            Dim fechaCorregida As String = FechasHelper.fechaMesAnterior(fecha)

            Return diaslaborablesDAO.getDiasLaborablesEnMes(fechaCorregida, pais)

        Catch ex As Exception

            [Error]("Error al pasar a fecha: " + fecha)

            Throw ex

        End Try

    End Function

    Public Function getDiasLaborablesEnMesAnioPasado(ByVal fecha As String, Optional ByVal pais As String = "ES") As Integer

        Try

            Dim fechaCorregida As String = FechasHelper.fechaAñoAnterior(fecha)

            Return diaslaborablesDAO.getDiasLaborablesEnMes(fechaCorregida, pais)

        Catch ex As Exception

            [Error]("Error al pasar a fecha: " + fecha)

            Throw ex

        End Try

    End Function

    Public Function getDiasLaborablesEnMesDosAniosPasados(ByVal fecha As String, Optional ByVal pais As String = "ES") As Integer

        Try

            ' fechaAñoAnterior is applied twice, so the count is for the same month two years
            ' back.
            Dim fechaCorregida As String = FechasHelper.fechaAñoAnterior(FechasHelper.fechaAñoAnterior(fecha))

            Return diaslaborablesDAO.getDiasLaborablesEnMes(fechaCorregida, pais)

        Catch ex As Exception

            [Error]("Error al pasar a fecha: " + fecha)

            Throw ex

        End Try

    End Function

    Public Function getDiaDePrimerLunesDespuesLaborablesPasadosSuperenLaborablesRestantes(ByVal fecha As String, Optional ByVal pais As String = "ES") As Integer


        Return diaslaborablesDAO.getDiaDePrimerLunesDespuesLaborablesPasadosSuperenLaborablesRestantes(fecha, pais)

    End Function

    ''' <summary>
    ''' The GetFechaNormalizada methods compare this day number with the day of fecha to decide
    ''' which side of the mid-month cut-off the date falls on.
    ''' </summary>
    Public Function getDiaDePrimerLunesTrasDia14(ByVal fecha As String, Optional ByVal pais As String = "ES") As Integer

        Return diaslaborablesDAO.getDiaDePrimerLunesTrasDia14(fecha, pais)

    End Function

    Public Function getDiaLaborableAnterior(ByVal fecha As String, Optional ByVal pais As String = "ES") As Date

        Try


            ' ParseExact accepts only eight digits in yyyyMMdd order; any other input throws, and
            ' the exception is logged and rethrown.
            Dim fechaConvertida As Date = Date.ParseExact(fecha, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, DateTimeStyles.None)

            ' Because the date steps back once before the loop, fecha itself is never returned,
            ' even if it is a working day. For example, a Monday whose Saturday and Sunday are
            ' non-working gives the Friday before.
            fechaConvertida = fechaConvertida.AddDays(-1)

            ' Each step asks the "ES" calendar through esLaborable, so every day checked costs one
            ' DAO call.
            While Not esLaborable(fechaConvertida.ToString("yyyyMMdd"), "ES")

                fechaConvertida = fechaConvertida.AddDays(-1)

            End While

            Return fechaConvertida

        Catch ex As Exception

            [Error]("Error al convertir la fecha: " + fecha)

            Throw ex

        End Try

    End Function

    Public Function getPrimerDiaLaborableEnMes(ByVal fecha As String, Optional ByVal pais As String = "ES") As String

        Try

            Return diaslaborablesDAO.GetPrimerDiaLaborableEnMes(fecha, pais)

        Catch ex As Exception

            [Error]("Error al convertir la fecha: " + fecha)

            Throw ex

        End Try

    End Function
    Public Function getUltimoDiaMesActual(ByVal fecha As String, Optional ByVal pais As String = "ES") As Date

        Try

            Dim fechaConvertida As Date = Date.ParseExact(fecha, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, DateTimeStyles.None)

            ' Example: 20240215 gives DaysInMonth(2024, 2) = 29, so the result is 2024-02-29.
            Return New DateTime(fechaConvertida.Year, fechaConvertida.Month, DateTime.DaysInMonth(fechaConvertida.Year, fechaConvertida.Month))

        Catch ex As Exception

            [Error]("Error al convertir la fecha: " + fecha)

            Throw ex

        End Try

    End Function

    Public Function getUltimoDiaLaborableMesActual(ByVal fecha As String, Optional ByVal pais As String = "ES") As Date

        Try

            Dim fechaConvertida As Date = Date.ParseExact(fecha, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, DateTimeStyles.None)

            Dim ultimoDiaDelMes As Date = New DateTime(fechaConvertida.Year, fechaConvertida.Month, DateTime.DaysInMonth(fechaConvertida.Year, fechaConvertida.Month))

            ' Starts at the month's last calendar day and moves back until esLaborable answers
            ' yes; if that day is already a working day, it is returned unchanged.
            While Not esLaborable(ultimoDiaDelMes.ToString("yyyyMMdd"), "ES")

                ultimoDiaDelMes = ultimoDiaDelMes.AddDays(-1)

            End While

            Return ultimoDiaDelMes

        Catch ex As Exception

            [Error]("Error al convertir la fecha: " + fecha)

            Throw ex

        End Try

    End Function


    Public Function getUltimoDiaLaborableMesAnterior(ByVal fecha As String, Optional ByVal pais As String = "ES") As Date

        Try

            Dim fechaConvertida As Date = Date.ParseExact(fecha, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, DateTimeStyles.None)

            ' Only the month number is kept, so the loop below walks back from fecha until it
            ' reaches that month, stopping on its last day. For example, 20240315 gives month 2
            ' and stops at 20240229; from January the target is 12, reached at 31 December of the
            ' year before.
            Dim mesANterior = fechaConvertida.AddMonths(-1).Month

            While Not fechaConvertida.Month = mesANterior

                fechaConvertida = fechaConvertida.AddDays(-1)

            End While

            ' The same backward search as getDiaLaborableAnterior, except that the starting day is
            ' kept if it is a working day.
            While Not esLaborable(fechaConvertida.ToString("yyyyMMdd"), "ES")

                fechaConvertida = fechaConvertida.AddDays(-1)

            End While

            Return fechaConvertida

        Catch ex As Exception

            [Error]("Error al convertir la fecha: " + fecha)

            Throw ex

        End Try

    End Function

    Public Function getUltimoDiaLaborableDosMesesAtras(ByVal fecha As String, Optional ByVal pais As String = "ES") As Date

        Try

            Dim fechaConvertida As Date = Date.ParseExact(fecha, "yyyyMMdd", Globalization.CultureInfo.CurrentCulture, DateTimeStyles.None)

            ' The same walk with a target two months back: 20240315 gives month 1, passes through
            ' February and stops at 20240131.
            Dim mesANterior = fechaConvertida.AddMonths(-2).Month

            While Not fechaConvertida.Month = mesANterior

                fechaConvertida = fechaConvertida.AddDays(-1)

            End While

            While Not esLaborable(fechaConvertida.ToString("yyyyMMdd"), "ES")

                fechaConvertida = fechaConvertida.AddDays(-1)

            End While

            Return fechaConvertida

        Catch ex As Exception

            [Error]("Error al convertir la fecha: " + fecha)

            Throw ex

        End Try

    End Function

    Public Function GetDiasLaborables(ByVal anio As Integer, Optional ByVal pais As String = "ES") As DataTable

        Return diaslaborablesDAO.GetDiasLaborables(anio, pais)

    End Function

    Public Function GetDiasNoLaborables(anio As Integer, Optional ByVal pais As String = "ES") As DataTable
        Return diaslaborablesDAO.GetDiasNoLaborables(anio, pais)
    End Function

    ''' <summary>
    ''' Función que obtiene generar una fecha “normalizada” para la comparación de periodos equivalentes. Además normaliza el mes actual para que sea comparable con meses pasados..;
    ''' </summary>
    ''' <param name="fecha">Fecha actual</param>
    ''' <returns>String con la fecha.</returns>
    Public Function GetFechaNormalizada(ByVal fecha As String, Optional ByVal pais As String = "ES") As String

        Try

            Dim anio As String = DateAndTime.Year(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = DateAndTime.Month(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = DateAndTime.Day(Date.ParseExact(fecha, "yyyyMMdd", Nothing))


            ' Both counts leave fecha itself out (incluirDia False): one counts the working days
            ' still to come in this month, the other those already passed.
            Dim laborablesVirtualesRestantes As Integer = getDiasRestantesLaborablesEnMes(fecha, False, pais)
            Dim laborablesVirtualesPasados As Integer = getDiasPasadosLaborablesEnMes(fecha, False, pais)
            ' Total working days of the previous month, used only in the late-month branch.
            Dim laborablesTotalesMesAnterior = getDiasLaborablesEnMesAnterior(fecha, "ES")

            ' Early-month branch. With OrElse, the DAO is asked for the first Monday after day 14
            ' only when dia is 14 or more. In this branch the date is matched by counting working
            ' days from the start of the month.
            If (Integer.Parse(dia) < 14 OrElse
                Integer.Parse(dia) < getDiaDePrimerLunesTrasDia14(fecha, "ES")) Then

                ' With no working day before fecha, as on the month's first working day, the
                ' ordinal would be 0, so it is raised to 1, the first working day.
                If laborablesVirtualesPasados = 0 Then
                    laborablesVirtualesPasados = 1
                End If

                ' Example: on the 5th with 2 working days already passed, the result is the date
                ' of the 2nd working day of the previous month.
                Return getDiaMesAnteriorDesdeLaborableFechaActualFechaEntera(fecha, laborablesVirtualesPasados, "ES")


            Else


                ' The late-month branch counts from the end instead. If the previous month had 21
                ' working days and 7 remain after fecha, the result is its 14th working day, so
                ' both dates have 7 working days left.
                Return getDiaMesAnteriorDesdeLaborableFechaActualFechaEntera(fecha, laborablesTotalesMesAnterior - laborablesVirtualesRestantes, "ES")


            End If

        Catch ex As Exception

            [Error](ex.Message)

            ' Throw on its own rethrows with the original stack trace after the message has been
            ' logged.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Función que obtiene generar una fecha “normalizada” para la comparación de periodos equivalentes del año actual. Además normaliza el mes actual para que sea comparable con meses pasados..;
    ''' </summary>
    ''' <param name="fecha">Fecha actual</param>
    ''' <returns>String con la fecha.</returns>
    Public Function GetFechaNormalizadaAñoActual(ByVal fecha As String, Optional ByVal pais As String = "ES") As String

        Try

            Dim anio As String = DateAndTime.Year(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = DateAndTime.Month(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = DateAndTime.Day(Date.ParseExact(fecha, "yyyyMMdd", Nothing))


            Dim laborablesVirtualesRestantes As Integer = getDiasRestantesLaborablesEnMes(fecha, False, pais)
            Dim laborablesVirtualesPasados As Integer = getDiasPasadosLaborablesEnMes(fecha, False, pais)
            ' Same scheme as GetFechaNormalizada, but the total comes from the same month a year
            ' earlier and the match is made there, through
            ' getDiaAnioAnteriorDesdeLaborableFechaActualFechaEntera.
            Dim laborablesTotalesMesAnterior = getDiasLaborablesEnMesAnioPasado(fecha, "ES")


            If (Integer.Parse(dia) < 14 OrElse
                Integer.Parse(dia) < getDiaDePrimerLunesTrasDia14(fecha, "ES")) Then

                '' antes del control de cierre SEDA del dia 14
                If laborablesVirtualesPasados = 0 Then
                    laborablesVirtualesPasados = 1
                End If

                Return getDiaAnioAnteriorDesdeLaborableFechaActualFechaEntera(fecha, laborablesVirtualesPasados, "ES")

            Else

                Return getDiaAnioAnteriorDesdeLaborableFechaActualFechaEntera(fecha, laborablesTotalesMesAnterior - laborablesVirtualesRestantes, "ES")

            End If

        Catch ex As Exception

            [Error](ex.Message)

            Throw

        End Try


    End Function

    ''' <summary>
    ''' Función que obtiene generar una fecha “normalizada” para la comparación de periodos equivalentes del año anterior. Además normaliza el mes actual para que sea comparable con meses pasados..;
    ''' </summary>
    ''' <param name="fecha">Fecha actual</param>
    ''' <returns>String con la fecha.</returns>
    Public Function GetFechaNormalizadaAnioAnterior(ByVal fecha As String, Optional ByVal pais As String = "ES") As String

        Try

            Dim anio As String = DateAndTime.Year(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = DateAndTime.Month(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = DateAndTime.Day(Date.ParseExact(fecha, "yyyyMMdd", Nothing))


            Dim laborablesVirtualesRestantes As Integer = getDiasRestantesLaborablesEnMes(fecha, False, pais)
            Dim laborablesVirtualesPasados As Integer = getDiasPasadosLaborablesEnMes(fecha, False, pais)
            ' The totals come from the same month two years back. The date passed on below is
            ' first moved back one year with FechasHelper.fechaAñoAnterior, and the DAO's
            ' previous-year search starts from that shifted date.
            Dim laborablesTotalesMesAnterior = getDiasLaborablesEnMesDosAniosPasados(fecha, "ES")


            If (Integer.Parse(dia) < 14 OrElse
                Integer.Parse(dia) < getDiaDePrimerLunesTrasDia14(fecha, "ES")) Then

                '' antes del control de cierre SEDA del dia 14
                If laborablesVirtualesPasados = 0 Then
                    laborablesVirtualesPasados = 1
                End If

                Return getDiaAnioAnteriorDesdeLaborableFechaActualFechaEntera(FechasHelper.fechaAñoAnterior(fecha), laborablesVirtualesPasados, "ES")

            Else

                Return getDiaAnioAnteriorDesdeLaborableFechaActualFechaEntera(FechasHelper.fechaAñoAnterior(fecha), laborablesTotalesMesAnterior - laborablesVirtualesRestantes, "ES")

            End If

        Catch ex As Exception

            [Error](ex.Message)

            Throw

        End Try


    End Function

    ''' <summary>
    ''' Función que obtiene generar una fecha “normalizada” para la comparación de periodos equivalentes de dos años anteriores. Además normaliza el mes actual para que sea comparable con meses pasados..;
    ''' </summary>
    ''' <param name="fecha">Fecha actual</param>
    ''' <returns>String con la fecha.</returns>
    Public Function GetFechaNormalizadaDosAniosAnterior(ByVal fecha As String, Optional ByVal pais As String = "ES") As String

        Try


            ' Only the year moves back two; month and day are kept. For 29 February, the day is
            ' limited to the last day of that month in the target year.
            Dim anio As String = DateAndTime.Year(Date.ParseExact(fecha, "yyyyMMdd", Nothing)) - 2
            Dim mes As String = DateAndTime.Month(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = DateAndTime.Day(Date.ParseExact(fecha, "yyyyMMdd", Nothing))
            ' Example: 20240229 gives year 2022 and DaysInMonth(2022, 2) = 28, so the target day
            ' is 20220228.
            Dim diaDestino As Integer = Math.Min(Integer.Parse(dia), DateTime.DaysInMonth(Integer.Parse(anio), Integer.Parse(mes)))

            Dim laborablesVirtualesRestantes As Integer = getDiasRestantesLaborablesEnMes(fecha, False, pais)
            Dim laborablesVirtualesPasados As Integer = getDiasPasadosLaborablesEnMes(fecha, False, pais)
            Dim laborablesTotalesMesAnterior = getDiasLaborablesEnMesDosAniosPasados(fecha, "ES")


            If (Integer.Parse(dia) < 14 OrElse
                Integer.Parse(dia) < getDiaDePrimerLunesTrasDia14(fecha, "ES")) Then

                '' antes del control de cierre SEDA del dia 14
                If laborablesVirtualesPasados = 0 Then
                    laborablesVirtualesPasados = 1
                End If

                ' The target date is already built in the year being searched, so it is passed to
                ' the DAO as is, with no further shift on this side.
                Return getDiarDesdeLaborableFechaActualFechaEntera(New DateTime(Integer.Parse(anio), Integer.Parse(mes), diaDestino).ToString("yyyyMMdd"), laborablesVirtualesPasados, "ES")

            Else

                Return getDiarDesdeLaborableFechaActualFechaEntera(New DateTime(Integer.Parse(anio), Integer.Parse(mes), diaDestino).ToString("yyyyMMdd"), laborablesTotalesMesAnterior - laborablesVirtualesRestantes, "ES")

            End If


        Catch ex As Exception

            [Error](ex.Message)

            Throw

        End Try


    End Function

#End Region

End Class
