' Three Boolean checks read the shared VarTerritorio filter values and the VarCubo layout strings
' (VarCuboF, VarCuboH, VarCuboV). They decide whether municipality or postal-code data, geographic
' filters, or network data are involved. The checks keep no state of their own, so each result
' reflects those shared values at the moment of the call.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils

Partial Public Module GenerarCubos
#Region " Declaraciones "


#End Region

#Region " Metodos "

    Private Function incluirMuniCp() As Boolean

        ' If any of the three layout strings is Nothing, the method returns False even when a
        ' municipality or postal-code filter is set.
        If Not (VarCubo.VarCuboF Is Nothing) AndAlso Not (VarCubo.VarCuboH Is Nothing) AndAlso Not (VarCubo.VarCuboV Is Nothing) Then

            Return VarTerritorio.Var_Municipio <> "" OrElse VarTerritorio.Var_Cp <> "" OrElse VarCubo.VarCuboF.Contains("Municipio") OrElse VarCubo.VarCuboH.Contains("Municipio") OrElse VarCubo.VarCuboV.Contains("Municipio") OrElse VarCubo.VarCuboF.Contains("Cp") OrElse VarCubo.VarCuboH.Contains("Cp") OrElse VarCubo.VarCuboV.Contains("Cp")

        End If

        Return False

    End Function

    Private Function hayFiltroGeografia() As Boolean

        ' A region of "" or "00" counts as no region filter. For example, with Region "00" and
        ' every other field empty except Provincia "28", the method returns True.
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

        Dim cuboV As String = If(VarCubo.VarCuboV, ""), cuboF As String = If(VarCubo.VarCuboF, ""), cuboH As String = If(VarCubo.VarCuboH, "")
        ' AndAlso binds tighter than OrElse, so both region tests form one operand. "00" again
        ' means no region. Layout strings that are Nothing were replaced by "" above, so Contains
        ' never sees Nothing.
        ContieneDatosRed = VarTerritorio.Var_Region <> "" AndAlso VarTerritorio.Var_Region <> "00" OrElse VarTerritorio.Var_Zona <> "" OrElse VarTerritorio.Var_Concesion <> "" OrElse VarTerritorio.Var_PtosVenta <> "" OrElse cuboV.Contains("Región") OrElse cuboV.Contains("Zona") OrElse cuboV.Contains("Concesión") OrElse cuboV.Contains("Puntos de Venta") OrElse cuboF.Contains("Región") OrElse cuboF.Contains("Zona") OrElse cuboF.Contains("Concesión") OrElse cuboF.Contains("Puntos de Venta") OrElse cuboH.Contains("Región") OrElse cuboH.Contains("Zona") OrElse cuboH.Contains("Concesión") OrElse cuboH.Contains("Puntos de Venta") OrElse cuboV.Contains("Cod Concesión") OrElse cuboF.Contains("Cod Concesión") OrElse cuboH.Contains("Cod Concesión") OrElse cuboV.Contains("Cod Punto de Venta") OrElse cuboF.Contains("Cod Punto de Venta") OrElse cuboH.Contains("Cod Punto de Venta")

    End Function
#End Region

End Module
