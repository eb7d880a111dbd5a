''' <summary>
''' Constantes usadas para diversas opciones
''' </summary>
Public Class Constantes

    ''' <summary>
    ''' Tramo type codes; each constant holds the literal text that is compared elsewhere, so
    ''' editing a value changes what matches.
    ''' </summary>
    Public Const tipoTramoCC As String = "CC"

    Public Const tipoTramoCV As String = "CV"

    Public Const tipoTramoPRECIO As String = "PRECIO"

    Public Const tipoTramoPESO As String = "PESO"

    Public Const tipoTramoBATALLA As String = "BATALLA"

    Public Const tipoTramoPMA As String = "PMA"

    Public Const tipoTramoEMISIONES As String = "EMISIONES"

    ''' <summary>
    ''' The value carries an accented Ó that the constant name lacks, so plain PROMOCION does not
    ''' equal it.
    ''' </summary>
    Public Const tipoTramoPROMOCION As String = "PROMOCIÓN"

    Public Const tipoTramoEDADUSADO As String = "EDAD USADO"

    Public Const tipoTramoEDADVN As String = "EDAD VN"

    Public Const tipotramoSegCC As String = "SEGCC"

    ''' <summary>
    ''' Agrupado type codes start here.
    ''' </summary>
    Public Const tipoAgrupadoBODYTYPE As String = "BODYTYPE"

    Public Const tipoAgrupadoCAMBIO As String = "CAMBIO"

    Public Const tipoAgrupadoFUEL As String = "FUEL"

    Public Const tipoAgrupadoTRACCION As String = "TRACCION"

    Public Const tipoAgrupadoMODELO As String = "MODELO"

    Public Const tipoAgrupadoCANALES As String = "CANALES"
    Public Const tipoAgrupadoSUBCANALES As String = "SUBCANALES"

    ''' <summary>
    ''' Its value is MARCAS, not the GRUPOSMARCAS suffix of the name.
    ''' </summary>
    Public Const tipoAgrupadoGRUPOSMARCAS As String = "MARCAS"

    Public Const tipoAgrupadoSUBSEGMENTOS As String = "SUBSEGMENTOS"

    Public Const tipoAgrupadoSEGMENTOS As String = "SEGMENTOS"

End Class
