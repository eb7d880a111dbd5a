' Maps the display labels of report fields to the column names used for them, returning a string
' for every input, even though the declared return type is Object. For the territorial levels, the
' result depends on the shared setting Declaraciones.agrTerritorio: the level whose column equals
' that setting is answered with "agtr" instead of its own column. Because of this, the same label
' can give different columns depending on when it is called. Several labels collapse onto one
' column, and any label not listed falls through to a single fallback column.
Imports SIMMIX_COBERTURAS.Declaraciones
Imports NorraNix
Imports DevExpress.XtraCharts
Imports System.Data.SqlClient
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Export
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraEditors
Imports ZENVORIO.FiltrosInformes
Imports ZENVORIO.Declaraciones

Public Module GenerarCubos

    ''' <summary>Traduce los nombre de los campos de la tabla a su nombre lógico</summary>
    ''' <param name="Nombre">Cadena con el nombre del campo</param>
    ''' <returns>Cadena con el nombre del campo ya traducido</returns>
    Public Function TraduceCampo(ByVal Nombre As String) As Object

        ' Each Case compares the whole label exactly, accents and spaces included, so "Region"
        ' without the accent or a trailing space would not match here and would reach Case Else.
        Select Case Nombre
            ' Region, Zone, Concession, Point of Sale, Province, Municipality and Postcode all
            ' follow one rule. If agrTerritorio holds that level's column name, "agtr" is
            ' returned. For example, with agrTerritorio = "znombre", "Zona" gives "agtr" while
            ' "Región" still gives "rnombre".
            Case "Región"
                If Declaraciones.agrTerritorio = "rnombre" Then
                    Return "agtr"
                Else
                    Return "rnombre"
                End If
            Case "Zona"
                If Declaraciones.agrTerritorio = "znombre" Then
                    Return "agtr"
                Else
                    Return "znombre"
                End If
            Case "Concesión"
                If Declaraciones.agrTerritorio = "cnombre" Then
                    Return "agtr"
                Else
                    Return "cnombre"
                End If
            Case "Puntos de Venta"
                If Declaraciones.agrTerritorio = "pnombre" Then
                    Return "agtr"
                Else
                    Return "pnombre"
                End If
            ' The code labels are never redirected to "agtr", even when their level is the grouped
            ' one.
            Case "Cod Concesión"
                Return "codconcesion"
            Case "Cod Punto de Venta"
                Return "codpv"
            Case "Provincia"
                If Declaraciones.agrTerritorio = "nprov" Then
                    Return "agtr"
                Else
                    Return "nprov"
                End If
            Case "Municipio"
                If Declaraciones.agrTerritorio = "nmuni" Then
                    Return "agtr"
                Else
                    Return "nmuni"
                End If
            Case "Cp"
                If Declaraciones.agrTerritorio = "cpost" Then
                    Return "agtr"
                Else
                    Return "cpost"
                End If
            ' "Licencia" and "Body Type" both resolve to "bodytype", so code that maps a column
            ' back to a single label cannot tell the two apart.
            Case "Licencia"
                Return "bodytype"
            Case "Mercado"
                Return "mercado"
            Case "Segmento"
                Return "seg"
            Case "SubSegmento"
                Return "subseg"
            Case "Marca"
                Return "marca"
            Case "Modelo"
                Return "modelo"
            Case "Versión"
                Return "version"
            ' Grouped labels in one Case share a column. For example, "Model Year" and "Serie"
            ' both return "modelyear", and the initial, series and end variants of year or month
            ' share "serieanio" or "seriemes".
            Case "Model Year", "Serie"
                Return "modelyear"
            Case "Año Inicial", "Año Serie", "Año Cese"
                Return "serieanio"
            Case "Mes Inicial", "Mes Serie", "Mes Cese"
                Return "seriemes"
            Case "Body Type"
                Return "bodytype"
            Case "Nº Ptas", "Ciclos"
                Return "nptas"
            ' Every date granularity listed here, from "Año + Mes" down to "Dia", returns the same
            ' "fecha" column. Only "AñoAcum", "MesAcum" and "Año / Mes" have columns of their own.
            Case "Año + Mes", "Trimestre + Mes", "Tiempos", "Acumulado", "Mes + Semana", "Semana + Dia", "Año", "Mes", "Dia"
                Return "fecha"
            Case "AñoAcum"
                Return "strAnio"
            Case "MesAcum"
                Return "strMes"
            Case "Año / Mes"
                Return "AnioMes"
            Case "Tracción"
                Return "traccion"
            Case "Fuel"
                Return "fuel"
            Case "Nº Cilindros"
                Return "numcil"
            Case "Cambio"
                Return "cambio"
            Case "Renting"
                Return "renting"
            Case "Canales"
                Return "canales"
            Case "Dsg SubCanales"
                Return "desgsubcanal"
            Case "SubCanales"
                Return "subcanal"
            Case "Tipo Matricula"
                Return "clsmat"
            Case "Actividad", "Catalogado"
                Return "pfpj"
            Case "Servicio"
                Return "servicio"
            Case "Cilindrada"
                Return "trCCAg"
            Case "Potencia"
                Return "trCVAg"
            Case "Tara"
                Return "trPesoAg"
            Case "Precio"
                Return "trPrecioAg"
            ' "Promoción" and "Precio descuento" both resolve to "trPrecioDescAg".
            Case "Promoción"
                Return "trPrecioDescAg"
            Case "Precio descuento"
                Return "trPrecioDescAg"
            Case "Equipamiento"
                Return "trEquipaientoAg"
            ' The combined labels return strings containing " / " or " y " between the parts
            ' rather than a single column name, and "Mar / Mod / Ver" returns the three-part form.
            Case "Marca / Modelo"
                Return "marca / modelo"
            Case "Marca y Modelo"
                Return "marca y modelo"
            Case "Variante"
                Return "variante"
            Case "Bastidor"
                Return "bastidor"
            Case "Mar / Mod / Ver"
                Return "marca / modelo / version"
            Case "Edad Usado"
                Return "edad_usado"
            Case "Edad VN"
                Return "edad_vn"
            Case "Tr. Edad Usado"
                Return "trUsadoAg"
            Case "Tr. Edad VN"
                Return "trVNAg"
            Case "Agrupados Canales"
                Return "trCanalesAg"
            Case "Agrp Subcanales"
                Return "trSubCanalesAg"
            Case "Agrp SubSegmentos"
                Return "trSubSegmentosAg"
            Case "Emisiones"
                Return "trEmisionesAg"
            Case "Co2"
                Return "trCo2Ag"
            Case "Consumo"
                Return "consumo"
            Case "Gasto medio"
                Return "gastomedio"
            Case "Agrupados Body Type"
                Return "trBodyTypeAg"
            Case "AñoVO"
                Return "AnioVO"
            Case "EdadVO"
                Return "EdadVO"
            ' Any unmatched label ends up here, including an empty string or Nothing, since no
            ' Case is "". The caller therefore always receives "SUBGRUPOSMARCA" and never an error
            ' for an unknown name.
            Case Else
                Return "SUBGRUPOSMARCA"
        End Select
    End Function

End Module
