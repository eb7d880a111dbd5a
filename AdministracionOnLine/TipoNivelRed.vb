''' <summary>
''' Network hierarchy levels, from area manager down to point of sale.
''' </summary>
Public Enum TipoNivelRed
    AREA_MANAGER
    ZONA
    CONCESION
    PUNTO_VENTA
End Enum
