''' <summary>
''' Serves the map selection screen by forwarding data requests to a mapaSeleccion_DAO created in
''' the constructor. It also adds two helpers that select or deselect every shape of a postal code
''' on a DevExpress map layer. One shared instance is created lazily on the first read of Instance.
''' Each wrapper also returns Nothing on failure, so callers get the same result whether the DAO or
''' the wrapper caught the error.
''' </summary>
Public Class mapaSeleccion_Manager

    Private d_mapSeleccion As mapaSeleccion_DAO

    Private Shared FInstance As mapaSeleccion_Manager = Nothing

    ''' <summary>
    ''' Typed as Object, so callers must cast to mapaSeleccion_Manager to reach its methods; the
    ''' constructor is public, so other instances can still exist alongside this one.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As Object
        Get
            If FInstance Is Nothing Then
                FInstance = New mapaSeleccion_Manager

            End If
            Return FInstance
        End Get
    End Property

    Public Sub New()
        d_mapSeleccion = New mapaSeleccion_DAO
    End Sub

    Function getConcesionYMatriculasDesdeCp(BbDd As String, fechaIni As String, fechaFin As String, idRed As String, cpost As String) As List(Of InforConcExcel_Model)
        Try
            Return d_mapSeleccion.getConcesionYMatriculasDesdeCp(BbDd, fechaIni, fechaFin, idRed, cpost)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function getConcesionYMatriculasparqueDesdeCp(BbDd As String, fechaIni As String, fechaFin As String, idRed As String, cpost As String, añosParque As Integer) As List(Of InforConcExcel_Model)
        Try
            Return d_mapSeleccion.getConcesionYMatriculasParqueDesdeCp(BbDd, fechaIni, fechaFin, idRed, cpost, añosParque)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function getPushPinPuntosVentaIdRed(BbDd As String, idRed As String) As DataTable
        Try
            Return d_mapSeleccion.getPushPinPuntosVentaIdRed(BbDd, idRed)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Function getPushPinPuntosVentaIdUnico(BbDd As String, idUnico As String) As DataTable
        Try
            Return d_mapSeleccion.getPushPinPuntosVentaIdUnico(BbDd, idUnico)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Sub iluminarTodasLasGeometriasDelCp(ByRef mapCtrl As DevExpress.XtraMap.MapControl, path As DevExpress.XtraMap.MapPath)
        Try
            ' The clicked path's COD_POSTAL value is the match key, and only items in the same
            ' layer are scanned. Non-path items are skipped before their attributes are read, so a
            ' postal code drawn as several polygons is highlighted as a whole.
            Dim cp As String = path.Attributes("COD_POSTAL").Value
            Dim vectorL As DevExpress.XtraMap.VectorItemsLayer = path.Layer
            For Each item As DevExpress.XtraMap.MapItem In vectorL.Data.Items
                If (TypeOf (item) Is DevExpress.XtraMap.MapPath) _
                AndAlso (item.Attributes("COD_POSTAL").Value = cp) Then
                    vectorL.SelectedItems.Add(CType(item, DevExpress.XtraMap.MapPath))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub desiluminarTodasLasGeometriasDelCp(ByRef mapCtrl As DevExpress.XtraMap.MapControl, path As DevExpress.XtraMap.MapPath)
        Try
            Dim cp As String = path.Attributes("COD_POSTAL").Value
            Dim vectorL As DevExpress.XtraMap.VectorItemsLayer = path.Layer
            For Each item As DevExpress.XtraMap.MapItem In vectorL.Data.Items
                If (TypeOf (item) Is DevExpress.XtraMap.MapPath) _
                AndAlso (item.Attributes("COD_POSTAL").Value = cp) Then
                    ' Mirror of the method above: removes from the layer's selection every path
                    ' that shares the clicked path's COD_POSTAL.
                    vectorL.SelectedItems.Remove(CType(item, DevExpress.XtraMap.MapPath))
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


End Class
