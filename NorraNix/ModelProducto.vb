''' <summary>
''' Holds one product selection as string properties, one per attribute. An instance is filled
''' either one property at a time after the empty constructor or all at once through the full
''' constructor. Every value, including numeric-looking ones such as Precio or Peso, stays a string,
''' so no parsing or range check happens here.
''' </summary>
Public Class ModelProducto

    Public Property Licencias As String
    Public Property Mercado As String
    Public Property Seg As String
    Public Property SubSeg As String
    Public Property Marca As String
    Public Property Modelo As String
    Public Property ModelYear As String
    Public Property SerieAnio As String
    Public Property SerieMes As String
    Public Property BodyType As String
    Public Property Batalla As String
    Public Property NPtas As String
    Public Property Traccion As String
    Public Property Fuel As String
    Public Property Emisiones As String
    Public Property CC As String
    Public Property NumCil As String
    Public Property CV As String
    Public Property Cambio As String
    Public Property Peso As String
    Public Property PMA As String
    Public Property Precio As String
    Public Property Promocion As String
    Public Property Acabados As String
    Public Property Version As String
    Public Property SEG_CC As String
    Public Property SEGCC_Consultas As String
    Public Property SEG_CC_footer As String

    ''' <summary>
    ''' Leaves every property Nothing. Declaring the full constructor removes the implicit
    ''' parameterless one, so this one keeps New ModelProducto valid.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Parameters are positional and all String, so swapping two arguments still compiles; their
    ''' order matches the property declarations, and each value, Nothing included, is stored
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal Licencias As String, ByVal Mercado As String, ByVal Seg As String, ByVal SubSeg As String, ByVal Marca As String, ByVal Modelo As String,
                   ByVal ModelYear As String, ByVal SerieAnio As String, ByVal SerieMes As String, ByVal BodyType As String, ByVal Batalla As String, ByVal NPtas As String,
                   ByVal Traccion As String, ByVal Fuel As String, ByVal Emisiones As String, ByVal CC As String, ByVal NumCil As String, ByVal CV As String, ByVal Cambio As String,
                   ByVal Peso As String, ByVal PMA As String, ByVal Precio As String, ByVal Promocion As String, ByVal Acabados As String, ByVal Version As String,
                   ByVal SEG_CC As String, ByVal SEGCC_Consultas As String, ByVal SEG_CC_footer As String)

        ' Me. is required because each parameter shadows the property of the same name; without it
        ' the parameter would be assigned to itself.
        Me.Licencias = Licencias
        Me.Mercado = Mercado
        Me.Seg = Seg
        Me.SubSeg = SubSeg
        Me.Marca = Marca
        Me.Modelo = Modelo
        Me.ModelYear = ModelYear
        Me.SerieAnio = SerieAnio
        Me.SerieMes = SerieMes
        Me.BodyType = BodyType
        Me.Batalla = Batalla
        Me.NPtas = NPtas
        Me.Traccion = Traccion
        Me.Fuel = Fuel
        Me.Emisiones = Emisiones
        Me.CC = CC
        Me.NumCil = NumCil
        Me.CV = CV
        Me.Cambio = Cambio
        Me.Peso = Peso
        Me.PMA = PMA
        Me.Precio = Precio
        Me.Promocion = Promocion
        Me.Acabados = Acabados
        Me.Version = Version
        Me.SEG_CC = SEG_CC
        Me.SEGCC_Consultas = SEGCC_Consultas
        Me.SEG_CC_footer = SEG_CC_footer
    End Sub
End Class
