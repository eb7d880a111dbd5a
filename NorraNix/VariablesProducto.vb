''' <summary>
''' Collects twenty-eight product filter values, all stored as strings and starting as empty
''' strings. These include sizes, weights, prices and years, and no parsing or range checking is
''' done here, so callers must interpret and validate them. InicializarCampos resets every one of
''' the twenty-eight properties to empty, which returns the object exactly to its constructed state;
''' this lets one instance be reused across queries. Any property added later needs to go in both
''' the declarations and InicializarCampos, or it will survive a reset. Var_Mercado, Var_Seg,
''' Var_SubSeg and Var_Marca share their names with VariablesMapas properties. They are separate
''' properties, and these start empty where those start as Nothing.
''' </summary>
Public Class VariablesProducto
    Public Property Var_Licencias As String = String.Empty
    Public Property Var_Mercado As String = String.Empty
    Public Property Var_Seg As String = String.Empty
    Public Property Var_SubSeg As String = String.Empty
    Public Property Var_Marca As String = String.Empty
    Public Property Var_Modelo As String = String.Empty
    Public Property Var_ModelYear As String = String.Empty
    Public Property Var_SerieAnio As String = String.Empty
    Public Property Var_SerieMes As String = String.Empty
    Public Property Var_BodyType As String = String.Empty
    Public Property Var_Batalla As String = String.Empty
    Public Property Var_NPtas As String = String.Empty
    Public Property Var_Traccion As String = String.Empty
    Public Property Var_Fuel As String = String.Empty
    Public Property Var_Emisiones As String = String.Empty
    Public Property Var_CC As String = String.Empty
    Public Property Var_NumCil As String = String.Empty
    Public Property Var_CV As String = String.Empty
    Public Property Var_Cambio As String = String.Empty
    Public Property Var_Peso As String = String.Empty
    Public Property Var_PMA As String = String.Empty
    Public Property Var_Precio As String = String.Empty
    Public Property Var_Promocion As String = String.Empty
    Public Property Var_Acabados As String = String.Empty
    Public Property Var_Version As String = String.Empty
    Public Property Var_SEG_CC As String = String.Empty
    Public Property Var_SEGCC_Consultas As String = String.Empty
    Public Property Var_SEG_CC_footer As String = String.Empty
    Public Sub InicializarCampos()
        Var_Licencias = String.Empty
        Var_Mercado = String.Empty
        Var_Seg = String.Empty
        Var_SubSeg = String.Empty
        Var_Marca = String.Empty
        Var_Modelo = String.Empty
        Var_ModelYear = String.Empty
        Var_SerieAnio = String.Empty
        Var_SerieMes = String.Empty
        Var_BodyType = String.Empty
        Var_Batalla = String.Empty
        Var_NPtas = String.Empty
        Var_Traccion = String.Empty
        Var_Fuel = String.Empty
        Var_Emisiones = String.Empty
        Var_CC = String.Empty
        Var_NumCil = String.Empty
        Var_CV = String.Empty
        Var_Cambio = String.Empty
        Var_Peso = String.Empty
        Var_PMA = String.Empty
        Var_Precio = String.Empty
        Var_Promocion = String.Empty
        Var_Acabados = String.Empty
        Var_Version = String.Empty
        Var_SEG_CC = String.Empty
        Var_SEGCC_Consultas = String.Empty
        Var_SEG_CC_footer = String.Empty

    End Sub
End Class
