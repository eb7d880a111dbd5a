''' <summary>
''' Request holding a postal code list, a public field left Nothing until assigned.
''' </summary>
Public Class MapaCodigoPostalRequest
    Public CodigosPostales As List(Of String)

End Class
