' Turns the module-wide filter state (VarProducto, VarTerritorio, VarCanales, VarCubo,
' VarCobertura and the rest) into what other code consumes. It produces a multi-line footer
' listing the active filters, a SIMMIX_Model snapshot of every filter group, and a territorial
' field name rewritten for the aggregation setting in agrTerritorio. It also asks the database
' whether a network id is flagged official. Two private checks report whether a geographic filter
' is set and whether municipality or postal code is involved. None of these functions assign that
' global state, so callers must fill it first, and each result reflects the state at the moment of
' the call.
Imports NorraNix
Imports PELRAVEL_Base
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraCharts
Imports System.Data

Partial Module Funciones


    ''' <summary>
    ''' Reports whether any geographic filter is active. Region counts as unset when it is empty or
    ''' "00", so Region "00" with every other territory field empty gives False. A non-empty Zona,
    ''' Concesion, PtosVenta, Provincia, Municipio or Cp gives True.
    ''' </summary>
    Private Function hayFiltroGeografia() As Boolean
        If (VarTerritorio.Var_Region = "" Or VarTerritorio.Var_Region = "00") AndAlso VarTerritorio.Var_Zona = "" AndAlso VarTerritorio.Var_Concesion = "" AndAlso VarTerritorio.Var_PtosVenta = "" AndAlso VarTerritorio.Var_Provincia = "" AndAlso VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" Then
            Return False
        Else
            Return True

        End If


    End Function
    Private Function incluirMuniCp() As Boolean
        ' All three cube lists F, H and V must be set. If any is Nothing, the function returns
        ' Nothing, which a Boolean function hands back as False.
        If Not VarCubo.VarCuboF Is Nothing AndAlso Not VarCubo.VarCuboH Is Nothing AndAlso Not VarCubo.VarCuboV Is Nothing Then
            ' True when a municipality or postal code filter is set, or when "Municipio" or "Cp"
            ' appears in the F, H or V cube lists. CuboM is not examined.
            Return VarTerritorio.Var_Municipio <> "" OrElse VarTerritorio.Var_Cp <> "" OrElse VarCubo.VarCuboF.Contains("Municipio") OrElse VarCubo.VarCuboH.Contains("Municipio") OrElse VarCubo.VarCuboV.Contains("Municipio") OrElse VarCubo.VarCuboF.Contains("Cp") OrElse VarCubo.VarCuboH.Contains("Cp") OrElse VarCubo.VarCuboV.Contains("Cp")
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' fechas needs at least four entries: indexes 0 and 1 form the start and 2 and 3 form the end.
    ''' With fewer than four, the list indexer throws before any filter is read.
    ''' </summary>
    Public Function CrearFooter(ByVal fechas As List(Of String)) As String
        ' Montamos el <Footer> para las listas (Se fabrica un String muy grande sólo una vez)
        Dim Footer As String = ""  'Contiene la información que se visualiza en el footer de la lista
        ' The separator and "FILTROS:" header end with vbCr only, while every filter line added
        ' below starts with vbCrLf.
        Footer = "--------------------" & vbCr & "FILTROS:" & vbCr

        ' With fechas = {"A","B","C","D","E"} this gives "Fecha inicial: A B , Fecha final: C D"
        ' and then " (E)" from the optional fifth entry.
        Footer &= "Fecha inicial: " & fechas(0).ToString & " " & fechas(1).ToString & " , Fecha final: " & fechas(2).ToString & " " & fechas(3).ToString
        If fechas.Count > 4 Then
            Footer += " (" & fechas(4).ToString & ")"
        End If

        ' Each product filter adds one line only when its value is non-empty, so the line order is
        ' fixed and unset filters leave no trace.
        With VarProducto
            If .Var_Licencias <> "" Then Footer &= vbCrLf & "Licencia: " & .Var_Licencias
            If .Var_Mercado <> "" Then Footer &= vbCrLf & "Mercado: " & .Var_Mercado
            ' The test is on Var_SEG_CC, but the text printed is Var_SEG_CC_footer, appended
            ' straight after "Seg. CC." with no space.
            If .Var_SEG_CC <> "" Then Footer &= vbCrLf & "Seg. CC." & .Var_SEG_CC_footer
            If .Var_Seg <> "" Then Footer &= vbCrLf & "Segmento: " & .Var_Seg
            If .Var_SubSeg <> "" Then Footer &= vbCrLf & "SubSegmento: " & .Var_SubSeg
            If .Var_Marca <> "" Then Footer &= vbCrLf & "Marca: " & .Var_Marca
            If .Var_Modelo <> "" Then Footer &= vbCrLf & "Modelo: " & .Var_Modelo
            If .Var_ModelYear <> "" Then Footer &= vbCrLf & "Model Year: " & .Var_ModelYear
            If .Var_SerieAnio <> "" Then Footer &= vbCrLf & "Serie Año: " & .Var_SerieAnio
            If .Var_SerieMes <> "" Then Footer &= vbCrLf & "Serie Mes: " & .Var_SerieMes
            If .Var_BodyType <> "" Then Footer &= vbCrLf & "BodyType: " & .Var_BodyType
            If .Var_NPtas <> "" Then Footer &= vbCrLf & "Nº Ptas.: " & .Var_NPtas
            If .Var_Traccion <> "" Then Footer &= vbCrLf & "Tracción: " & .Var_Traccion
            If .Var_Fuel <> "" Then Footer &= vbCrLf & "Fuel: " & .Var_Fuel
            If .Var_Emisiones <> "" Then Footer &= vbCrLf & "Co2: " & .Var_Emisiones
            If .Var_CC <> "" Then Footer &= vbCrLf & "CC.: " & .Var_CC
            If .Var_NumCil <> "" Then Footer &= vbCrLf & "Num. Cil.: " & .Var_NumCil
            If .Var_CV <> "" Then Footer &= vbCrLf & "CV.: " & .Var_CV
            If .Var_Cambio <> "" Then Footer &= vbCrLf & "Cambio: " & .Var_Cambio
            If .Var_Peso <> "" Then Footer &= vbCrLf & "Peso: " & .Var_Peso
            If .Var_Precio <> "" Then Footer &= vbCrLf & "Precio: " & .Var_Precio
            If .Var_Promocion <> "" Then Footer &= vbCrLf & "Promoción: " & .Var_Promocion
            If .Var_Version <> "" Then Footer &= vbCrLf & "Versión: " & .Var_Version

        End With

        ' Region is printed whenever it is non-empty, including "00", which hayFiltroGeografia
        ' treats as no region.
        With VarTerritorio
            If .Var_Region <> "" Then Footer &= vbCrLf & "Región: " & .Var_Region
            If .Var_Zona <> "" Then Footer &= vbCrLf & "Zona: " & .Var_Zona
            If .Var_Concesion <> "" Then Footer &= vbCrLf & "concesión: " & .Var_Concesion
            If .Var_Provincia <> "" Then Footer &= vbCrLf & "Provincia: " & .Var_Provincia
            If .Var_Municipio <> "" Then Footer &= vbCrLf & "Municipio: " & .Var_Municipio
            If .Var_Cp <> "" Then Footer &= vbCrLf & "CP: " & .Var_Cp

        End With

        'Canales:
        With VarCanales
            ' Labels in the channel block have no space after the colon, unlike the product and
            ' territory labels.
            If .Var_Renting <> "" Then Footer &= vbCrLf & "Renting:" & .Var_Renting
            If .Var_Canales <> "" Then Footer &= vbCrLf & "Canal:" & .Var_Canales
            If .Var_SubCanales <> "" Then Footer &= vbCrLf & "SubCanales:" & .Var_SubCanales
            If .Var_TipoMatricula <> "" Then Footer &= vbCrLf & "Tipo Matricula:" & .Var_TipoMatricula

            ' For product "4wVO", a non-empty TipoMatricula is printed a second time under the
            ' label "Edad Usado".
            If UserInfo.Product = "4wVO" Then
                If .Var_TipoMatricula <> "" Then Footer &= vbCrLf & "Edad Usado:" & .Var_TipoMatricula
            End If


            If .Var_Actividad <> "" Then Footer &= vbCrLf & "Actividad:" & .Var_Actividad
            If .Var_Servicio <> "" Then Footer &= vbCrLf & "Servicio:" & .Var_Servicio
        End With

        'Eficiencia
        With VarEficiencia
            If .Var_Eficiencia <> "" Then Footer += vbCrLf & "Cl. IDAE:" & VarEficiencia.Var_Eficiencia
        End With

        ' Coverage market and channel are labelled "Mercado" and "Canal" too, so the footer can
        ' hold two lines with each of these labels, one from product or channels and one from
        ' coverage.
        With VarCobertura
            If .mercado <> "" Then Footer += vbCrLf & "Mercado:" & VarCobertura.mercado
            If .canal <> "" Then Footer += vbCrLf & "Canal:" & VarCobertura.canal
            If .combustible <> "" Then Footer += vbCrLf & "Combustible:" & VarCobertura.combustible
        End With

        ' Removes every single quote from the finished text, so a value such as "O'X" shows as
        ' "OX".
        CrearFooter = Footer.Replace("'", "")
    End Function
    ''' <summary>
    ''' No return type is declared, so the function returns Object, always holding a String here.
    ''' When agrTerritorio names the level a sales field belongs to, that field is replaced by the
    ''' common aggregated column "agtr".
    ''' </summary>
    Public Function TraduceCampo_Ventas(Nombre As String)
        ' 24 06 09  2046.  >> Traducimos el campo para adaptarlo al nuevo sistema de agregación
        Select Case Nombre
            ' Example: with agrTerritorio = "znombre", "zona_venta" becomes "agtr". With
            ' agrTerritorio = "nprov", "zona_venta" is returned unchanged.
            Case "zona_venta"
                If agrTerritorio = "znombre" Then
                    TraduceCampo_Ventas = "agtr"
                Else
                    TraduceCampo_Ventas = Nombre
                End If
            Case "nombre_venta"
                If agrTerritorio = "cnombre" Then
                    TraduceCampo_Ventas = "agtr"
                Else
                    TraduceCampo_Ventas = Nombre
                End If

            Case "prov_venta"
                If agrTerritorio = "nprov" Then
                    TraduceCampo_Ventas = "agtr"
                Else
                    TraduceCampo_Ventas = Nombre
                End If

            Case "nmuni_venta"
                If agrTerritorio = "nmuni" Then
                    TraduceCampo_Ventas = "agtr"
                Else
                    TraduceCampo_Ventas = Nombre
                End If

            Case "cp_venta"
                If agrTerritorio = "cpost" Then
                    TraduceCampo_Ventas = "agtr"
                Else
                    TraduceCampo_Ventas = Nombre
                End If
            ' Names outside the five territorial sales fields always pass through unchanged,
            ' whatever agrTerritorio holds.
            Case Else
                TraduceCampo_Ventas = Nombre
        End Select
    End Function
    ''' <summary>
    ''' Copies each global filter group field by field into a new SIMMIX_Model, so the model can
    ''' travel as one object instead of many module variables.
    ''' </summary>
    Public Function crearObjetoSIMMIX_Model() As SIMMIX_Model
        Try
            ' The shared UserInfo is placed on the model, and Ventas is always False for a model
            ' built here.
            Dim _simmix_Model As New SIMMIX_Model With {
        .UserInfo = UserInfo,
        .Ventas = False
        }

            ' The nested With blocks assign members of .Producto, .Territorio and the others, so
            ' each sub-object must already exist when the model is constructed, or a
            ' NullReferenceException is raised.
            With _simmix_Model

                With .Producto
                    .Acabados = VarProducto.Var_Acabados
                    .Batalla = VarProducto.Var_Batalla
                    .BodyType = VarProducto.Var_BodyType
                    .Cambio = VarProducto.Var_Cambio
                    .CC = VarProducto.Var_CC
                    .CV = VarProducto.Var_CV
                    .Emisiones = VarProducto.Var_Emisiones
                    .Fuel = VarProducto.Var_Fuel
                    .Licencias = VarProducto.Var_Licencias
                    .Marca = VarProducto.Var_Marca
                    .Mercado = VarProducto.Var_Mercado
                    .Modelo = VarProducto.Var_Modelo
                    .ModelYear = VarProducto.Var_ModelYear
                    .NPtas = VarProducto.Var_NPtas
                    .NumCil = VarProducto.Var_NumCil
                    .Peso = VarProducto.Var_Peso
                    .PMA = VarProducto.Var_PMA
                    .Precio = VarProducto.Var_Precio
                    .Promocion = VarProducto.Var_Promocion
                    .Seg = VarProducto.Var_Seg
                    .SEGCC_Consultas = VarProducto.Var_SEGCC_Consultas
                    .SEG_CC = VarProducto.Var_SEG_CC
                    .SEG_CC_footer = VarProducto.Var_SEG_CC_footer
                    .SerieAnio = VarProducto.Var_SerieAnio
                    .SerieMes = VarProducto.Var_SerieMes
                    .SubSeg = VarProducto.Var_SubSeg
                    .Traccion = VarProducto.Var_Traccion
                    .Version = VarProducto.Var_Version

                End With

                With .Territorio

                    .AManager = VarTerritorio.Var_AManager
                    .AManager_Consulta = VarTerritorio.Var_AManager_Consulta
                    .Concesion = VarTerritorio.Var_Concesion
                    .Concesion_Consulta = VarTerritorio.Var_Concesion_Consulta
                    .Cp = VarTerritorio.Var_Cp
                    .Municipio = VarTerritorio.Var_Municipio
                    .Provincia = VarTerritorio.Var_Provincia
                    .Provincia_Consulta = VarTerritorio.Var_Provincia_Consulta
                    .PtosVenta = VarTerritorio.Var_PtosVenta
                    .PtosVenta_Consulta = VarTerritorio.Var_PtosVenta_Consulta
                    .Region = VarTerritorio.Var_Region
                    .Region_Consulta = VarTerritorio.Var_Region_Consulta
                    .Zona = VarTerritorio.Var_Zona
                    .Zona_Consulta = VarTerritorio.Var_Zona_Consulta
                End With

                With .Canales

                    .Actividad = VarCanales.Var_Actividad
                    .Actividad_Consulta = VarCanales.Var_Actividad_Consulta
                    .Canales = VarCanales.Var_Canales
                    .Renting = VarCanales.Var_Renting
                    .Servicio = VarCanales.Var_Servicio
                    .Servicio_Consulta = VarCanales.Var_Servicio_Consulta
                    .SubCanales = VarCanales.Var_SubCanales
                    .TipoMatricula = VarCanales.Var_TipoMatricula
                    .TipoMatricula_Consulta = VarCanales.Var_TipoMatricula_Consulta

                End With

                ' All four cube lists are copied, including CuboM, which incluirMuniCp does not
                ' inspect.
                With .Cubo

                    .CuboF = VarCubo.VarCuboF
                    .CuboH = VarCubo.VarCuboH
                    .CuboM = VarCubo.VarCuboM
                    .CuboV = VarCubo.VarCuboV

                End With

                With .Mapas

                    .Marca = VarMapas.Var_Marca
                    .Mercado = VarMapas.Var_Mercado
                    .Seg = VarMapas.Var_Seg
                    .SubSeg = VarMapas.Var_SubSeg

                End With

                With .Consulta

                    .FechaDesde = VarConsultas.FechaDesde
                    .FechaDesdeFormat = VarConsultas.FechaDesdeFormat
                    .FechaDesdeFormat2 = VarConsultas.FechaDesdeFormat2
                    .FechaHasta = VarConsultas.FechaHasta
                    .FechaHastaFormat = VarConsultas.FechaHastaFormat
                    .FechaHastaFormat2 = VarConsultas.FechaHastaFormat2
                    .Footer = VarConsultas.Footer
                    .Saltar = VarConsultas.Saltar
                    .SelAñoDesde = VarConsultas.SelAñoDesde
                    .SelAñoHasta = VarConsultas.SelAñoHasta
                    .SelMesDesde = VarConsultas.SelMesDesde
                    .SelMesHasta = VarConsultas.SelMesHasta
                    .SenderName = VarConsultas.SenderName
                    .WhereM = VarConsultas.WhereM
                    .WhereT = VarConsultas.WhereT

                End With

                With .Cobertura

                    .Canal = VarCobertura.canal
                    .Combustible = VarCobertura.combustible
                    .IdProv = VarCobertura.idProv
                    .IdRed = VarCobertura.idRed
                    .Instalacion = VarCobertura.instalacion
                    .Mapa = VarCobertura.mapa
                    .Mercado = VarCobertura.mercado
                    .MostrarFiltros = VarCobertura.mostrarFiltros
                    .MyTable = VarCobertura.myTable
                    .Radio = VarCobertura.radio
                    .StrDesde = VarCobertura.strDesde
                    .StrHasta = VarCobertura.strHasta
                    .StrToday = VarCobertura.strToday
                    .Territorio = VarCobertura.territorio

                End With

                .Eficiencia.Eficiencia = VarEficiencia.Var_Eficiencia

                With .Competencias
                    .Ids_Provincias = VarCompetencias.var_ids_Provincias
                    .Municipios = VarCompetencias.var_Municipios
                    .Provincias = VarCompetencias.var_Provincias
                End With

                ' The aggregation settings come from module fields rather than a Var group, and
                ' AgrTerritorio is the same value TraduceCampo_Ventas tests.
                With .Agrupados

                    .AgrListProducto = agrListProducto
                    .AgrListTerritorio = agrListTerritorio
                    .AgrProducto = agrProducto
                    .AgrTerritorio = agrTerritorio

                End With

                ' Data-date fields come from dateUser, in both raw and formatted forms.
                With .DataUser

                    .DateDataUser = dateUser.DateDataUser
                    .DateDataUserFormat = dateUser.DateDataUserFormat
                    .DateDataUserFormat2 = dateUser.DateDataUserFormat2
                    .DayDateDataUser = dateUser.DayDateDataUser
                    .DescriptionDateDataUser = dateUser.DescriptionDateDataUser
                    .DiaDatos = dateUser.DiaDatos
                    .LastDateDataUpdate = dateUser.lastDateDataUpdate
                    .MonthDateDataUser = dateUser.MonthDateDataUser
                    .YearDateDataUser = dateUser.YearDateDataUser
                End With


            End With

            Return _simmix_Model
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace, so callers
            ' see the failing assignment.
            Throw
        End Try

    End Function
    ''' <summary>
    ''' The result starts as True and becomes False only when the network's ES_OFICIAL value equals
    ''' 0.
    ''' </summary>
    Public Function esRedOficial(ByVal idRed As Integer) As Boolean
        Try
            esRedOficial = True
            Dim ds As New DataSet
            ' Reads the Redes_7 row for idRed from the user's database and checks only the first
            ' row of the table named "Table". Because idRed is an Integer, only digits and a sign
            ' can enter the query text.
            If WebDs.MyReader("Select * from Redes_7 where id_red=" & idRed, True, "<WEBDS_PASSWORD>", "Table", UserInfo.DataBase).Tables("Table").Rows(0).Item("ES_OFICIAL") = 0 Then
                esRedOficial = False
            End If

        Catch ex As Exception
            ' Any failure yields False, including a missing row (Rows(0) throws) and a query
            ' error, so a network that cannot be read counts as not official.
            esRedOficial = False
        End Try
    End Function

End Module
