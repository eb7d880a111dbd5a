' Handles menu and navigation events of frmInvasiones and loads a brand logo from an online
' database. BarBtnVentas opens a popup menu, and NavHelp opens the help dialog modally. CargarLogo
' looks up brand photo rows that match the current user's credentials, product and database, and
' returns the image from the first row or Nothing.
Imports DevExpress.Utils
Imports DevExpress.XtraPivotGrid
Imports ZENVORIO.Funciones
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Deployment
Imports System.Deployment.Application
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports NorraNix
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Internal
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils.Menu
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraBars.Customization
Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.LookAndFeel

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

#Region "PopMenus Diversos"
    Private Sub BarBtnVentas_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Shows PopVentas at the mouse pointer's current screen position rather than anchored to
        ' the button.
        PopVentas.ShowPopup(System.Windows.Forms.Cursor.Position)
    End Sub
#End Region

    Private Sub Dev_LstZonas_RegionChanged(sender As Object, e As EventArgs) Handles Dev_LstZonas.RegionChanged
        

    End Sub

    Private Sub Dev_LstZonas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Dev_LstZonas.SelectedIndexChanged
        
    End Sub

    Private Function CargarLogo() As Image
        Dim rImage As Image = Nothing
        ' Joins the brand photo table to the user table on marca and product, filtered by the
        ' user's id, password, product and database; each value has its single quotes doubled so
        ' it stays inside its SQL literal.
        Dim CONSULTA As String = "select administracionOnline.dbo.marcasFotosOnlineNEW.* from administracionOnline.dbo.marcasFotosOnlineNEW,administracionOnline.dbo.usrfotosOnlineNEW " & _
                                 "where idUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and Passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
                                 "and usrfotosOnlineNEW.Product='" & Replace(UserInfo.Product, "'", "''") & "' and bbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' " & _
                                 "and marcasFotosOnlineNEW.marca=usrfotosOnlineNEW.marca and marcasFotosOnlineNEW.product=usrfotosOnlineNEW.product"
        Dim RESULTADOS As New DataSet

        RESULTADOS = PELRAVEL_Base.WebDs.MyReader(CONSULTA, True, "YOUR_WEBDS_KEY", "Table", Declaraciones.UserInfo.DataBase)

        ' Only the first matching row is used; with no rows or a DBNull IMAGE, Nothing is
        ' returned.
        If RESULTADOS.Tables("Table").Rows.Count > 0 Then
            If RESULTADOS.Tables("Table").Rows(0)("IMAGE") IsNot DBNull.Value Then

                Dim rImg As Image = Bytes2Image(CStr(RESULTADOS.Tables("Table").Rows(0)("IMAGE")))
                If rImg IsNot Nothing Then
                    rImage = rImg
                End If
            End If
        End If
        Return rImage
    End Function


    Private Sub NavHelp_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavHelp.ElementClick
        ' ShowDialog blocks this form until the help form closes.
        frmInvasionesHelp.ShowDialog()
    End Sub

End Class
