''' <summary>The user state the clients pass around as JSON: SIMMIX_Model.Clone and the UserInformation ZENVORIO receives from SIMMIX.</summary>
Public Class ModelosTests

    <Fact>
    Public Sub Clone_CopiaLosValoresEnObjetosNuevos()
        Dim m As New SIMMIX_Model()
        m.UserInfo = New UserInformation With {.IdUser = "u1", .DataBase = "galvalia_2012"}
        ' CuboV and CuboM are the second and fourth arguments, as the asserts below read them.
        m.Cubo = New ModelCubo("", "'Marca'", "", "'Matricul.'")
        m.Territorio.Provincia = "'28','08'"
        m.SenderName = "BarMenuEfectividad"

        ' The copy's nested cube and user info are changed to see whether the original follows.
        Dim copia As SIMMIX_Model = m.Clone()
        copia.Cubo.CuboV = "'Modelo'"
        copia.UserInfo.IdUser = "u2"

        Assert.Equal("'28','08'", copia.Territorio.Provincia)
        Assert.Equal("BarMenuEfectividad", copia.SenderName)
        Assert.Equal("'Matricul.'", copia.Cubo.CuboM)
        ' The original keeps 'Marca' and 'u1', so Clone builds new nested objects rather than
        ' sharing them.
        Assert.Equal("'Marca'", m.Cubo.CuboV)
        Assert.Equal("u1", m.UserInfo.IdUser)
    End Sub

    <Fact>
    Public Sub UserInformation_VaYVuelveEnJsonConSuConsultaYNiveles()
        Dim u As New UserInformation With {.IdUser = "u1", .Product = "galvalia_2012", .AdminRed = True, .fechaFinAñoMovil = "202312"}
        ' Consulta and nivelesRed are set without New, so a new UserInformation already holds
        ' both.
        u.Consulta.MARCA = "'Seat'"
        u.Consulta.AREAMANAGER = "'Norte'"
        u.nivelesRed.Nivel3 = "Concesión"

        Dim json As String = JsonHelper.JsonConvertSerializeObject(u)
        ' Round trip through the JSON helper; TryCast gives Nothing if the result is not a
        ' UserInformation.
        Dim vuelta As UserInformation = TryCast(JsonHelper.JsonConvertDeserializeObject(json, GetType(UserInformation)), UserInformation)

        Assert.Equal("galvalia_2012", vuelta.Product)
        Assert.True(vuelta.AdminRed)
        Assert.Equal("202312", vuelta.fechaFinAñoMovil)
        Assert.Equal("'Seat'", vuelta.Consulta.MARCA)
        Assert.Equal("'Norte'", vuelta.Consulta.AREAMANAGER)
        Assert.Equal("Concesión", vuelta.nivelesRed.Nivel3)
        ' TemaActual is never set here, so its default value must also survive the round trip.
        Assert.Equal(u.TemaActual, vuelta.TemaActual)
    End Sub

End Class
