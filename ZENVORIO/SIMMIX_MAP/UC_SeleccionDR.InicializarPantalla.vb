' On load, outside the designer, the control copies the current network button caption, runs the
' screen setup, then initializes and reloads the map data selector before hiding the data panel.
' Screen setup chooses a comma-separated list of list-control names by product, shows the controls
' for that product, clears the window, and enables geographic groups from the user's breakdown
' flags. An exception during setup ends it without being reported.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports Disjuncion_de_Pilas_Logica
Imports Generales
Imports Microsoft.VisualBasic.CompilerServices

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Img e iniciación del Form"
    Private Sub frmSeleccionDR_new_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

    End Sub
    Private Sub frmSeleccionDR_new_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The designer also raises Load, so runtime-only objects such as UserInfo and frmMapas are
        ' touched only when the control really runs.
        If Not Me.DesignMode Then
            catBtnSeleccionRed.Caption = frmMapas.btnRedActual.Caption
            InicializarPantalla()
            UC_SelectorDatosMapa1.Inicializar()
            UC_SelectorDatosMapa1.RecargarTablas()
            pcDatos.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Personalización de la presentación del form según producto y configuración
    ''' </summary>
    Sub InicializarPantalla()

        Try

            ' Default set of 25 list names, used by every product not matched below, including the
            ' galvalia family.
            lstList = "Dev_LstMercado,Dev_LstSegCC,Dev_LstSegmento,Dev_LstSubSegmento,Dev_LstMarca," _
                & "Dev_LstModelo,Dev_LstModelYear,Dev_LstSerieAño,Dev_LstSerieMes,Dev_LstBodyType,Dev_LstBatalla," _
                & "Dev_LstNPtas,Dev_LstTraccion,Dev_LstFuel,Dev_LstEmisiones,Dev_LstCC,Dev_LstNumCil,Dev_LstCV," _
                & "Dev_LstCambio,Dev_LstPeso,Dev_LstPMA,Dev_LstPrecio,Dev_LstPromocion,Dev_LstAcabados,Dev_LstVersion"

            ' The two 2wm products add Dev_LstLicencias at the front, drop Dev_LstBatalla,
            ' Dev_LstPMA and Dev_LstAcabados, and reorder the rest, leaving 23 names.
            If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then
                lstList = "Dev_LstLicencias,Dev_LstMercado,Dev_LstSegCC,Dev_LstSegmento,Dev_LstSubSegmento,Dev_LstMarca," _
                & "Dev_LstSerieAño,Dev_LstSerieMes,Dev_LstNPtas,Dev_LstNumCil,Dev_LstFuel,Dev_LstCC,Dev_LstCV," _
                & "Dev_LstEmisiones,Dev_LstPeso,Dev_LstPrecio,Dev_LstPromocion,Dev_LstModelo,Dev_LstBodyType," _
                & "Dev_LstTraccion,Dev_LstCambio,Dev_LstModelYear,Dev_LstVersion"

            ElseIf UserInfo.Product = "galvalia" Or UserInfo.Product = "galvalia_2012" Or UserInfo.Product = "galvaliaVELTADEX" _
                Or UserInfo.Product = "galvaliaIXVIVAN" Or UserInfo.Product = "galvaliaNORDEVIO" Or UserInfo.Product = "galvaliaSELROZO" Or UserInfo.Product = "galvaliaIXVIVAN_2012" _
                Or UserInfo.Product = "galvaliaNORDEVIO_2012" Or UserInfo.Product = "galvaliaSELROZO_2012" Then

            Else
                ' Among the remaining products, only galvaliaVO gets its own caption for the
                ' channels tab.
                If UserInfo.Product = "galvaliaVO" Then
                    Dev_TabCanales.Text = "Selección de canales y edad usado"
                End If

            End If

            MostrarControlesPorProducto()

            Application.DoEvents()

            LimpiarVentana(False, True, False, False, 0, 0)

            If UserInfo.desgloseProvincial Then

                GrpProvincia.Enabled = True

                ' Municipality and postal-code groups need both flags; provincial breakdown alone
                ' leaves them as they are.
                If UserInfo.desgloseMuniCp Then

                    GrpMunicipio.Enabled = True
                    GrpCP.Enabled = True

                    ' The filter box is enabled only when the municipality list already has items.
                    Dev_txtFiltro.Enabled = (Dev_LstMunicipio.Items.Count > 0)
                    Dev_lblFiltro.Enabled = True

                End If

                GrpRegiones.Enabled = True
                GrpAM.Enabled = True
                GrpZonas.Enabled = True

                GrpConcesiones.Enabled = True
                grpPtosVenta.Enabled = True

            End If

        Catch ex As Exception

        End Try

    End Sub
    Private Sub Dev_LstAñoDesde_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstAñoDesde.KeyUp
        ' Passes Nothing as the event arguments, so the mouse-up handler must not rely on them.
        Dev_LstAñoDesde_MouseUp(Me.Dev_LstAñoDesde, Nothing)
    End Sub

#End Region
#Region "Barra de botones"
#End Region

End Class
End Namespace
