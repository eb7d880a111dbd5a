Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils

Partial Public Module GenerarCubos
#Region " Declaraciones "


#End Region

#Region " Metodos "

    Private Function incluirMuniCp() As Boolean

        ' If any of the three cube axes is Nothing, this returns False even when a municipality or
        ' postcode filter is set.
        If Not (VarCubo.VarCuboF Is Nothing) AndAlso Not (VarCubo.VarCuboH Is Nothing) AndAlso Not (VarCubo.VarCuboV Is Nothing) Then

            Return VarTerritorio.Var_Municipio <> "" OrElse VarTerritorio.Var_Cp <> "" OrElse VarCubo.VarCuboF.Contains("Municipio") OrElse VarCubo.VarCuboH.Contains("Municipio") OrElse VarCubo.VarCuboV.Contains("Municipio") OrElse VarCubo.VarCuboF.Contains("Cp") OrElse VarCubo.VarCuboH.Contains("Cp") OrElse VarCubo.VarCuboV.Contains("Cp")

        End If

        Return False

    End Function

    Private Function hayFiltroGeografia() As Boolean

        ' A region of "00" is treated like no region. Any other non-empty region is a geographic
        ' filter by itself.
        If VarTerritorio.Var_Region = "" Or VarTerritorio.Var_Region = "00" Then
            'SE SUMA concesion porque es geografia
            If VarTerritorio.Var_Zona = "" AndAlso VarTerritorio.Var_Concesion = "" AndAlso VarTerritorio.Var_PtosVenta = "" AndAlso VarTerritorio.Var_Provincia = "" AndAlso VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function

    Private Function ContieneDatosRed() As Boolean

        ' AndAlso binds tighter than OrElse, so region counts only when it is neither empty nor
        ' "00". Any zone, dealership or point-of-sale filter, or any network field in the three
        ' cube axes, also makes this True.
        ContieneDatosRed = VarTerritorio.Var_Region <> "" AndAlso VarTerritorio.Var_Region <> "00" OrElse VarTerritorio.Var_Zona <> "" OrElse VarTerritorio.Var_Concesion <> "" OrElse VarTerritorio.Var_PtosVenta <> "" OrElse VarCubo.VarCuboV.Contains("Región") OrElse VarCubo.VarCuboV.Contains("Zona") OrElse VarCubo.VarCuboV.Contains("Concesión") OrElse VarCubo.VarCuboV.Contains("Puntos de Venta") OrElse VarCubo.VarCuboF.Contains("Región") OrElse VarCubo.VarCuboF.Contains("Zona") OrElse VarCubo.VarCuboF.Contains("Concesión") OrElse VarCubo.VarCuboF.Contains("Puntos de Venta") OrElse VarCubo.VarCuboH.Contains("Región") OrElse VarCubo.VarCuboH.Contains("Zona") OrElse VarCubo.VarCuboH.Contains("Concesión") OrElse VarCubo.VarCuboH.Contains("Puntos de Venta") OrElse VarCubo.VarCuboV.Contains("Cod Concesión") OrElse VarCubo.VarCuboF.Contains("Cod Concesión") OrElse VarCubo.VarCuboH.Contains("Cod Concesión") OrElse VarCubo.VarCuboV.Contains("Cod Punto de Venta") OrElse VarCubo.VarCuboF.Contains("Cod Punto de Venta") OrElse VarCubo.VarCuboH.Contains("Cod Punto de Venta")

    End Function
#End Region

End Module
