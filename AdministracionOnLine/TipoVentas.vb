''' <summary>
''' Sale types; each member name becomes part of the table names.
''' </summary>
Public Enum TipoVentas
    VN
    VO
End Enum
