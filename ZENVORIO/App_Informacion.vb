Imports PELRAVEL_Base

''' <summary>
''' Datos informativos de la red y de la segmentación activas del usuario (UserInfo.idRed, UserInfo.idSeg):
''' sus nombres se vuelven a leer tras cargar una pantalla o cambiar de red o de segmentación.
''' </summary>
Public Module App_Informacion

    ''' <summary>
    ''' Nombre de la red activa (ruta _WM/Red/getUserInfoNombreRed); sin red ("0") queda vacío.
    ''' </summary>
    Public Sub ActualizarDatosRed()
        If String.IsNullOrEmpty(UserInfo.idRed) OrElse UserInfo.idRed = "0" Then
            UserInfo.RedName = ""
        Else
            UserInfo.RedName = HttpManager.Instance.GetString("_WM/Red/getUserInfoNombreRed", JsonHelper.JsonConvertSerializeObject(UserInfo))
        End If
    End Sub

    ''' <summary>
    ''' Nombre de la segmentación activa (tabla Segmentaciones de la base del producto).
    ''' </summary>
    Public Sub ActualizarDatosSegmentación()
        Dim idSeg As Integer
        If Integer.TryParse(UserInfo.idSeg, idSeg) Then
            Dim seg = CType(_WM.SegmentacionManager.Instance, _WM.SegmentacionManager).getSegmentacion(UserInfo.DataBase, idSeg)
            UserInfo.SegmName = If(seg Is Nothing, "", seg.NOMBRE)
        End If
    End Sub

    ''' <summary>
    ''' Información de la selección de una pantalla con red: los datos de la red y de la segmentación
    ''' activas, en el color de sus tiles.
    ''' </summary>
    Public Sub CargarTileSeleccionInfo(colorTile As Color)
        TileColor = ColorTranslator.ToHtml(colorTile)
        ActualizarDatosRed()
        ActualizarDatosSegmentación()
    End Sub

End Module
