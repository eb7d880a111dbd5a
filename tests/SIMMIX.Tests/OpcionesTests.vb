''' <summary>The user's options (frmOpciones, opened from the main view's Opciones button): Aplicar stores them for the user.</summary>
Public Class OpcionesTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test has its own user and its own
    ''' NewPermisos row from Sesion.Nueva.
    ''' </summary>
    Private ReadOnly usuario As String = Datos.Unico("O")

    Public Sub New()
        UserInfo = Sesion.Nueva(usuario, "Clave.2024")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Forms are only hidden, not disposed; ToList copies OpenForms before the loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Hide()
        Next
    End Sub

    <Fact>
    Public Sub Aplicar_GuardaElTemaElegido()
        Dim frm As New frmOpciones()
        Dialogos.Durante(Sub() frm.Show())
        frm.cmbSchema.SelectedItem = "Foggy"

        Dialogos.Durante(Sub() Dialogos.Pulsar(frm.BtAplicar))

        Dim tema As DataTable = Datos.Sql.Tabla("SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE IdUser = @p0 AND Tipo = 'TEMA'", usuario)
        ' Comparing with a one-element array also requires exactly one TEMA row for the user.
        Assert.Equal({"Foggy"}, tema.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("VALOR"))).ToArray())
    End Sub

    <Fact>
    Public Sub Aplicar_GuardaLaSegmentacionBTConSuPropioValor()
        Dim frm As New frmOpciones()
        Dialogos.Durante(Sub() frm.Show())
        frm.cmbSegAut.SelectedItem = "YES"
        ' The two combos get different values, so the SEGBT row shows whether it was stored from
        ' cmbSegBt rather than cmbSegAut.
        frm.cmbSegBt.SelectedItem = "NO"

        Dialogos.Durante(Sub() Dialogos.Pulsar(frm.BtAplicar))

        Dim segBt As DataTable = Datos.Sql.Tabla("SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE IdUser = @p0 AND Tipo = 'SEGBT'", usuario)
        Assert.Equal({"NO"}, segBt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("VALOR"))).ToArray())
    End Sub

End Class
