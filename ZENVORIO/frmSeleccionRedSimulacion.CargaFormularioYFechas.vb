' Loading this form shows a wait form and asks the sales database for the most recent distinct
' sale dates, turning them into a quoted first-day/last-day range. It then reads the company
' segmentation, the user's markets and the brand's default regions into form fields, fills the
' date pickers and loads the user's networks. strDesdeVentas and strHastaVentas are filled by
' reference in calcularIntervaloFechasVentas, so it must run before calcularFechasCalculos, which
' parses them.
Imports ZENVORIO.WaitForm_SetDescription
Imports DevExpress.XtraSplashScreen
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports _WM
Imports PELRAVEL_Base

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmSeleccionRedSimulacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        NavComparacion.Appearance.Options.UseBackColor = False
        NavComparacion.Appearance.Options.UseForeColor = False
        NavSimulacion.Appearance.Options.UseBackColor = False
        NavSimulacion.Appearance.Options.UseForeColor = False

        Dev_TabDashboard.PageVisible = True


        Me.Logo.Image = My.Forms.frmPassCoberturas.CargarLogo()

        ' cargando is True only while Load runs and is set back to False after the wait form
        ' closes.
        cargando = True

        Me.Height = 570

        ' The wait form stays open through every query below and is closed only after the networks
        ' load.
        SplashScreenManager.ShowForm(Me, GetType(WaitForm1), True, True, False)
        SplashScreenManager.Default.SetWaitFormDescription("Calculando intervalo de fechas... 0%")
        ' Writes quoted yyyyMMdd strings into strDesdeVentas and strHastaVentas.
        calcularIntervaloFechasVentas(strDesdeVentas, strHastaVentas)

        Me.cmbCanalCalculo.SelectedIndex = 3
        Dim _oSgm As SegmentacionManager = SegmentacionManager.Instance

        Dim res As DataSet

        res = WebDs.MyReader("Select * from [" & Replace(UserInfo.DataBase, "]", "]]") & "].[dbo].[SegmentacionOficial_Empresa]  where empresa='" & Replace(UserInfo.Empresa, "'", "''") & "'", True, "<db-password>", "Table", UserInfo.DataBase)

        ' Uses SEG_ID from the first row only, and an empty result throws here.
        segmentacion_empresa = res.Tables("Table").Rows(0)("SEG_ID")

        Dim res_mercados As New DataSet

        res_mercados = WebDs.MyReader("Select distinct valor from [AdministracionOnLine].[dbo].[usrOpcionesOnline]  where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' and product='" & Replace(UserInfo.DataBase, "'", "''") & "' and tipo='MERCADOS'", True, "<db-password>", "Table", UserInfo.DataBase)

        If res_mercados.Tables("Table").Rows.Count > 0 Then
            ' Appends each value as 'value', to whatever mercados_empresa already holds; rows A
            ' and B give "'A','B'" once the trailing comma is cut at the end.
            For i As Integer = 0 To res_mercados.Tables("Table").Rows.Count - 1
                mercados_empresa += "'" & res_mercados.Tables("Table").Rows(i)("VALOR") & "'" & ","
            Next
            mercados_empresa = mercados_empresa.Substring(0, mercados_empresa.Length - 1)
        End If

        Dim res_marca_regiones_detault As New DataSet
        res_marca_regiones_detault = WebDs.MyReader("Select * from [administracionOnline].[dbo].[OPCIONES_DESARROLLO_RED] where empresa='" & Replace(UserInfo.nombreMarca, "'", "''") & "'", True, "<db-password>", "Table", UserInfo.DataBase)
        If res_marca_regiones_detault.Tables("Table").Rows.Count > 0 Then
            regionesDefectoMarca = res_marca_regiones_detault.Tables("Table").Rows(0)("REGION_DEF")
            ' Removes every character except digits, '+' and ','; for example "01 | Norte,02 |
            ' Sur" becomes "01,02".
            Dim reg As Regex = New Regex("[^\d+,]")
            regionesIDDefectoMarca = reg.Replace(regionesDefectoMarca, "")
            mercadoDepuradoMarca = res_marca_regiones_detault.Tables("Table").Rows(0)("MERCADO_DEPURADO_DEF")
        Else
            ' These fallbacks are used only when the brand has no row in OPCIONES_DESARROLLO_RED.
            regionesDefectoMarca = "00 | España"
            regionesIDDefectoMarca = "0"
            mercadoDepuradoMarca = "'E | Automatrículas', 'E | Empresas Detall', 'E | Km.0', 'P | Km.0', 'P | Particular Uso Privado', 'P | Particular Uso Público'"
        End If
        calcularFechasCalculos()
        SplashScreenManager.Default.SetWaitFormDescription("Calculando intervalo de fechas... 50%")

        cargarRedesUsuario()

        rgOperacion.SelectedIndex = 0
        SplashScreenManager.CloseForm()
        cargando = False
        Me.Refresh()

    End Sub


    Private Sub calcularFechasCalculos()
        ' The surrounding quotes added in calcularIntervaloFechasVentas are stripped so that
        ' ParseExact accepts the string.
        dateTo.Time = DateTime.ParseExact(strHastaVentas.Replace("'", ""), "yyyyMMdd", CultureInfo.CurrentCulture)
        dateFrom.Time = DateTime.ParseExact(strDesdeVentas.Replace("'", ""), "yyyyMMdd", CultureInfo.CurrentCulture)

    End Sub
    Private Sub calcularIntervaloFechasVentas(ByRef strDesde_local As String, ByRef strHasta_local As String)

        ' Style 112 yields yyyyMMdd text, so DISTINCT works per day and the descending sort puts
        ' the latest date first.
        Dim strSql As String = "SELECT distinct convert(varchar, fecha_venta ,112) fecha  FROM [" & Replace(UserInfo.bbddVentas, "]", "]]") &
                "].dbo.[Asignacion_Ventas] where mmes = 1 order by fecha desc"

        Dim ResDs As New DataSet

        ResDs = WebDs.MyReader(strSql, True, "<db-password>", "Table", UserInfo.DataBase)

        ' The first row is the newest date, and an empty table throws here.
        strHasta_local = ResDs.Tables("Table").Rows(0).Item(0)
        ' The start is the twelfth-newest distinct date, or the oldest one when there are fewer;
        ' with 5 rows, Rows(4) is used.
        If ResDs.Tables("Table").Rows.Count >= 12 Then
            strDesde_local = ResDs.Tables("Table").Rows(11).Item(0)
        Else
            strDesde_local = ResDs.Tables("Table").Rows(ResDs.Tables("Table").Rows.Count - 1).Item(0)
        End If

        ' The end is widened to its month's last day and the start to its month's first day, both
        ' quoted for SQL use.
        strHasta_local = "'" & UltimoDiaDelMes(DateTime.ParseExact(strHasta_local, "yyyyMMdd", CultureInfo.CurrentCulture)).ToString("yyyyMMdd",
                                                            CultureInfo.InvariantCulture) + "'"
        strDesde_local = "'" & PrimerDiaDelMes(DateTime.ParseExact(strDesde_local, "yyyyMMdd", CultureInfo.CurrentCulture)).ToString("yyyyMMdd",
                                                            CultureInfo.InvariantCulture) + "'"

    End Sub
    ''' <summary> Obtiene la fecha del primer día del mes a partir de fecha especificada. </summary>
    Public Shared Function PrimerDiaDelMes(ByVal dtmFecha As Date) As Date
        Return DateSerial(Year(dtmFecha), Month(dtmFecha), 1)
    End Function
    Public Shared Function UltimoDiaDelMes(ByVal dtmFecha As Date) As Date
        ' Day 0 of the next month rolls back to this month's last day; for December, month 13
        ' rolls into January of the next year, so the result is 31 December.
        Return DateSerial(Year(dtmFecha), Month(dtmFecha) + 1, 0)
    End Function

    Private Sub cargarValoresMercado()

        ' The metodoSwitch state alone decides whether market values load from quotas or from
        ' sales.
        If metodoSwitch.IsOn Then
            cargaValoresMercadoCuotas()
        Else
            cargaValoresMercadoVentas()
        End If

    End Sub

End Class
