''' <summary>
''' The login of frmPass_new (btnAceptar): the user, the password and the workstation key (usrkeysOnline, never seeded
''' here) decide whether the main view opens.
''' </summary>
Public Class AccesoTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own login
    ''' form, and Dispose runs after it.
    ''' </summary>
    Private ReadOnly frm As New frmPass_new()
    Private ReadOnly mensajesAlAbrir As List(Of String)

    Public Sub New()
        ' A fresh UserInformation before the form appears keeps an earlier test's login out of the
        ' shared global UserInfo.
        UserInfo = New NorraNix.UserInformation()
        ' The form is shown inside Durante so that any modal box raised on load is recorded and
        ' closed instead of blocking the constructor.
        mensajesAlAbrir = Dialogos.Durante(Sub() frm.Show())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing would ask for confirmation and end the process (CerrarAplicacion): the form is only hidden and dropped.
        frm.Hide()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Types the credentials into the form, clicks Accept, and returns each box shown during the
    ''' click as "caption: text".
    ''' </summary>
    Private Function Aceptar(usuario As String, contraseña As String) As List(Of String)
        frm.txtUser.Text = usuario
        frm.txtPassword.Text = contraseña
        Return Dialogos.Durante(Sub() frm.btnAceptar.PerformClick())
    End Function

    Private Shared Function NuevoUsuario(contraseña As String) As String
        ' The prefix plus eight hex characters of a new GUID, such as "T" followed by 8
        ' characters, keeps this user's rows apart from other runs.
        Dim usuario As String = Datos.Unico("T")
        ' Only NewPermisos is seeded. With no usrkeysOnline row, the workstation-key check is the
        ' step that stops this user.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.NewPermisos (IdUser, PassUser, Product, BbDd, Empresa, Nombre, Apellidos) VALUES (@p0, @p1, 'galvalia', 'galvalia_2012', 'PRUEBAS', 'Ana', 'Prueba')", usuario, contraseña)
        Return usuario
    End Function

    <Fact>
    Public Sub Aceptar_UsuarioDesconocido_NoEntraYDiceQueNoExiste()
        ' A freshly generated name that was never inserted, so the user lookup finds nothing.
        Dim mensajes = Aceptar(Datos.Unico("NADIE"), "x")

        Assert.Contains(mensajes, Function(m) m.Contains("El usuario no existe."))
        ' The access group still showing means the main view did not open.
        Assert.True(frm.GrpAcceso.Visible)
    End Sub

    <Fact>
    Public Sub Aceptar_PuestoSinClave_NoEntraYOfreceLaActivacion()
        Dim usuario As String = NuevoUsuario("Clave.2024")

        Dim mensajes = Aceptar(usuario, "Clave.2024")

        Assert.Contains(mensajes, Function(m) m.Contains("clave de puesto"))
        Assert.True(frm.NavBtnActivación.Visible)
        Assert.True(frm.GrpAcceso.Visible)
        ' The refused login leaves Timer10 off and writes no usrkeysOnline row for the user.
        Assert.False(frm.Timer10.Enabled)
        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.usrkeysOnline WHERE IdUser = @p0", usuario).Rows.Count)
    End Sub

    <Fact>
    Public Sub Activacion_ClaveTecleada_PasaPorLaComprobacionDelPuesto()
        Dim usuario As String = NuevoUsuario("Clave.2024")
        Aceptar(usuario, "Clave.2024")

        ' The user types a key in frmActivacion: it goes to the login's check, which refuses a key that isn't this PC's.
        Dim activacion As New frmActivacion With {.p_keySeed = UserInfo.KeySeed, .P_keyReg = CStr(UserInfo.KeyNeed)}
        ' Activating stores the typed value in the global UserInfo.KeyNeed, and the next Accept
        ' checks that value.
        activacion.Show()
        activacion.txtClave.Text = "12345"
        activacion.btnActivar.PerformClick()
        Assert.Equal(12345L, UserInfo.KeyNeed)

        ' 12345 is not this workstation's key, so the second login is refused in the same way as
        ' the first.
        Dim mensajes = Aceptar(usuario, "Clave.2024")

        Assert.Contains(mensajes, Function(m) m.Contains("clave de puesto"))
        Assert.True(frm.GrpAcceso.Visible)
        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.usrkeysOnline WHERE IdUser = @p0", usuario).Rows.Count)
    End Sub

    <Fact>
    Public Sub Aceptar_TresContraseñasErroneas_BloqueaAlUsuario()
        Dim usuario As String = NuevoUsuario("Clave.2024")

        ' Three wrong passwords in a row: the first gets the plain refusal, and the third brings
        ' the lock message.
        Dim primera = Aceptar(usuario, "mala")
        Aceptar(usuario, "mala")
        Dim tercera = Aceptar(usuario, "mala")
        ' The right password after the lock is still refused, because the lock row now decides.
        Dim cuarta = Aceptar(usuario, "Clave.2024")

        Assert.Contains(primera, Function(m) m.Contains("Contraseña incorrecta."))
        Assert.Contains(tercera, Function(m) m.Contains("bloqueado"))
        ' Exactly one lock row, although three wrong attempts were made.
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM administracionOnline.dbo.usrPasswordsBloqueados WHERE IdUser = @p0", usuario).Rows.Count)
        Assert.Contains(cuarta, Function(m) m.Contains("El usuario está bloqueado."))
    End Sub

End Class
