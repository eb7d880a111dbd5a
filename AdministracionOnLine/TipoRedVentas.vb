''' <summary>
''' Two ways of choosing the sales network, held in ClassVenta.TipoRed.
''' </summary>
Public Enum TipoRedVentas
    ID_RED
    MARCAS
End Enum
