' Sets up the form's starting state from the database: it builds model-renaming SQL for the
' company, adjusts controls for the product, then loads the current user's segmentation. The steps
' share state through UserInfo, which carries company, user, database and the chosen segmentation
' id. RellenarMercados needs UserInfo.idSeg set first. Each query goes through
' PELRAVEL_Base.WebDs.MyReader and comes back as a DataSet whose table is named "Table".
Imports System.Data.SqlClient
Imports SIMMIX.Declaraciones
Imports System.Data
Imports SIMMIX.SIMMIX_SEG.DocumentacionObmetec
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.Charts.Native
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraMap
Imports Nevron.Chart
Imports DevExpress.XtraCharts.Wizard
Imports SIMMIX.SIMMIX_SEG.Documentos.Listas_PELRAVEL.frmListadoCodigosBO
Imports SIMMIX.SIMMIX
Namespace SIMMIX_SEG
Partial Public Class frmSegmentacionNew
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The segmentation loads last, after the model script and control visibility have been
    ''' prepared.
    ''' </summary>
    Private Sub frmSegmentacionNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComprobarModelosUsuario()
        ' Turning this off stops WinForms from throwing when another thread touches these
        ' controls.
        CheckForIllegalCrossThreadCalls = False
        OcultarControlesPorProducto()
        CargarSegmentacionActual()
    End Sub

    ''' <summary>
    ''' Rebuilds UserInfo.strUpdateModelos from scratch, so a repeated call does not append to an
    ''' old script. It adds one UPDATE on #datosD per usrdefmodelos row for the company, setting
    ''' modelo to MODELONEW where MARCA and MODELO match. For example, two rows give two UPDATE
    ''' clauses joined by spaces. No rows leave the string empty.
    ''' </summary>
    Public Sub ComprobarModelosUsuario()
        ' Single quotes are doubled so a value like O'Brien stays inside the SQL literal.
        Dim strSQLComprobarModelos As String = "select * from administracionOnline.dbo.usrdefmodelos where EMPRESA='" & Replace(UserInfo.Empresa, "'", "''") & "'"
        Dim dsModelos As New DataSet
        dsModelos = PELRAVEL_Base.WebDs.MyReader(strSQLComprobarModelos, True, "<webds-password>", "Table", UserInfo.DataBase)
        UserInfo.strUpdateModelos = ""
        If dsModelos.Tables("Table").Rows.Count > 0 Then
            For z As Integer = 0 To dsModelos.Tables("Table").Rows.Count - 1
                UserInfo.strUpdateModelos += " UPDATE #datosD set modelo='" & Replace(dsModelos.Tables("Table").Rows(z).Item("MODELONEW").ToString, "'", "''") & "' " &
                " WHERE MARCA='" & Replace(dsModelos.Tables("Table").Rows(z).Item("MARCA").ToString, "'", "''") & "' " &
                " and modelo='" & Replace(dsModelos.Tables("Table").Rows(z).Item("MODELO").ToString, "'", "''") & "' "
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the first row of the user's joined segmentation and maintenance data is used, even when
    ''' several match.
    ''' </summary>
    Private Sub CargarSegmentacionActual()
        Dim dsSeg As New DataSet
        Try
            dsSeg = PELRAVEL_Base.WebDs.MyReader("SELECT S.*, M.FECHA_DESCARGA, M.ULTIMA_MOD " & _
                                 "FROM Segmentaciones S, Segmentaciones_Mantenimiento M " & _
                                 "WHERE S.ID_SEG = M.ID_SEG " & _
                                 "AND M.ID_USER = '" & Replace(UserInfo.IdUnico, "'", "''") & "' ", True, "<webds-password>", "Table", UserInfo.DataBase)
            If dsSeg.Tables(0).Rows.Count > 0 Then
                ' RellenarMercados puts this id straight into its SQL, so it must be set before
                ' that call.
                UserInfo.idSeg = dsSeg.Tables(0).Rows(0).Item("ID_SEG").ToString
                RellenarMercados()
                lblNombreEmpresa.Text = dsSeg.Tables(0).Rows(0).Item("CARPETA").ToString & " - " & dsSeg.Tables(0).Rows(0).Item("NOMBRE").ToString
                lblFechaDescarga.Visible = True
                lblDatoFechaDesc.Visible = True
                ' The date is parsed from its string form. A null FECHA_DESCARGA becomes an empty
                ' string, which makes Convert.ToDateTime throw. The Catch below then reports that
                ' error.
                lblDatoFechaDesc.Text = Convert.ToDateTime(dsSeg.Tables(0).Rows(0).Item("FECHA_DESCARGA").ToString).ToShortDateString & _
                    " " & Convert.ToDateTime(dsSeg.Tables(0).Rows(0).Item("FECHA_DESCARGA").ToString).ToShortTimeString
                ' A null ULTIMA_MOD means the segmentation has no recorded modification, so the
                ' label is hidden and its text cleared.
                If dsSeg.Tables(0).Rows(0).Item("ULTIMA_MOD") Is System.DBNull.Value Then
                    lblLastMod.Visible = False
                    lblDatoLastMod.Text = ""
                Else
                    lblLastMod.Visible = True
                    lblDatoLastMod.Visible = True
                    lblDatoLastMod.Text = Convert.ToDateTime(dsSeg.Tables(0).Rows(0).Item("ULTIMA_MOD").ToString).ToShortDateString & _
                        " " & Convert.ToDateTime(dsSeg.Tables(0).Rows(0).Item("ULTIMA_MOD").ToString).ToShortTimeString
                End If

                LimpiarGrids()
                chkUnirFilas.Visible = True
                chkMostrarTodas.Visible = True
                Dev_DockTab.Visible = True
                Dev_DockTab.SelectedTabPageIndex = 0
            Else
                lblNombreEmpresa.Text = "Sin Segmentación"
                lblFechaDescarga.Visible = False
                lblDatoFechaDesc.Visible = False
                lblLastMod.Visible = False
                lblDatoLastMod.Visible = False
                BarImgSegmentacion.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                BarMenuSegmentos.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                BarMenuSubsegmentos.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                chkUnirFilas.Visible = False
                chkMostrarTodas.Visible = False
                Dev_DockTab.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show("Error cargando la segmentación actual." & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RellenarMercados()
        Dim dsMercado As New DataSet
        Try
            ' cargando stays True while the list is rebuilt and is reset on both the success and
            ' error paths.
            cargando = True
            Dev_lstMercado.Items.Clear()
            ' The query keeps only markets that are both in the segmentation and allowed for the
            ' user's login, product and database, ordered by posmercado. The database name escapes
            ' "]" by doubling it. idSeg is inserted without quotes, so it is treated as numeric.
            Dim sql As String = "SELECT sis.MERCADO FROM " +
                                "(select distinct mercado from [" + Replace(UserInfo.DataBase, "]", "]]") + "].dbo.Seg_Id_Segmentaciones WHERE ID_SEG = " & UserInfo.idSeg + ") sis," +
                                "administracionOnline.dbo.usrMercadosOnline umo WHERE sis.MERCADO=umo.Mercado and " +
                                "umo.IdUser = '" & Replace(UserInfo.IdUser, "'", "''") & "' and umo.passuser='" & Replace(UserInfo.PassUser, "'", "''") &
                                "' and umo.Product='" & Replace(UserInfo.Product, "'", "''") & "' and umo.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado"
            dsMercado = New DataSet
            dsMercado = PELRAVEL_Base.WebDs.MyReader(sql, True, "<webds-password>", "Table", UserInfo.DataBase)
            If dsMercado.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To dsMercado.Tables("Table").Rows.Count - 1
                    Dev_lstMercado.Items.Add(dsMercado.Tables("Table").Rows(i).Item(0).ToString)
                Next
                ' Explicitly leaves the first market unselected after filling, so nothing is
                ' chosen at start.
                Dev_lstMercado.SetSelected(0, False)
            End If
            cargando = False
        Catch ex As Exception
            ' Resets the flag before the message box so the list is not left in loading mode after
            ' an error.
            cargando = False
            MessageBox.Show("Error cargando mercados" & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
