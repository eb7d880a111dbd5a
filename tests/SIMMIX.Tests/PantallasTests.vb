''' <summary>
''' The main view of frmPass_new behind the login: its tiles and buttons open their screens. The session is the state the
''' login leaves, set up as ZENVORIO's ObjetoDeInicioParaDesarrollo builds it (the workstation check is not passed).
''' </summary>
Public Class PantallasTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates this class once per test, so each test gets a fresh main view and its own
    ''' user.
    ''' </summary>
    Private ReadOnly frm As New frmPass_new()
    Private ReadOnly usuario As String = Datos.Unico("S")

    Public Sub New()
        ' The form is shown inside Dialogos.Durante, like each step below, so any message raised
        ' while it loads is collected by Durante.
        Dialogos.Durante(Sub() frm.Show())
        UserInfo = Sesion.Nueva(usuario, "Clave.2024")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Every other form the test opened is only hidden; the main form is left out here and is
        ' disposed last.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot frm).ToList()
            f.Hide()
        Next
        frm.Hide()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' It matches by type name, so a form from another assembly, such as the plugin's
    ''' frmPassCoberturas, is found too; a form that an earlier step only hid does not count.
    ''' </summary>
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

        ' These three checks differ from Abierto: they expect an entry equal to the form's type
        ' name among the texts Durante returns.
        Assert.Contains("frmRecordarContraseña", Dialogos.Durante(Sub() Dialogos.Pulsar(frm.btnRecordarContraseña)))
        Assert.Contains("frmOpciones", Dialogos.Durante(Sub() Dialogos.Pulsar(frm.NavBtnOpciones)))
        Assert.Contains("frmInforUsuario", Dialogos.Durante(Sub() Dialogos.Pulsar(frm.NavBtnUsuario)))
    End Sub

    <Fact>
    Public Sub VNDesarrollo_LanzaElPluginDe012ConElEstadoDelUsuario()
        Dim mensajes = Dialogos.Durante(Sub() Dialogos.Pulsar(frm.VNDesarrollo))

        Dim menu As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmPassCoberturas")
        ' If the plugin's menu never appears, the messages collected while it launched become the
        ' failure text.
        Assert.True(menu IsNot Nothing, String.Join(" | ", mensajes))
        ' ZENVORIO's InicioDll read the user from the JSON strings it was handed.
        Dim usuarioZENVORIO As Object = menu.GetType().Assembly.GetType("ZENVORIO.Declaraciones").GetField("UserInfo").GetValue(Nothing)
        Assert.Equal(usuario, CType(usuarioZENVORIO, NorraNix.UserInformation).IdUser)
        ' IdUser and DataBase match what Sesion.Nueva set, so the user state reached the plugin.
        Assert.Equal("galvalia_2012", CType(usuarioZENVORIO, NorraNix.UserInformation).DataBase)
    End Sub

End Class

''' <summary>The user state the login leaves behind (IniciarAplicacion), for a user of the test's own.</summary>
Friend Module Sesion
    ''' <summary>
    ''' Inserts the user's NewPermisos row and returns a UserInformation with the same values, with
    ''' every admin and network flag set to True.
    ''' </summary>
    Friend Function Nueva(usuario As String, contraseña As String) As NorraNix.UserInformation
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.NewPermisos (IdUser, PassUser, Product, BbDd, Empresa, Nombre, Apellidos, txtEmail) VALUES (@p0, @p1, 'galvalia', 'galvalia_2012', 'PRUEBAS', 'Ana', 'Prueba', 'ana@pruebas.example')", usuario, contraseña)
        ' IdUnico joins product, database, user and the uppercased password, e.g. user U with
        ' Clave.2024 gives galvalia-galvalia_2012-U-CLAVE.2024; ContraseñaTests builds its keys
        ' the same way.
        Return New NorraNix.UserInformation() With {
            .IdUser = usuario, .PassUser = contraseña, .Product = "galvalia", .DataBase = "galvalia_2012", .Empresa = "PRUEBAS",
            .Nombre = "Ana", .Apellidos = "Prueba", .IdUnico = "galvalia-galvalia_2012-" & usuario & "-" & contraseña.ToUpper(),
            .redes = True, .AdminRed = True, .AdminSeg = True, .AccesoDesRed = True, .idSeg = "1", .idRed = "0"}
    End Function
End Module

''' <summary>
''' The password change of frmCambiarContraseña (opened from frmInforUsuario): the user's rules, then one batch that moves
''' every row keyed by the old password to the new one.
''' </summary>
Public Class ContraseñaTests

    Private ReadOnly usuario As String = Datos.Unico("C")

    Public Sub New()
        ' Each test starts from a new user whose password is Antigua.2020.
        UserInfo = Sesion.Nueva(usuario, "Antigua.2020")
    End Sub

    ''' <summary>
    ''' Fills the three boxes, presses save and returns the messages shown; the form is disposed
    ''' once the messages are collected.
    ''' </summary>
    Private Function Cambiar(actual As String, nueva As String, repetida As String) As List(Of String)
        Dim frm As New frmCambiarContraseña()
        Dim mensajes = Dialogos.Durante(
            Sub()
                frm.Show()
                frm.TxtPassActual.Text = actual
                frm.txtPassNew.Text = nueva
                frm.TxtPassNewRepeat.Text = repetida
                frm.btnGrabarContraseña.PerformClick()
            End Sub)
        frm.Dispose()
        Return mensajes
    End Function

    <Fact>
    Public Sub Grabar_ContraseñaSegura_LaCambiaEnElUsuarioYEnSusRedesYSegmentaciones()
        ' These are the keys other tables use for the user before and after the change, with the
        ' password part uppercased as in Sesion.Nueva.
        Dim viejo As String = "galvalia-galvalia_2012-" & usuario & "-ANTIGUA.2020"
        Dim nuevo As String = "galvalia-galvalia_2012-" & usuario & "-NUEVA.2024"
        ' These three rows are keyed by the old IdUnico, and the change must move them to the new
        ' key.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_Usuarios (ID_USER, ID_RED) VALUES (@p0, 7)", viejo)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Segmentaciones_Usuarios (ID_USER, ID_SEG, USED) VALUES (@p0, 3, 1)", viejo)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES ('PRUEBAS', @p0, 1, 'Norte')", viejo)

        Dim mensajes = Cambiar("Antigua.2020", "Nueva.2024", "Nueva.2024")

        ' A successful change shows no message at all.
        Assert.Empty(mensajes)
        Assert.Equal("Nueva.2024", UserInfo.PassUser)
        Assert.Equal(nuevo, UserInfo.IdUnico)
        Assert.Equal("Nueva.2024", Datos.Sql.Tabla("SELECT PassUser FROM administracionOnline.dbo.NewPermisos WHERE IdUser = @p0", usuario).Rows(0)(0))
        Dim historial = Datos.Sql.Tabla("SELECT PassUser, Pass FROM administracionOnline.dbo.usrPasswords WHERE IdUser = @p0", usuario)
        ' The history row keeps the old password in PassUser and the new one in Pass.
        Assert.Equal("Antigua.2020", historial.Rows(0)("PassUser"))
        Assert.Equal("Nueva.2024", historial.Rows(0)("Pass"))
        For Each tabla As String In {"Redes_Usuarios", "Segmentaciones_Usuarios"}
            Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo." & tabla & " WHERE ID_USER = @p0", nuevo).Rows.Count)
            ' No rows are left under the old key, so they were moved, not copied.
            Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo." & tabla & " WHERE ID_USER = @p0", viejo).Rows.Count)
        Next
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Arma_7 WHERE IDUNICO = @p0", nuevo).Rows.Count)
    End Sub

    ''' <summary>
    ''' Each row is a rejected change paired with a fragment of its message; the asserts check that
    ''' neither the session, NewPermisos nor the history changed.
    ''' </summary>
    <Theory>
    <InlineData("Mala.2020", "Nueva.2024", "Nueva.2024", "La contraseña actual no es válida")>
    <InlineData("Antigua.2020", "corta1.", "corta1.", "8 o más caracteres")>
    <InlineData("Antigua.2020", "SinSimbolo2024", "SinSimbolo2024", "no cumple con los requisitos")>
    <InlineData("Antigua.2020", "Nueva.2024", "Otra.2024", "no coinciden")>
    Public Sub Grabar_ContraseñaRechazada_NoCambiaNada(actual As String, nueva As String, repetida As String, motivo As String)
        Dim mensajes = Cambiar(actual, nueva, repetida)

        Assert.Contains(mensajes, Function(m) m.Contains(motivo))
        Assert.Equal("Antigua.2020", UserInfo.PassUser)
        Assert.Equal("Antigua.2020", Datos.Sql.Tabla("SELECT PassUser FROM administracionOnline.dbo.NewPermisos WHERE IdUser = @p0", usuario).Rows(0)(0))
        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.usrPasswords WHERE IdUser = @p0", usuario).Rows.Count)
    End Sub

    <Fact>
    Public Sub Grabar_UnaDeLasCincoUltimas_LaRechaza()
        ' The INSERT has no column list, so its values follow the table's column order; it leaves
        ' Nueva.2024 as an earlier password in the user's history.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrPasswords VALUES (@p0, 'Vieja.2019', 'Nueva.2024', getdate())", usuario)

        Dim mensajes = Cambiar("Antigua.2020", "Nueva.2024", "Nueva.2024")

        Assert.Contains(mensajes, Function(m) m.Contains("5 últimas"))
        Assert.Equal("Antigua.2020", Datos.Sql.Tabla("SELECT PassUser FROM administracionOnline.dbo.NewPermisos WHERE IdUser = @p0", usuario).Rows(0)(0))
    End Sub

End Class

