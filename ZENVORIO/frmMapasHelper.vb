' Helpers for a map screen. They build the argument list for a map request from the selection
' control's navigation captions and tags, plus global territory and user data. They also style the
' boundaries of a named vector layer and split a comma-separated region string. Each method is
' shared and stateless, though the request builder reads the global Declaraciones values at call
' time.
Imports ZENVORIO.SIMMIX_MAP
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraMap
Imports NorraNix
Imports PELRAVEL_Base
Imports PELRAVEL.MapasCore.Request
Imports System.Drawing

Public Class frmMapasHelper


    ''' <summary>
    ''' Returns exactly two items in this order: the filled request, then Declaraciones.UserInfo.
    ''' </summary>
    Public Shared Function CrearArrayObjetos(ByRef UC As UC_SeleccionDR) As Collections.ArrayList
        Dim dm = New DatosMapaRequest()
        Return New Collections.ArrayList From {
            RellenarDatosMapaRequest(dm, UC),
            Declaraciones.UserInfo
        }

    End Function
    Private Shared Function RellenarDatosMapaRequest(o_Datos As DatosMapaRequest, ByRef UC As UC_SeleccionDR) As DatosMapaRequest

        o_Datos.TipoMapa = UC.TileNavMapa.Caption
        o_Datos.DatoMapa = UC.NavDatos.Caption
        ' Tags are optional, and a missing tag leaves the field at whatever a new DatosMapaRequest
        ' holds.
        If UC.NavDatos.Tag IsNot Nothing Then
            o_Datos.TagDatoMapa = UC.NavDatos.Tag.ToString()
        End If
        If UC.TileNavGenerar.Tag IsNot Nothing Then
            o_Datos.DetalleMapa = UC.TileNavGenerar.Tag.ToString()
        End If

        o_Datos.Regiones = Declaraciones.VarTerritorio.Var_Region

        Return o_Datos

    End Function

    Private Shared Function crearUserInformation(userInformation As UserInformation) As String
        Return JsonHelper.JsonConvertSerializeObject(Of UserInformation)(userInformation)
    End Function
    Public Shared Sub definirBoundaries(ByRef mapCtrl As MapControl, nombreCapa As String, selectedColor As Color, Optional strokeWidth As Integer = 1, Optional strokeColor As Color = Nothing)
        Try
            Dim mapLayer As VectorItemsLayer = Nothing
            ' Color is a structure, so comparing to Nothing tests for Color.Empty; an omitted
            ' stroke colour becomes DarkBlue.
            If strokeColor = Nothing Then strokeColor = Color.DarkBlue
            For Each layer As LayerBase In mapCtrl.Layers
                mapLayer = TryCast(layer, VectorItemsLayer)
                ' Only the first vector layer whose Name matches is styled; if none matches,
                ' nothing changes.
                If mapLayer IsNot Nothing AndAlso mapLayer.Name = nombreCapa Then
                    With mapLayer
                        .ItemStyle.Stroke = strokeColor
                        .ItemStyle.StrokeWidth = strokeWidth
                        .SelectedItemStyle.Fill = selectedColor
                        .SelectedItemStyle.Stroke = strokeColor
                        .ZIndex = -10
                    End With
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Shared Function crearListaRegiones(regiones As String) As List(Of String)
        Try
            ' In Visual Basic a Nothing string also equals "", so null or empty input returns
            ' Nothing rather than an empty list.
            If (regiones = "") Then Return Nothing
            Dim ListaRegiones As List(Of String) = New List(Of String)

            ' Items are not trimmed, so "A, B" yields "A" and " B".
            ListaRegiones.AddRange(Split(regiones, ","))

            Return ListaRegiones
        Catch ex As Exception
            Throw
        End Try


    End Function

End Class
