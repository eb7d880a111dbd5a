Imports System.Data.SqlClient

Imports Instalador.Instalador
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports Microsoft.VisualBasic.PowerPacks
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraRichEdit
Imports System.Drawing
Imports System.Xml.XPath


Partial Module Funciones

#Region "FuncionesDesarrollo"

    'Función que comprueba si las dimensiones seleccionadas son Geograficas
    Function is_Not_Geografia() As Boolean
        ' Starts as True and is set to False when any geographic dimension name, wrapped in single
        ' quotes, appears in the vertical (VarCuboV), horizontal (VarCuboH) or filter (VarCuboF)
        ' selection string. InStr is a substring search, so the quotes are what stop a partial
        ' name from matching: 'Provincia' does not match a dimension called 'Provincia Venta'.
        ' Every check runs, with no early exit, and the result is the same whichever check hits
        ' first.
        is_Not_Geografia = True

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Región'") <> 0 Then is_Not_Geografia = False ' Si hay Dimensiones Geográficas en Vertical retornamos false
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Región'") <> 0 Then is_Not_Geografia = False ' Si hay Dimensiones Geográficas en Horizontal retornamos false
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Región'") <> 0 Then is_Not_Geografia = False ' Si hay Dimensiones Geográficas en Filtros retornamos false
        ' The network level names come from the user's nivelesRed settings, not from fixed text,
        ' so what counts as geographic depends on how those levels are configured for the
        ' logged-in user.
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel2 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel2 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel2 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4 & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4 & "'") <> 0 Then is_Not_Geografia = False
        ' The _Cod, _Id and _DimConc variants of levels 3 and 4 are checked as well, so selecting
        ' a level by its code or id column also counts as a geographic selection.
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_Cod & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_Cod & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_Cod & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_Cod & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_Cod & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_Cod & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_Id & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_Id & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_Id & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_Id & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_Id & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_Id & "'") <> 0 Then is_Not_Geografia = False
        ' Below the network levels, the administrative levels are checked: province, municipality,
        ' the combined municipality-postcode dimension and postcode.
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Provincia'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Provincia'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Provincia'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Municipio'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Municipio'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Municipio'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Municipio-Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Municipio-Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Municipio-Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_DimConc & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_DimConc & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel3_DimConc & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_DimConc & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_DimConc & "'") <> 0 Then is_Not_Geografia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'" & Declaraciones.UserInfo.nivelesRed.Nivel4_DimConc & "'") <> 0 Then is_Not_Geografia = False
    End Function

    Function is_Not_Muni_Cp() As Boolean
        ' Returns False when 'Municipio' or 'Cp' is selected on any axis, and True otherwise.
        is_Not_Muni_Cp = True

        ' Because the quotes are part of the search text, a selection holding only 'Municipio-Cp'
        ' matches neither 'Municipio' nor 'Cp' here, so this function still returns True for it.
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Municipio'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Municipio'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Municipio'") <> 0 Then is_Not_Muni_Cp = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Cp'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Cp'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Cp'") <> 0 Then is_Not_Muni_Cp = False
    End Function

    'Función que comprueba si las dimensiones seleccionadas son Geograficas
    Function is_Not_Geografia_SIN_Provincia() As Boolean
        ' Works like is_Not_Geografia but uses a fixed list of names instead of the user's
        ' nivelesRed levels, and 'Provincia' is not in the list. A selection whose only geographic
        ' dimension is 'Provincia' therefore returns True.
        is_Not_Geografia_SIN_Provincia = True

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Región'") <> 0 Then is_Not_Geografia_SIN_Provincia = False ' Si hay Dimensiones Geográficas en Vertical retornamos false
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Región'") <> 0 Then is_Not_Geografia_SIN_Provincia = False ' Si hay Dimensiones Geográficas en Horizontal retornamos false
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Región'") <> 0 Then is_Not_Geografia_SIN_Provincia = False ' Si hay Dimensiones Geográficas en Filtros retornamos false

        ' Zone, dealership, point-of-sale and their code and id variants follow. Both spellings,
        ' 'Cod Concesión' and 'Cod-Concesión', are checked further down, so either form of the
        ' name in the cube strings gives False.
        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Zona'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Zona'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Zona'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Puntos de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Puntos de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Puntos de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Cod Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Cod Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Cod Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'ID Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'ID Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'ID Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'ID Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'ID Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'ID Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Municipio'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Municipio'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Municipio'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Cp'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Cp'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Cp'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Cod-Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Cod-Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Cod-Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, Declaraciones.VarCubo.VarCuboV, "'Cod-Pto.Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboH, "'Cod-Pto.Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, Declaraciones.VarCubo.VarCuboF, "'Cod-Pto.Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

    End Function

    Function is_GrupoMarcas(ByVal str As String) As Boolean
        ' Returns True when the administration database holds at least one brand-group row for the
        ' current user, password, product and database. When str is given, only the group it names
        ' counts.
        is_GrupoMarcas = False
        ' Each user credential is wrapped in quotes, and any embedded single quote is doubled so
        ' that it stays inside the SQL literal.
        Dim consulta1 As String = "SELECT * FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE IdUser='" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' and PassUser='" & Replace(Declaraciones.UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(Declaraciones.UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(Declaraciones.UserInfo.DataBase, "'", "''") & "'"
        If str <> "" Then
            ' str is appended exactly as received, with no quotes added, so the caller passes it
            ' already quoted, for example 'GroupName'. An empty str leaves the group unfiltered.
            consulta1 = consulta1 & " and NOMBREGRUPO=" & str
        End If
        Dim miDS1 As New DataSet()
        ' The query goes through the web data service, and the caller reads the result table named
        ' "Table". The count check below assumes the service always returns that table, even when
        ' it has no rows.
        miDS1 = PELRAVEL_Base.WebDs.MyReader(consulta1, True, "YOUR_WS_QUERY_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If miDS1.Tables("Table").Rows.Count > 0 Then
            is_GrupoMarcas = True
        End If
    End Function
    Function is_AlgunaDefinicionAño(ByVal str As String) As Boolean
        ' Returns True when usrDefAños has any row whose Dimension equals str. As in
        ' is_GrupoMarcas, str is inserted into the SQL without quotes, so the caller supplies it
        ' quoted.
        is_AlgunaDefinicionAño = False
        Dim consulta1 As String = "SELECT * FROM administracionOnline.dbo.usrDefAños WHERE Dimension=" & str
        Dim miDS1 As New DataSet()
        miDS1 = PELRAVEL_Base.WebDs.MyReader(consulta1, True, "YOUR_WS_QUERY_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If miDS1.Tables("Table").Rows.Count > 0 Then
            is_AlgunaDefinicionAño = True
        End If
    End Function
    Function is_AlgunaDefinicionAño() As Boolean
        ' This overload takes no argument. It reads every year definition and returns True if the
        ' text in the first column of any row appears anywhere in the vertical, horizontal or
        ' filter selection strings. An empty table gives False.
        is_AlgunaDefinicionAño = False
        Dim consulta1 As String = "SELECT * FROM administracionOnline.dbo.usrDefAños"
        Dim miDS1 As New DataSet()
        miDS1 = PELRAVEL_Base.WebDs.MyReader(consulta1, True, "YOUR_WS_QUERY_KEY", "Table", Declaraciones.UserInfo.DataBase)
        If miDS1.Tables("Table").Rows.Count > 0 Then
            ' The loop visits every row and never exits early. Once the result is True it stays
            ' True, so the order of the rows does not change the outcome.
            For p As Integer = 0 To miDS1.Tables("Table").Rows.Count - 1
                ' This is a plain substring search on column 0 with no quotes added. The stored
                ' value must therefore be written the way it appears in the cube strings, for
                ' example with its own surrounding quotes, or it could match a longer name.
                If InStr(1, Declaraciones.VarCubo.VarCuboV, miDS1.Tables("Table").Rows(p).Item(0).ToString) <> 0 Then
                    is_AlgunaDefinicionAño = True
                End If
                If InStr(1, Declaraciones.VarCubo.VarCuboH, miDS1.Tables("Table").Rows(p).Item(0).ToString) <> 0 Then
                    is_AlgunaDefinicionAño = True
                End If
                If InStr(1, Declaraciones.VarCubo.VarCuboF, miDS1.Tables("Table").Rows(p).Item(0).ToString) <> 0 Then
                    is_AlgunaDefinicionAño = True
                End If
            Next
        End If
    End Function


    Public Sub GuardarDatosUsuarioRegistro()
        ' Writes the session's user profile and network levels into the per-user settings that
        ' VB's SaveSetting keeps under the "SIMMIX" application name. The "USUARIO" section holds
        ' account and permission fields, and "USUARIO_NIVELES_RED" holds the level names. Whatever
        ' reads these settings back must use the exact key names used here.
        Try
            With Declaraciones.UserInfo
                ' Tema gets a default before saving, so a missing theme is stored as "DevExpress
                ' Style" rather than passed to SaveSetting as Nothing.
                If .Tema Is Nothing Then .Tema = "DevExpress Style"
                SaveSetting("SIMMIX", "USUARIO", "IdUser", .IdUser)
                SaveSetting("SIMMIX", "USUARIO", "PassUser", .PassUser)
                SaveSetting("SIMMIX", "USUARIO", "Product", .Product)
                SaveSetting("SIMMIX", "USUARIO", "Segm", .Segm)
                SaveSetting("SIMMIX", "USUARIO", "DataBase", .DataBase)
                SaveSetting("SIMMIX", "USUARIO", "IdUnico", .IdUnico)
                SaveSetting("SIMMIX", "USUARIO", "Red", .Red)
                SaveSetting("SIMMIX", "USUARIO", "idRed", .idRed)
                SaveSetting("SIMMIX", "USUARIO", "idSeg", .idSeg)
                ' Non-string fields (flags and numbers) are converted with CType to String,
                ' because SaveSetting only stores text. A reader has to convert them back.
                SaveSetting("SIMMIX", "USUARIO", "PuntosVenta", CType(.PuntosVenta, String))
                ' In VB, comparing a String to Nothing treats Nothing as "". This line therefore
                ' skips both Nothing and an empty string, and any value saved earlier for
                ' GruposMarcas is left as it was.
                If .GruposMarcas <> Nothing Then SaveSetting("SIMMIX", "USUARIO", "GruposMarcas", .GruposMarcas)
                SaveSetting("SIMMIX", "USUARIO", "empresasCompetencia", .empresasCompetencia)
                SaveSetting("SIMMIX", "USUARIO", "mapasMappoint", CType(.mapasMappoint, String))
                SaveSetting("SIMMIX", "USUARIO", "AdminRed", CType(.AdminRed, String))
                SaveSetting("SIMMIX", "USUARIO", "AdminSeg", CType(.AdminSeg, String))
                SaveSetting("SIMMIX", "USUARIO", "AccesoDesRed", CType(.AccesoDesRed, String))
                SaveSetting("SIMMIX", "USUARIO", "TerritoryKey", .TerritoryKey)
                SaveSetting("SIMMIX", "USUARIO", "Tema", .Tema)
                SaveSetting("SIMMIX", "USUARIO", "MaxReg", CType(.MaxReg, String))

                SaveSetting("SIMMIX", "USUARIO", "desgloseProvincial", CType(.desgloseProvincial, String))
                SaveSetting("SIMMIX", "USUARIO", "desgloseMuniCp", CType(.desgloseMuniCp, String))
                SaveSetting("SIMMIX", "USUARIO", "mapasProvincia", CType(.mapasProvincia, String))

                SaveSetting("SIMMIX", "USUARIO", "EfficiencyKey", .EfficiencyKey)
                SaveSetting("SIMMIX", "USUARIO", "PriceKey", .PriceKey)
                SaveSetting("SIMMIX", "USUARIO", "LevelDataKey", .LevelDataKey)
                ' Several keys do not match their property names: dataBaseRED is saved as
                ' "BBDDred", rutaExportacionesInformes as "DirExpInformes" and
                ' accesoPublicRedOficial as "publicRedOficial".
                SaveSetting("SIMMIX", "USUARIO", "BBDDred", .dataBaseRED)
                SaveSetting("SIMMIX", "USUARIO", "Empresa", .Empresa)
                SaveSetting("SIMMIX", "USUARIO", "DirExpInformes", .rutaExportacionesInformes)

                SaveSetting("SIMMIX", "USUARIO", "tablaTerritorio", Declaraciones.UserInfo.tablaTerritorio)
                SaveSetting("SIMMIX", "USUARIO", "publicRedOficial", CType(Declaraciones.UserInfo.accesoPublicRedOficial, String))

                ' Levels 1 and 2 are stored with their name and _Id. Levels 3 and 4 also store
                ' _Cod. Their _DimConc variants, which is_Not_Geografia checks, are not written
                ' here.
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel1", Declaraciones.UserInfo.nivelesRed.Nivel1)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel1_Id", Declaraciones.UserInfo.nivelesRed.Nivel1_Id)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel2", Declaraciones.UserInfo.nivelesRed.Nivel2)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel2_Id", Declaraciones.UserInfo.nivelesRed.Nivel2_Id)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel3", Declaraciones.UserInfo.nivelesRed.Nivel3)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel3_Id", Declaraciones.UserInfo.nivelesRed.Nivel3_Id)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel3_Cod", Declaraciones.UserInfo.nivelesRed.Nivel3_Cod)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel4", Declaraciones.UserInfo.nivelesRed.Nivel4)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel4_Id", Declaraciones.UserInfo.nivelesRed.Nivel4_Id)
                SaveSetting("SIMMIX", "USUARIO_NIVELES_RED", "Nivel4_Cod", Declaraciones.UserInfo.nivelesRed.Nivel4_Cod)
            End With
        Catch ex As Exception
            ' An exception stops the remaining writes, but settings already saved stay. The user
            ' sees the error message and nothing is rethrown, so the caller cannot tell whether
            ' the save succeeded.
            XtraMessageBox.Show("Error al guardar datos usuario en registro." & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Module
