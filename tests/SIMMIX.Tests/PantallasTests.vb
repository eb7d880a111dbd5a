''' <summary>
''' The main view of frmPass_new behind the login: its tiles and buttons open their screens. The session is the state the
''' login leaves, set up as 012's ObjetoDeInicioParaDesarrollo builds it (the workstation check is not passed).
''' </summary>
Public Class PantallasTests
    Implements IDisposable

    Private ReadOnly frm As New frmPass_new()
    Private ReadOnly usuario As String = Datos.Unico("S")

    Public Sub New()
        Dialogos.Durante(Sub() frm.Show())
        UserInfo = Sesion.Nueva(usuario, "Clave.2024")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot frm).ToList()
            f.Hide()
        Next
        frm.Hide()
        frm.Dispose()
    End Sub

    Private Shared Function Abierto(nombre As String) As Boolean
        Return Application.OpenForms.Cast(Of Form)().Any(Function(f) f.GetType().Name = nombre AndAlso f.Visible)
    End Function

    <Fact>
    Public Sub Tiles_AbrenSuPantalla()
        Dialogos.Durante(Sub() Dialogos.Pulsar(frm.VNConsultar))
        Assert.True(Abierto("frmRed_Usuario"))

        Dialogos.Durante(Sub() Dialogos.Pulsar(frm.SegConsultar))
        Assert.True(Abierto("frmSegmentacion2"))

        Dialogos.Durante(Sub() Dialogos.Pulsar(frm.SegMantenimiento))
        Assert.True(Abierto("frmSegmentacionNew"))

        Assert.Contains("frmRecordarContraseña", Dialogos.Durante(Sub() Dialogos.Pulsar(frm.btnRecordarContraseña)))
        Assert.Contains("frmOpciones", Dialogos.Durante(Sub() Dialogos.Pulsar(frm.NavBtnOpciones)))
        Assert.Contains("frmInforUsuario", Dialogos.Durante(Sub() Dialogos.Pulsar(frm.NavBtnUsuario)))
    End Sub

    <Fact>
    Public Sub VNDesarrollo_LanzaElPluginDe012ConElEstadoDelUsuario()
        Dim mensajes = Dialogos.Durante(Sub() Dialogos.Pulsar(frm.VNDesarrollo))

        Dim menu As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmPassCoberturas")
        Assert.True(menu IsNot Nothing, String.Join(" | ", mensajes))
        ' 012's InicioDll read the user from the JSON strings it was handed.
        Dim usuario012 As Object = menu.GetType().Assembly.GetType("ZENVORIO.Declaraciones").GetField("UserInfo").GetValue(Nothing)
        Assert.Equal(usuario, CType(usuario012, NorraNix.UserInformation).IdUser)
        Assert.Equal("galvalia_2012", CType(usuario012, NorraNix.UserInformation).DataBase)
    End Sub

End Class

''' <summary>The user state the login leaves behind (IniciarAplicacion), for a user of the test's own.</summary>
Friend Module Sesion
    Friend Function Nueva(usuario As String, contraseña As String) As NorraNix.UserInformation
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.NewPermisos (IdUser, PassUser, Product, BbDd, Empresa, Nombre, Apellidos, txtEmail) VALUES (@p0, @p1, 'galvalia', 'galvalia_2012', 'PRUEBAS', 'Ana', 'Prueba', 'ana@pruebas.example')", usuario, contraseña)
        Return New NorraNix.UserInformation() With {
            .IdUser = usuario, .PassUser = contraseña, .Product = "galvalia", .DataBase = "galvalia_2012", .Empresa = "PRUEBAS",
            .Nombre = "Ana", .Apellidos = "Prueba", .IdUnico = "galvalia-galvalia_2012-" & usuario & "-" & contraseña.ToUpper(),
            .redes = True, .AdminRed = True, .AdminSeg = True, .AccesoDesRed = True, .idSeg = "1", .idRed = "0"}
    End Function
End Module
