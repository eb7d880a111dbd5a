''' <summary>
''' Declares five enumerations whose members all carry explicit integer codes starting at 1, so zero
''' never names a valid member.
''' </summary>
Public Enum tipoDesglose
    totalTerritorio = 1

    algunasProvincias = 2
    algunasProvinciasConTotal = 3


End Enum

Public Enum TipoDatoMapa
    mercado = 1
    segmento = 2
    subsegmento = 3
    marca = 4
    grupoMarca = 5
End Enum


Public Enum TipoMapa
    matriculaciones = 1
    cuotas = 2
    tartaMatriculaciones = 3
    tartaCuotas = 4

End Enum

Public Enum TipoNivelMapa
    region = 1
    zona = 2
    concesion = 3
    provincia = 4
    puntoDeVenta = 5
    cp = 6
End Enum

Public Enum TipoSubidaBajada
    subir_maestra = 1
    bajar_maestra = 2
    ''' <summary>
    ''' Aliases: Subida and enviar equal 1, and Bajada and recibir equal 2, so they compare equal to
    ''' the maestra members.
    ''' </summary>
    Subida = subir_maestra
    Bajada = bajar_maestra
    enviar = subir_maestra
    recibir = bajar_maestra
End Enum
