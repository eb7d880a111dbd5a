' Holds the application's shared state and constants in one module, with a few helpers for months
' and memory. The module-level objects are created once, when the module is first touched, and
' every form that reads or writes them sees the same instances. The string constants stand in for
' literal keys and labels that the rest of the program compares against. The two GetLastDayMes
' overloads ask the database for the last day of a month, using the database held in UserInfo, so
' UserInfo must be filled in before either is called. Database errors are shown in a message box
' whose title is MyProductOnline.
Imports Instalador
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System
Imports System.Diagnostics
Imports NorraNix
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports PELRAVEL_Base


''' <summary>
''' Module members are shared process-wide, so any change to one of these variables is seen by every
''' caller; nothing here guards against concurrent access.
''' </summary>
Module Declaraciones
    Public Const DesarrolloRed As String = "Desarrollo de Red"
    Public Const MyProductOnline As String = "Simmix"       'cambiar cuando libreria

    ''' <summary>
    ''' Each of these objects is built once, when the module is first touched, and lives for the
    ''' whole process; reassigning one replaces it for every user of the module.
    ''' </summary>
    Public exportConsulta As ExportConsultas = New ExportConsultas()
    Public UserInfo As UserInformation = New UserInformation()
    Public nivelesRed As NivelesRed = New NivelesRed()
    Public MyConexion As Conexion_BBDD = New Conexion_BBDD()
    Public dateUser As DataUser = New DataUser()
    ''' <summary>
    ''' Both start at zero and are plain integers with no range check here; callers decide what
    ''' values are valid.
    ''' </summary>
    Public IdPest As Integer = 0
    Public IdPest_2 As Integer = 0
    Public fechaFinAñoMovil As String = ""
    Public VarProducto As VariablesProducto = New VariablesProducto()
    Public VarTerritorio As VariablesTerritorio = New VariablesTerritorio()
    Public VarCanales As VariablesCanales = New VariablesCanales()
    Public VarCubo As VariablesCubo = New VariablesCubo()
    Public VarMapas As VariablesMapas = New VariablesMapas()
    Public VarConsultas As VariablesConsulta = New VariablesConsulta()
    Public VarCobertura As VariablesCobertura = New VariablesCobertura()
    Public VarEficiencia As VariablesEficiencia = New VariablesEficiencia()
    Public VarCompetencias As TerritorioCompetencias = New TerritorioCompetencias()
    Public isGraphicsChecked As Boolean = False
    Public isCubeTotalRow As Boolean = False
    Public Continuar As Boolean = False
    Public accesoInterno As Boolean = False
    Public mostrandoPushpin As Boolean
    Public FormsOpen As FormulariosCargados = New FormulariosCargados()
    Public TileColor As String = "#355A9B"
    Public estadisticas As CnnEstadisticas = New CnnEstadisticas()
    ''' <summary>
    ''' Both start empty and are not filled in here, so code that reads them before they are
    ''' assigned gets an empty string, not the system separators.
    ''' </summary>
    Public cultureDecimalSeparator As String = ""
    Public cultureMillesSeparator As String = ""
    Public Path As String
    Public PathTemp As String
    Public medidaMapa As String
    ''' <summary>
    ''' Declared with upper bound 2, so it has three slots, indices 0 to 2, each Nothing until
    ''' assigned.
    ''' </summary>
    Public MatrizVarcubo(2) As String
    Public canalesSinExcedentes As New List(Of String)
    Public DevTab As DevExpress.XtraTab.XtraTabPage
    Public fontCalibri9 As Font
    Public fontCalibri9bold As Font
    ''' <summary>
    ''' Holds .NET custom numeric format strings with thousands grouping: "#,0.00" shows 1234.5 as
    ''' 1,234.50, and "#,0" shows it as 1,235.
    ''' </summary>
    Class classFormatMat
        Public conDecimales As String = "#,0.00"
        Public sinDecimales As String = "#,0"
    End Class
    ''' <summary>
    ''' One shared instance, so changing its patterns changes number formatting everywhere it is
    ''' used.
    ''' </summary>
    Public typeFormatMedidaMat As New classFormatMat
    ''' <summary>
    ''' Members are numbered explicitly from 1, so a zero value does not match any named member.
    ''' </summary>
    Public Enum tipoDesglose
        totalTerritorio = 1
        algunasProvincias = 2
        algunasProvinciasConTotal = 3
    End Enum
#Region "Constantes"
#Region "Grupo Independiente Agrupados Similares"
    'Se utiliza para catalogar que una agrupación es agrupada cuenta una string
    'por tanto, en sustitición de esa string se compara con esta const
    Public Const strYES As String = "YES"
    ''' <summary>
    ''' Values like these are compared as exact strings, so a change in spelling or case breaks the
    ''' comparisons.
    ''' </summary>
    Public Const strNO As String = "NO"
#End Region

#Region "Grupo Independiente Agrupados Desglose Tooltip"
    Public Const strSOLORED As String = "Sólo red"
    Public Const strMAPASyRED As String = "Mapas y Red"
    Public Const strNADA As String = "Ninguno"
    Public Const strSOLOMAPPROV As String = "Mapas provinciales"
    Public Const strMAPPROVeIND As String = "Indices y Mapas provinciales"
#End Region

#Region "Grupo Independiente Agrupados Similares"
    'Se utiliza para catalogar que una agrupación es agrupada cuenta una string
    'por tanto, en sustitición de esa string
    Public Const strMODELOFUEL As String = "Modelo + Fuel"
    Public Const strMODELOFUELMOTOR As String = "Modelo + Fuel + Motor"
    Public Const strVERSION As String = "Versión"
#End Region

#Region "Grupo Independiente Cluster Social"
    Public Const strNACIONAL As String = "Nacional"
    Public Const strPROVINCIAL As String = "Provincial"
    Public Const strMUNICP As String = "Municipio + CP"
#End Region

    Public Const strTODO As String = "Todo"
    Public Const strMADA As String = "Nada"
    Public Const strINTERMEDIO As String = "Intermedio"

#Region "Tipo Tramos"
    Public Const tipoTramoCC As String = "CC"
    Public Const tipoTramoCV As String = "CV"
    Public Const tipoTramoPRECIO As String = "PRECIO"
    Public Const tipoTramoPESO As String = "PESO"
    Public Const tipoTramoBATALLA As String = "BATALLA"
    Public Const tipoTramoPMA As String = "PMA"
    Public Const tipoTramoALTURA As String = "ALTURA"
    Public Const tipoTramoLONGITUD As String = "LONGITUD"
    Public Const tipoTramoANCHURA As String = "ANCHURA"
    Public Const tipoTramoAUTONOMIAELECTRICOS As String = "AUTONOMIA ELECTRICOS"
    Public Const tipoTramoEMISIONES As String = "EMISIONES"
    Public Const tipoTramoEMISIONESWLTP As String = "EMISIONESWLTP"
    Public Const tipoTramoPROMOCION As String = "PROMOCIÓN"
    Public Const tipoTramoEDADUSADO As String = "EDAD USADO"
    Public Const tipoTramoEDADVN As String = "EDAD VN"
#End Region

#Region "Tipo Agrupados"
    Public Const tipoAgrupadoBODYTYPE As String = "BODYTYPE"
    Public Const tipoAgrupadoCAMBIO As String = "CAMBIO"
    Public Const tipoAgrupadoFUEL As String = "FUEL"
    Public Const tipoAgrupadoTRACCION As String = "TRACCION"
    Public Const tipoAgrupadoMODELO As String = "MODELO"
    Public Const tipoAgrupadoCANALES As String = "CANALES"
    Public Const tipoAgrupadoSUBCANALES As String = "SUBCANALES"
    Public Const tipoAgrupadoGRUPOSMARCAS As String = "MARCAS"
    Public Const tipotramoSegCC As String = "SEGCC"
    Public Const tipoAgrupadoSUBSEGMENTOS As String = "SUBSEGMENTOS"
    Public Const tipoAgrupadoSEGMENTOS As String = "SEGMENTOS"
    Public Const tipoAgrupadoMERCADOS As String = "MERCADOS"
#End Region

#Region "Opciones Menu"
    Public Const opcCANALES As String = "CANALES"
    Public Const opcTM As String = "TIPO MATRICULA"
    Public Const opcGRAFICOS As String = "GRAFICOS"
    Public Const opcTEMAS As String = "TEMA"
    Public Const opcSEGMENTACION_AUTOMATICA As String = "SEGAUT"
    Public Const opcSEGMENTACION_BODYTYPE As String = "SEGBT"
    Public Const opcADVERTENCIAS As String = "ADVERTENCIAS"
    Public Const opcADMINAREAMANAGER As String = "ADMIN_AREA_MANAGER"
    Public Const opcCANALESMARCA As String = "CANALESMARCA"
    Public Const opcPROVINCIAS As String = "PROVINCIAS"
    Public Const opcMERCADOS As String = "MERCADOS"
    Public Const opcDEFCANALES As String = "DEFCANALES"
    Public Const opcEXPORTPESTAÑASXLS As String = "EXPORTPESTAÑASXLS"
    Public Const opcEFECTIVIDADCCUBE As String = "EFECTIVIDADCCUBE"
    Public Const opcCUBOPOBLACION As String = "CUBOPOBLACION"
    Public Const opcACABADOS As String = "ACABADOS"
    Public Const opcPUBLICREDOFICIAL As String = "PUBLIC_RED_OFICIAL"
    Public Const opcEXPORTNOMBRECOLUMNAS As String = "EXPORTNOMBRECOLUMNAS"
    Public Const opcEXPORTINFORMACIONCUBO As String = "EXPORTINFORMACIONCUBO"
    Public Const opcRUTAEXPORTCADENA As String = "RUTAEXPORTCADENA"
    Public Const opcINFORMEREDMODIFICADA As String = "INFORMEREDMODIFICADA"
#End Region

#End Region
#Region "Propiedades Eficiencia"

    ''' <summary>
    ''' Each letter band is a pair of string bounds, Up and Down; for example band A runs from -100
    ''' up to -25 and band B from -25 to -15. They are strings, so callers must parse them before
    ''' comparing numbers.
    ''' </summary>
    Public Const efiA_Up As String = "-25"
    Public Const efiA_Down As String = "-100"

    Public Const efiB_Up As String = "-15"
    Public Const efiB_Down As String = "-25"

    Public Const efiC_Up As String = "-4.999999999999"
    Public Const efiC_Down As String = "-15"

    Public Const efiD_Up As String = "-4.999999999998"
    Public Const efiD_Down As String = "5"

    Public Const efiE_Up As String = "15"
    Public Const efiE_Down As String = "5"

    Public Const efiF_Up As String = "25"
    Public Const efiF_Down As String = "15"

    Public Const efiG_Upper As String = "25"
    ''' <summary>
    ''' Shares its value with efiC_Up.
    ''' </summary>
    Public Const efiZ_EQ As String = "-4.999999999999"

#End Region

    'Activar agrupado marcas
    Public varGrupoMarca As Integer
    'De momento Menu lateral solo agrupado productos y canales
    Public agrProducto As String
    Public agrTerritorio As String
    ''' <summary>
    ''' Typed as Object, so what these lists hold depends on the code that assigns them.
    ''' </summary>
    Public agrListProducto As Object
    Public agrListTerritorio As Object

    ''' <summary>
    ''' Maps 1 to 12 onto the Spanish month names; any other number falls through the Select and
    ''' returns the empty string.
    ''' </summary>
    Public Function MesDesdeNumero(NumeroMes As Integer) As String
        Dim Mes = ""
        Select Case NumeroMes
            Case 1
                Mes = "Enero"
            Case 2
                Mes = "Febrero"
            Case 3
                Mes = "Marzo"
            Case 4
                Mes = "Abril"
            Case 5
                Mes = "Mayo"
            Case 6
                Mes = "Junio"
            Case 7
                Mes = "Julio"
            Case 8
                Mes = "Agosto"
            Case 9
                Mes = "Septiembre"
            Case 10
                Mes = "Octubre"
            Case 11
                Mes = "Noviembre"
            Case 12
                Mes = "Diciembre"
        End Select
        Return Mes
    End Function
    ''' <summary>
    ''' Reverse of MesDesdeNumero; a name outside the twelve listed, including one spelled
    ''' differently, returns 0.
    ''' </summary>
    Public Function NumeroDesdeMes(Mes As String) As Integer
        Dim NumeroMes As Integer = 0
        Select Case Mes
            Case "Enero"
                NumeroMes = 1
            Case "Febrero"
                NumeroMes = 2
            Case "Marzo"
                NumeroMes = 3
            Case "Abril"
                NumeroMes = 4
            Case "Mayo"
                NumeroMes = 5
            Case "Junio"
                NumeroMes = 6
            Case "Julio"
                NumeroMes = 7
            Case "Agosto"
                NumeroMes = 8
            Case "Septiembre"
                NumeroMes = 9
            Case "Octubre"
                NumeroMes = 10
            Case "Noviembre"
                NumeroMes = 11
            Case "Diciembre"
                NumeroMes = 12

        End Select
        Return NumeroMes
    End Function
    ''' <summary>
    ''' Returns the last day of the given month as text, for example "30" for month 4, or the empty
    ''' string if either argument is not an integer or the query returns no rows.
    ''' </summary>
    Public Function GetLastDayMes(ByVal mes As String, ByVal año As String) As String
        Dim Laststring As String = ""
        Dim numMes As Integer
        Dim numAño As Integer
        ' Parsing first means only integers reach the SQL text, so stray text in mes or año cannot
        ' end up in the query.
        If Not Integer.TryParse(mes, numMes) OrElse Not Integer.TryParse(año, numAño) Then Return Laststring
        Try
            ' The month is padded to two digits: Right("00" + "4", 2) gives "04", and for 12,
            ' Right("0012", 2) gives "12". The literal is then year, month and "01". DATEDIFF
            ' counts months from day zero, +1 moves to the first of the next month, one second is
            ' taken off, and day() returns that day, so month 4 gives 30.
            Dim Lastquery As String = String.Format("SELECT day(DATEADD(s,-1,DATEADD(mm, DATEDIFF(m,0,'{0}{1}01')+1,0)))", numAño.ToString(), Right("00" + numMes.ToString(), 2))
            Dim ds As New DataSet
            ' The result is read from the table named "Table", which is the name passed in here.
            ds = PELRAVEL_Base.WebDs.MyReader(Lastquery, True, "<WEBDS_KEY>", "Table", Declaraciones.UserInfo.DataBase)
            If (ds.Tables("Table").Rows.Count > 0) Then
                Laststring = ds.Tables("Table").Rows(0).Item(0).ToString
            End If
        Catch ex As SqlClient.SqlException
            Laststring = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("Error GetLastDayMes: " & ex.Message, Global.SIMMIX.Declaraciones.MyProductOnline, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Laststring
    End Function
    ''' <summary>
    ''' Picks the month relative to the server's current date: 1 gives the last day of the previous
    ''' month, 2 the current month, 3 the next month.
    ''' </summary>
    Public Function GetLastDayMes(ByVal opt As Integer) As String
        Dim Laststring As String = ""
        Dim lastquery As String = ""
        ' The same first-of-month minus one second trick as the other overload. With +0 it steps
        ' back into the previous month, and each extra month moves one month forward. Any other
        ' opt leaves lastquery empty.
        Select Case opt
            Case 1
                lastquery = "Select day(DateAdd(s, -1, DateAdd(mm, DateDiff(m, 0, GETDATE()), 0)))"
            Case 2
                lastquery = "Select day(DateAdd(s, -1, DateAdd(mm, DateDiff(m, 0, GETDATE()) + 1, 0)))"
            Case 3
                lastquery = "Select day(DateAdd(s, -1, DateAdd(mm, DateDiff(m, 0, GETDATE()) + 2, 0)))"
        End Select

        Try
            Dim ds As New DataSet
            ds = PELRAVEL_Base.WebDs.MyReader(lastquery, True, "<WEBDS_KEY>", "Table", Declaraciones.UserInfo.DataBase)
            If (ds.Tables("Table").Rows.Count > 0) Then
                Laststring = ds.Tables("Table").Rows(0).Item(0).ToString
            End If
        Catch ex As SqlClient.SqlException
            Laststring = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("Error GetLastDayMes: " & ex.Message, Global.SIMMIX.Declaraciones.MyProductOnline, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Laststring
    End Function
    ''' <summary>
    ''' Asks Windows to trim the process's working set, so pages are paged out rather than freed;
    ''' managed memory use does not change.
    ''' </summary>
    Public Sub ClearMemory()
        Try
            ' Runs the call only on NT-family Windows; any exception, including a failure to load
            ' the native function, is swallowed, so the sub never throws.
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, -1, -1)
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub
    ''' <summary>
    ''' Declare Auto binds to the kernel32 export. Passing -1 for both sizes is the documented way
    ''' to ask Windows to remove as many pages as possible from the working set.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Integer, ByVal max As Integer) As Boolean
End Module
