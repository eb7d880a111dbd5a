''' <summary>
''' Activación del puesto (frmPass_new.NavBtnActivación): muestra la semilla del equipo (p_keySeed) y recoge la clave de puesto
''' que el usuario escribe. La clave solo se entrega a la comprobación de frmPass_new (UserInfo.KeyNeed, que CargarGrid compara
''' con la de la semilla al aceptar): este formulario no da por buena ninguna.
''' </summary>
Public Class frmActivacion
    Inherits DevExpress.XtraEditors.XtraForm

    Public P_keyReg As String = ""
    Public p_keySeed As String = ""

    Friend WithEvents lblSemilla As New Label With {.Location = New Point(12, 12), .AutoSize = True, .Text = "Semilla del equipo:"}
    Friend WithEvents txtSemilla As New TextBox With {.Location = New Point(12, 32), .Width = 300, .ReadOnly = True}
    Friend WithEvents lblClave As New Label With {.Location = New Point(12, 64), .AutoSize = True, .Text = "Clave de puesto:"}
    Friend WithEvents txtClave As New TextBox With {.Location = New Point(12, 84), .Width = 300}
    Friend WithEvents btnActivar As New DevExpress.XtraEditors.SimpleButton With {.Location = New Point(156, 118), .Size = New Size(75, 23), .Text = "Activar"}
    Friend WithEvents btnCancelar As New DevExpress.XtraEditors.SimpleButton With {.Location = New Point(237, 118), .Size = New Size(75, 23), .Text = "Cancelar"}

    Public Sub New()
        Me.Text = "Activación del puesto"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(326, 152)
        Me.Controls.AddRange(New Control() {lblSemilla, txtSemilla, lblClave, txtClave, btnActivar, btnCancelar})
        Me.AcceptButton = btnActivar
        Me.CancelButton = btnCancelar
    End Sub

    Private Sub frmActivacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtSemilla.Text = p_keySeed
        txtClave.Text = If(P_keyReg = "0", "", P_keyReg)
    End Sub

    Private Sub btnActivar_Click(sender As Object, e As EventArgs) Handles btnActivar.Click
        Dim clave As Long
        If Not Long.TryParse(txtClave.Text.Trim, clave) Then
            DevExpress.XtraEditors.XtraMessageBox.Show("La clave de puesto no es válida.", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' La clave pasa a la comprobación del acceso (frmPass_new.CargarGrid al pulsar Aceptar).
        UserInfo.KeyNeed = clave
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
