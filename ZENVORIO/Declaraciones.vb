Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraMap
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports devsd = DevExpress.Spreadsheet
Imports DevExpress.XtraTab
Imports DevExpress.XtraLayout
Imports System.IO
Imports NorraNix
Imports Instalador
Imports PlugIn_Interfaces
Imports System


Public Module Declaraciones
    Public exportConsulta As New NorraNix.ExportConsultas
    Public UserInfo As New NorraNix.UserInformation
    Public Const DesarrolloRed = "Desarrollo de Red"
    Public Const MyProductOnline As String = "Simmix"
    Public mostrandoPushpin As Boolean
    Public nivelesRed As New NorraNix.NivelesRed
    Public IdPest As Integer = 0
    Public IdPest_2 As Integer = 0
    Public MyConexion As New NorraNix.Conexion_BBDD
    Public dateUser As New DataUser
    Public objSIMMIX_Global As NorraNix.SIMMIX_Model
    Public fechaFinAñoMovil As String = ""
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarProducto As New VariablesProducto
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarTerritorio As New VariablesTerritorio
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarCanales As New VariablesCanales
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarCubo As New VariablesCubo
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarMapas As New VariablesMapas
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarConsultas As New VariablesConsulta
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarCobertura As New VariablesCobertura
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarEficiencia As New VariablesEficiencia
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public VarCompetencias As New TerritorioCompetencias
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public Path, PathTemp As String
    Public isGraphicsChecked As Boolean = False
    Public isCubeTotalRow As Boolean = False
    Public medidaMapa As String
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public Continuar As Boolean = False
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public mapaRedOpen As Boolean = False
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
    Public mapaSeleccionOpen As Boolean = False
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Disable warning BC42106 ' No se puede establecer un inicializador de variable local estática
    Public FormsOpen As New FormulariosCargados
#Enable warning BC42105 ' No se puede establecer un inicializador de variable local estática
#Enable warning BC42106 ' No se puede establecer un inicializador de variable local estática
    Public DevTab As DevExpress.XtraTab.XtraTabPage
    Public fontCalibri9 As System.Drawing.Font
    Public fontCalibri9bold As System.Drawing.Font
    Public varGrupoMarca As Integer
    Public agrProducto As String
    Public agrTerritorio As String
    Public agrListProducto
    Public agrListTerritorio
    Public TileColor As String = "#355A9B"
    Private Declare Auto Function SetProcessWorkingSetSize Lib "kernel32.dll" _
    (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean
    Public estadisticas As New CnnEstadisticas

    Public Const efiA_Up = "-25"
    Public Const efiA_Down = "-100"
    Public Const efiB_Up = "-15"
    Public Const efiB_Down = "-25"
    Public Const efiC_Up = "-4.999999999999"
    Public Const efiC_Down = "-15"
    Public Const efiD_Up = "-4.999999999998"
    Public Const efiD_Down = "5"
    Public Const efiE_Up = "15"
    Public Const efiE_Down = "5"
    Public Const efiF_Up = "25"
    Public Const efiF_Down = "15"
    Public Const efiG_Upper = "25"
    Public Const efiZ_EQ = "-4.999999999999"


    Public cultureDecimalSeparator As String = ""
    Public cultureMillesSeparator As String = ""
    Public MatrizVarcubo(2) As String

    Public canalesSinExcedentes As New List(Of String)

    Public Sub ClearMemory()
        Try
            If System.Environment.OSVersion.Platform = PlatformID.Win32NT Then
                SetProcessWorkingSetSize(System.Diagnostics.Process.GetCurrentProcess().Handle, -1, -1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Enum tipoDesglose
        totalTerritorio = 1
        algunasProvincias = 2
        algunasProvinciasConTotal = 3
    End Enum

    Public Sub cerrarAplicaciones()
        Try
            For Each pro As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("SIMMIX_RED")
                Using pro
                    pro.CloseMainWindow()
                End Using
            Next
            For Each pro As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("SIMMIX_MAP")
                Using pro
                    pro.CloseMainWindow()
                End Using
            Next
            For Each pro As System.Diagnostics.Process In System.Diagnostics.Process.GetProcessesByName("SIMMIX_COBERTURAS")
                Using pro
                    pro.CloseMainWindow()
                End Using
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Const strYES As String = "YES"
    Public Const strNO As String = "NO"
    Public Const strSOLORED As String = "Sólo red"
    Public Const strMAPASyRED As String = "Mapas y Red"
    Public Const strNADA As String = "Ninguno"
    Public Const strSOLOMAPPROV As String = "Mapas provinciales"
    Public Const strMAPPROVeIND As String = "Indices y Mapas provinciales"
    Public Const strMODELOFUEL As String = "Modelo + Fuel"
    Public Const strMODELOFUELMOTOR As String = "Modelo + Fuel + Motor"
    Public Const strVERSION As String = "Versión"
    Public Const strNACIONAL As String = "Nacional"
    Public Const strPROVINCIAL As String = "Provincial"
    Public Const strMUNICP As String = "Municipio + CP"
    Public Const strTODO As String = "Todo"
    Public Const strMADA As String = "Nada"
    Public Const strINTERMEDIO As String = "Intermedio"

    Public Const tipoTramoCC As String = "CC"
    Public Const tipoTramoCV As String = "CV"
    Public Const tipoTramoPRECIO As String = "PRECIO"
    Public Const tipoTramoPESO As String = "PESO"
    Public Const tipoTramoBATALLA As String = "BATALLA"
    Public Const tipoTramoPMA As String = "PMA"
    Public Const tipoTramoEMISIONES As String = "EMISIONES"
    Public Const tipoTramoPROMOCION As String = "PROMOCIÓN"
    Public Const tipoTramoEDADUSADO As String = "EDAD USADO"
    Public Const tipoTramoEDADVN As String = "EDAD VN"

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


    Public Const opcCANALES As String = "CANALES"
    Public Const opcTM As String = "TIPO MATRICULA"
    Public Const opcGRAFICOS As String = "GRAFICOS"
    Public Const opcTEMAS As String = "TEMA"
    Public Const opcSEGMENTACION_AUTOMATICA As String = "SEGAUT"
    Public Const opcSEGMENTACION_BODYTYPE As String = "SEGBT"
    Public Const opcADVERTENCIAS As String = "ADVERTENCIAS"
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


End Module
