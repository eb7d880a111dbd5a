' Answers yes/no questions about the current cube selection by searching the shared text fields of
' VarCubo for field names wrapped in single quotes. Measure checks look in VarCuboM, while
' dimension checks look in VarCuboV, VarCuboH and VarCuboF and report True when the name appears
' in any one of them. Every function reads these shared fields at the moment it is called, so they
' must be filled before any check runs; the functions never assign them. The quotes around each
' name keep a longer name from matching a shorter one: the search for 'Mes' does not match the
' text 'Año + Mes', because the character before Mes there is a space, not a quote.
Imports System.Windows.Forms

Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports DevExpress.BarManager
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVELNet.MapasOnline

Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraPivotGrid.PivotGridControl
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet.Services
Imports DevExpress.XtraSpreadsheet.Commands.Internal

Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Menu

Partial Module Funciones
    ''' <summary>
    ''' Reports whether 'Matricul.' appears in var, or in VarCuboM when var is empty or omitted.
    ''' Because var is ByRef, a caller that passes its own empty string variable gets that variable
    ''' overwritten with the whole VarCuboM text, and the caller sees that text after the call
    ''' returns.
    ''' </summary>
    Public Function is_Matricul(Optional ByRef var As String = "") As Boolean
        If var = "" Then
            var = VarCubo.VarCuboM
        End If

        ' The result starts False and only a match raises it; InStr returns the 1-based position
        ' of the first match, so any value other than 0 means the name was found.
        is_Matricul = False
        If InStr(1, var, "'Matricul.'") <> 0 Then
            is_Matricul = True
        End If
    End Function

    ''' <summary>
    ''' Takes no argument and always searches VarCuboM. 'Matr. aa.' is a different token from
    ''' 'Matricul.', so the two checks are independent: a measures text holding both names makes
    ''' both functions return True.
    ''' </summary>
    Public Function is_Matr_aa() As Boolean
        is_Matr_aa = False
        If InStr(1, VarCubo.VarCuboM, "'Matr. aa.'") <> 0 Then
            is_Matr_aa = True
        End If
    End Function

    ''' <summary>
    ''' Searches only VarCuboM, for the exact quoted name 'Muestras'.
    ''' </summary>
    Public Function is_Muestras() As Boolean
        is_Muestras = False
        If InStr(1, VarCubo.VarCuboM, "'Muestras'") <> 0 Then
            is_Muestras = True
        End If
    End Function

    ''' <summary>
    ''' Same pattern as is_Matricul for 'VO mes'. An empty ByRef argument is replaced with VarCuboM,
    ''' so the caller's variable receives the measures text.
    ''' </summary>
    Public Function is_VO(Optional ByRef var As String = "") As Boolean
        If var = "" Then
            var = VarCubo.VarCuboM
        End If

        is_VO = False
        If InStr(1, var, "'VO mes'") <> 0 Then
            is_VO = True
        End If
    End Function

    ''' <summary>
    ''' Always reads VarCuboM; a text containing only 'VO mes' returns False here, because 'VO aa.'
    ''' is matched as its own quoted name.
    ''' </summary>
    Public Function is_VO_aa() As Boolean
        is_VO_aa = False
        If InStr(1, VarCubo.VarCuboM, "'VO aa.'") <> 0 Then
            is_VO_aa = True
        End If
    End Function

    ''' <summary>
    ''' Same defaulting rule as is_Matricul and is_VO: an empty or omitted var is replaced with
    ''' VarCuboM before the search for 'Bajas mes'.
    ''' </summary>
    Public Function is_Bajas(Optional ByRef var As String = "") As Boolean
        If var = "" Then
            var = VarCubo.VarCuboM
        End If

        is_Bajas = False
        If InStr(1, var, "'Bajas mes'") <> 0 Then
            is_Bajas = True
        End If
    End Function

    ''' <summary>
    ''' Searches VarCuboM for 'Bajas aa.'; the monthly 'Bajas mes' name does not satisfy this check.
    ''' </summary>
    Public Function is_Bajas_aa() As Boolean
        is_Bajas_aa = False
        If InStr(1, VarCubo.VarCuboM, "'Bajas aa.'") <> 0 Then
            is_Bajas_aa = True
        End If
    End Function

    ''' <summary>
    ''' Same defaulting rule as the other optional-argument checks. The year-ago measure is spelled
    ''' 'Vtas. aa.', so a measures text holding only that name contains no 'Ventas' substring and
    ''' this returns False.
    ''' </summary>
    Public Function is_Ventas(Optional ByRef var As String = "") As Boolean
        If var = "" Then
            var = VarCubo.VarCuboM
        End If

        is_Ventas = False
        If InStr(1, var, "'Ventas'") <> 0 Then
            is_Ventas = True
        End If
    End Function

    ''' <summary>
    ''' Searches VarCuboM for 'Vtas. aa.'. It does not look for 'Ventas aa.', so that spelling would
    ''' make this return False.
    ''' </summary>
    Public Function is_Ventas_aa() As Boolean
        is_Ventas_aa = False
        If InStr(1, VarCubo.VarCuboM, "'Vtas. aa.'") <> 0 Then
            is_Ventas_aa = True
        End If
    End Function

    ''' <summary>
    ''' The three checks are separate If blocks, not ElseIf, so all three always run and a later
    ''' miss never resets a True. Example: 'Año + Mes' present only in VarCuboH gives True even
    ''' though VarCuboV and VarCuboF lack it.
    ''' </summary>
    Public Function is_AñoMes() As Boolean
        is_AñoMes = False
        If InStr(1, VarCubo.VarCuboV, "'Año + Mes'") <> 0 Then
            is_AñoMes = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Año + Mes'") <> 0 Then
            is_AñoMes = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Año + Mes'") <> 0 Then
            is_AñoMes = True
        End If
    End Function

    ''' <summary>
    ''' Matches only the standalone quoted 'Año'. A layout holding only 'Año + Mes' or 'Año / Mes'
    ''' returns False, because the character after Año in those names is a space, not the closing
    ''' quote.
    ''' </summary>
    Public Function is_Año() As Boolean
        is_Año = False
        If InStr(1, VarCubo.VarCuboV, "'Año'") <> 0 Then
            is_Año = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Año'") <> 0 Then
            is_Año = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Año'") <> 0 Then
            is_Año = True
        End If
    End Function

    ''' <summary>
    ''' Matches only the standalone quoted 'Mes'. In 'Año + Mes' the character before Mes is a
    ''' space, so that combined field alone returns False here.
    ''' </summary>
    Public Function is_Mes() As Boolean
        is_Mes = False
        If InStr(1, VarCubo.VarCuboV, "'Mes'") <> 0 Then
            is_Mes = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Mes'") <> 0 Then
            is_Mes = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Mes'") <> 0 Then
            is_Mes = True
        End If
    End Function

    ''' <summary>
    ''' 'Año / Mes' and 'Año + Mes' are different tokens, so is_AñoMes and is_concatAñoMes can
    ''' disagree for the same layout.
    ''' </summary>
    Public Function is_concatAñoMes() As Boolean
        is_concatAñoMes = False
        If InStr(1, VarCubo.VarCuboV, "'Año / Mes'") <> 0 Then
            is_concatAñoMes = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Año / Mes'") <> 0 Then
            is_concatAñoMes = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Año / Mes'") <> 0 Then
            is_concatAñoMes = True
        End If
    End Function

    ''' <summary>
    ''' By default this searches for the quoted 'Acumulado' and needs the exact field name. With
    ''' sinComillas True it searches for the bare word, which also matches when Acumulado is only
    ''' part of a longer quoted name. Example: "'Total Acumulado'" gives False by default and True
    ''' with sinComillas.
    ''' </summary>
    Public Function is_Acumulado(Optional ByVal sinComillas As Boolean = False) As Boolean
        Dim VarAcu As String

        If sinComillas = True Then
            VarAcu = "Acumulado"
        Else
            VarAcu = "'Acumulado'"
        End If

        ' The token chosen above is then searched in all three layout strings, and any hit gives
        ' True.
        is_Acumulado = False
        If InStr(1, VarCubo.VarCuboV, VarAcu) <> 0 Then
            is_Acumulado = True
        End If
        If InStr(1, VarCubo.VarCuboH, VarAcu) <> 0 Then
            is_Acumulado = True
        End If
        If InStr(1, VarCubo.VarCuboF, VarAcu) <> 0 Then
            is_Acumulado = True
        End If
    End Function

    ''' <summary>
    ''' Same three-string OR as the other dimension checks, for the exact quoted name 'Marca'.
    ''' </summary>
    Public Function is_Marca() As Boolean
        is_Marca = False
        If InStr(1, VarCubo.VarCuboV, "'Marca'") <> 0 Then
            is_Marca = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Marca'") <> 0 Then
            is_Marca = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Marca'") <> 0 Then
            is_Marca = True
        End If
    End Function

    ''' <summary>
    ''' Searches for 'Tipo Matricula' spelled without an accent; a field written 'Tipo Matrícula'
    ''' would not match.
    ''' </summary>
    Public Function is_TipoMatricula() As Boolean
        is_TipoMatricula = False
        If InStr(1, VarCubo.VarCuboV, "'Tipo Matricula'") <> 0 Then
            is_TipoMatricula = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Tipo Matricula'") <> 0 Then
            is_TipoMatricula = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Tipo Matricula'") <> 0 Then
            is_TipoMatricula = True
        End If
    End Function

    ''' <summary>
    ''' Returns True when 'Actividad' appears in any of VarCuboV, VarCuboH or VarCuboF.
    ''' </summary>
    Public Function is_Actividad() As Boolean
        is_Actividad = False
        If InStr(1, VarCubo.VarCuboV, "'Actividad'") <> 0 Then
            is_Actividad = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Actividad'") <> 0 Then
            is_Actividad = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Actividad'") <> 0 Then
            is_Actividad = True
        End If
    End Function

    ''' <summary>
    ''' Returns True when 'Servicio' appears in any of the three layout strings.
    ''' </summary>
    Public Function is_Servicio() As Boolean
        is_Servicio = False
        If InStr(1, VarCubo.VarCuboV, "'Servicio'") <> 0 Then
            is_Servicio = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Servicio'") <> 0 Then
            is_Servicio = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Servicio'") <> 0 Then
            is_Servicio = True
        End If
    End Function

    ''' <summary>
    ''' 'Edad Usado' and 'Edad VN' are separate tokens, so this check and is_edad_vn are
    ''' independent.
    ''' </summary>
    Public Function is_edad_usado() As Boolean
        is_edad_usado = False
        If InStr(1, VarCubo.VarCuboV, "'Edad Usado'") <> 0 Then
            is_edad_usado = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Edad Usado'") <> 0 Then
            is_edad_usado = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Edad Usado'") <> 0 Then
            is_edad_usado = True
        End If
    End Function

    ''' <summary>
    ''' Returns True when 'Edad VN' appears in any of the three layout strings.
    ''' </summary>
    Public Function is_edad_vn() As Boolean
        is_edad_vn = False
        If InStr(1, VarCubo.VarCuboV, "'Edad VN'") <> 0 Then
            is_edad_vn = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Edad VN'") <> 0 Then
            is_edad_vn = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Edad VN'") <> 0 Then
            is_edad_vn = True
        End If
    End Function

    ''' <summary>
    ''' Matches only the exact 'Canales'. A layout holding only 'SubCanales' gives False, because
    ''' the character before Canales there is a letter, not a quote; is_canales_o_subcanales is the
    ''' broader check.
    ''' </summary>
    Public Function is_canales() As Boolean
        is_canales = False
        If InStr(1, VarCubo.VarCuboV, "'Canales'") <> 0 Then
            is_canales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Canales'") <> 0 Then
            is_canales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Canales'") <> 0 Then
            is_canales = True
        End If
    End Function

    ''' <summary>
    ''' Returns True when any of 'Renting', 'Canales', 'SubCanales', 'Dsg SubCanales' or 'Agrp
    ''' Subcanales' is in any of the three layout strings, or when a channel value is set in
    ''' VarCanales. No check returns early, so all fifteen searches run on every call.
    ''' </summary>
    Public Function is_canales_o_subcanales() As Boolean
        is_canales_o_subcanales = False
        If InStr(1, VarCubo.VarCuboV, "'Renting'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Renting'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Renting'") <> 0 Then
            is_canales_o_subcanales = True
        End If

        If InStr(1, VarCubo.VarCuboV, "'Canales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Canales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Canales'") <> 0 Then
            is_canales_o_subcanales = True
        End If

        If InStr(1, VarCubo.VarCuboV, "'SubCanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'SubCanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'SubCanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboV, "'Dsg SubCanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Dsg SubCanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Dsg SubCanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'") <> 0 Then
            is_canales_o_subcanales = True
        End If

        ' This makes the result True even when no channel field is in the layout at all. Or
        ' evaluates both sides, and in VB a Nothing string compares equal to "", so a Nothing
        ' value counts as empty.
        If VarCanales.Var_Canales <> "" Or VarCanales.Var_SubCanales <> "" Then
            is_canales_o_subcanales = True
        End If

    End Function

    ''' <summary>
    ''' Returns True when any of nine geographic names ('Región', 'Zona', 'Concesión', 'Puntos de
    ''' Venta', 'Cod Concesión', 'Cod Punto de Venta', 'Provincia', 'Municipio', 'Cp') is in any of
    ''' the three layout strings.
    ''' </summary>
    Public Function is_Geografia() As Boolean
        is_Geografia = False
        ' If any of the three strings is Nothing, all searches are skipped and the result stays
        ' False. is_Not_Geografia has no such guard, and InStr returns 0 on a Nothing string, so
        ' the two are not always opposites. Example: with VarCuboV Nothing and 'Región' in
        ' VarCuboH, both functions return False.
        If Not VarCubo.VarCuboF Is Nothing AndAlso Not VarCubo.VarCuboH Is Nothing AndAlso Not VarCubo.VarCuboV Is Nothing Then
            If InStr(1, VarCubo.VarCuboV, "'Región'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Región'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Región'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Zona'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Zona'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Zona'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Concesión'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Concesión'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Concesión'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Puntos de Venta'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Puntos de Venta'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Puntos de Venta'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Cod Concesión'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Cod Concesión'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Cod Concesión'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Cod Punto de Venta'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Cod Punto de Venta'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Cod Punto de Venta'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Provincia'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Provincia'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Provincia'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then
                is_Geografia = True
            End If
            If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then
                is_Geografia = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks only 'Provincia' and has no Nothing guard, so a Provincia field in one string still
    ''' gives True when another of the three strings is Nothing.
    ''' </summary>
    Public Function is_Provincia() As Boolean
        is_Provincia = False
        If InStr(1, VarCubo.VarCuboV, "'Provincia'") <> 0 Then
            is_Provincia = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Provincia'") <> 0 Then
            is_Provincia = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Provincia'") <> 0 Then
            is_Provincia = True
        End If
    End Function

    ''' <summary>
    ''' Starts True and any match among the same nine names used by is_Geografia sets it to False;
    ''' it is True only when none of them appears in any of the three strings.
    ''' </summary>
    Public Function is_Not_Geografia() As Boolean
        is_Not_Geografia = True
        If InStr(1, VarCubo.VarCuboV, "'Región'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Región'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Región'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboV, "'Zona'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Zona'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Zona'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboV, "'Concesión'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Concesión'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Concesión'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboV, "'Puntos de Venta'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Puntos de Venta'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Puntos de Venta'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboV, "'Cod Concesión'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Cod Concesión'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Cod Concesión'") <> 0 Then
            is_Not_Geografia = False
        End If

        If InStr(1, VarCubo.VarCuboV, "'Cod Punto de Venta'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Cod Punto de Venta'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Cod Punto de Venta'") <> 0 Then
            is_Not_Geografia = False
        End If

        If InStr(1, VarCubo.VarCuboV, "'Provincia'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Provincia'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Provincia'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then
            is_Not_Geografia = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then
            is_Not_Geografia = False
        End If
    End Function

    ''' <summary>
    ''' Starts True and becomes False when 'Municipio' or 'Cp' appears in any of the three strings;
    ''' other geographic names such as 'Provincia' or 'Región' leave it True.
    ''' </summary>
    Public Function is_Not_Muni_Cp() As Boolean
        is_Not_Muni_Cp = True

        If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then
            is_Not_Muni_Cp = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then
            is_Not_Muni_Cp = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then
            is_Not_Muni_Cp = False
        End If

        If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then
            is_Not_Muni_Cp = False
        End If
        If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then
            is_Not_Muni_Cp = False
        End If
        If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then
            is_Not_Muni_Cp = False
        End If
    End Function

End Module
