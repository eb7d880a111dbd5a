' Wraps the map-related data calls behind one lazily created shared instance. Most functions pass
' a model or user info to a named endpoint on the HttpManager. They return its table, integer or
' string and rethrow any failure to the caller. getMapRenderMode instead queries the current
' user's stored render mode directly and falls back to AutoDetect when no row is found or anything
' fails. getColoresRadio retypes the Radio column before converting the rows to
' ColoresRadio_Model, and on error it shows a message box and returns Nothing.
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base

Public Class FetchData_Manager

    ''' <summary>
    ''' Backing field for Instance; it stays Nothing until Instance is first read, and the
    ''' constructor runs then.
    ''' </summary>
    Private Shared FInstance As FetchData_Manager = Nothing
    Private httpManager As PELRAVEL_Base.HttpManager

    Sub New()

        ' HttpManager.Instance is taken once here, so every request below goes through the same
        ' object.
        httpManager = PELRAVEL_Base.HttpManager.Instance
    End Sub

    Public Shared ReadOnly Property Instance As FetchData_Manager
        Get
            If FInstance Is Nothing Then
                FInstance = New FetchData_Manager()
            End If
            Return FInstance
        End Get
    End Property

    Friend Function getMapRenderMode() As DevExpress.XtraMap.RenderMode

        Try

            ' The user id is formatted as text, any single quote in it is doubled, and the result
            ' is wrapped in quotes before it replaces @IdUser. For example, id 42 becomes '42' in
            ' the WHERE clause.
            Dim query As String = "SELECT *
                                 FROM administracionOnline.dbo.usrMapRenderMode
                                 WHERE IdUser = @IdUser".Replace("@IdUser", String.Format("'{0}'", String.Format("{0}", UserInfo.IdUser).Replace("'", "''")))

            Dim result As DataTable = PELRAVEL_Base.WebDs.MyReader(query, True, "PASSWORD_PLACEHOLDER", "Table", UserInfo.DataBase).Tables(0)

            If result.Rows.Count > 0 Then

                ' ToUpper makes the match case-insensitive, so "directx" selects DirectX. Any
                ' unrecognised stored value falls to GDIPlus, while a user with no row at all gets
                ' AutoDetect.
                Select Case result.Rows(0)("MapRenderMode").ToString().ToUpper()
                    Case "DIRECT2D"
                        getMapRenderMode = DevExpress.XtraMap.RenderMode.Direct2D
                    Case "DIRECTX"
                        getMapRenderMode = DevExpress.XtraMap.RenderMode.DirectX
                    Case "GDIPLUS"
                        getMapRenderMode = DevExpress.XtraMap.RenderMode.GDIPlus
                    Case Else
                        getMapRenderMode = DevExpress.XtraMap.RenderMode.GDIPlus
                End Select

            Else

                getMapRenderMode = DevExpress.XtraMap.RenderMode.AutoDetect

            End If

        Catch ex As Exception

            ' Any failure here, such as a query error or a missing MapRenderMode column, yields
            ' AutoDetect instead of reaching the caller.
            getMapRenderMode = DevExpress.XtraMap.RenderMode.AutoDetect

        End Try

    End Function

    Friend Function crearDatosUsrMapas(o_simmix As NorraNix.SIMMIX_Model) As Integer

        Try
            Return httpManager.GetInteger("InformesSIMMIX/crearDatosUsrMapas", o_simmix)
        Catch ex As Exception
            Throw
        End Try

    End Function
    Friend Function getDataTableFromSimmixModel(ByVal o_simmix As NorraNix.SIMMIX_Model) As DataTable
        Try
            Return httpManager.GetDataTable("InformesSIMMIX/getDataTableFromSimmixModel", o_simmix)
        Catch ex As Exception
            Throw
        End Try
    End Function
    Friend Function getMarcasFavoritasUserDT(ByVal o_userInfo As NorraNix.UserInformation) As DataTable
        Try
            Return httpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcasFavoritasUserDT", o_userInfo)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getRedesPorUserInfo(o_userInfo As NorraNix.UserInformation) As DataTable

        Try
            ' Unlike the calls above, which pass the model object itself, this sends the user info
            ' already serialized to JSON.
            Return httpManager.GetDataTable("_WM/Red/getRedesPorUserInfo", JsonHelper.JsonConvertSerializeObject(o_userInfo))
        Catch ex As Exception
            Throw
        End Try

    End Function
    Friend Function userInfoCambioDeRed(o_userInfo As NorraNix.UserInformation) As String

        Try
            Return httpManager.GetString("_WM/Red/userInfoCambioDeRed", JsonHelper.JsonConvertSerializeObject(o_userInfo))
        Catch ex As Exception
            Throw
        End Try

    End Function

    Friend Function getCpsDentroDeUnRadio(cpost As String, radio As Integer, lstCps As List(Of String)) As DataTable

        Try
            Dim arrayList As New ArrayList

            ' The endpoint receives three values in this order: cpost, radio, then lstCps as a
            ' JSON string.
            arrayList.AddRange({cpost, radio, JsonHelper.JsonConvertSerializeObject(Of List(Of String))(lstCps)})

            Return httpManager.GetDataTable("Mapas/getCpsDentroDeUnRadio", arrayList)
        Catch ex As Exception
            Throw
        End Try

    End Function

    Friend Function getColoresRadio() As List(Of ColoresRadio_Model)

        Try

            Dim dtSalida As DataTable = Me.httpManager.GetDataTable("AdministracionOnLine/Usuarios/getColoresRadio")

            ' Clone copies only the schema, with no rows. A column's DataType can only be changed
            ' while the table holds no data, so the retyping must happen before any import.
            Dim dtr As DataTable = dtSalida.Clone()

            dtr.Columns("Radio").DataType = System.Type.GetType("System.Int32")

            For Each dr As DataRow In dtSalida.Rows
                ' ImportRow stores each row's Radio value in the Int32 column, which then fits the
                ' Integer Radio property.
                dtr.ImportRow(dr)
            Next

            Return PELRAVEL_Base.ConvertidoresDatatable.dataTableToListOfCustomType(Of ColoresRadio_Model)(dtr)

        Catch ex As Exception

            XtraMessageBox.Show("Error obteniendo los colores de los radios de conducción", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' Callers get Nothing on failure and must check for it before using the list.
            Return Nothing

        End Try

    End Function
End Class
