Imports System.Runtime.InteropServices 'IMPORTAR PARA EL DLL ExcelEstaInstalado

Namespace SIMMIX_MAP
Public Class frmInformes
    Private SwapChk As Boolean
    Private JustChk As Boolean

    'Definimos llamada al Dll GetWindowThreadProcessId
    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByRef lpdwProcessId As IntPtr) As IntPtr
    Private Tab As FarsiLibrary.Win.FATabStripItem

    ''' <summary>
    ''' BtnAbrir is never toggled here, so opening a cube stays available while every other command
    ''' is disabled.
    ''' </summary>
    Public Sub HabilitarBotones(ByVal Hab As Boolean)
        BtnExcel.Enabled = Hab
        BtnSave.Enabled = Hab
        BtnPrint.Enabled = Hab
        BtnRotate.Enabled = Hab
        BtnCollapse.Enabled = Hab
        BtnExpand.Enabled = Hab
        BtnOrdenarAbajo.Enabled = Hab
        BtnOrdenDer.Enabled = Hab
        BtnQuitarOrden.Enabled = Hab
        BtnFilters.Enabled = Hab
        BtnJustificar.Enabled = Hab
        BtnFooter.Enabled = Hab
        BtnGraphics.Enabled = Hab
        BtnHtml.Enabled = Hab
        BtnWord.Enabled = Hab
        BtnPdf.Enabled = Hab
        BtnEmail.Enabled = Hab
        BtnFormat.Enabled = Hab
        FatTabCnt.Visible = Hab
    End Sub
    Private Function ExcelEstaInstalado() As Boolean
        Dim lProcID As IntPtr 'Variable que almacenará el ID del proceso de excel
        Dim oApp As Object 'Un objeto temporal con el que verificaremos si Excel está instalado
        Dim oProc As System.Diagnostics.Process 'Un objeto de tipo proceso que traerá el proceso de excel
        Try
            'Intentemos crear un objeto Aplicación de excel
            oApp = CreateObject("Excel.Application")
            'Si no devuelve nada, quiere decir que Excel no está instalado
            If oApp Is Nothing Then
                MessageBox.Show("Al parecer Excel no está instalado." & vbNewLine & "Este proceso necesita que Microsoft excel esté disponible", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ExcelEstaInstalado = False
            Else
                'Si devolvió un objeto quiere decir que excel está instalado
                'Ahora traemos el ID de proceso que se almacen en la variable lProcID
                GetWindowThreadProcessId(oApp.Hwnd, lProcID)
                ' The Excel process that owns the window of oApp is killed right after the check,
                ' so the probe leaves no instance running; True is returned only if the kill
                ' succeeds.
                oProc = Process.GetProcessById(lProcID.ToInt32)
                oProc.Kill()
                Return True
            End If
        Catch ex As Exception
            ' Any failure lands here and gives False, including CreateObject throwing when Excel
            ' is not registered or Kill failing.
            MessageBox.Show("Error exportando a excel" & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function
    Private Sub cargarCubo()

        Try
            System.Windows.Forms.Application.DoEvents()
        Catch err As Exception
            MessageBox.Show(err.Message)
        End Try
    End Sub

    Private Sub frmInformes_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Declaraciones.FormsOpen.Informes = False
    End Sub
    Private Sub frmInformes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' FormClosed resets this flag to False.
        Declaraciones.FormsOpen.Informes = True
        ' Keeps the tab strip above the bar dock controls in z-order.
        FatTabCnt.BringToFront()
        ' Commands and the tab strip stay off until a cube is loaded.
        HabilitarBotones(False)
    End Sub

End Class
End Namespace
