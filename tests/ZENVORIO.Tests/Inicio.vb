''' <summary>The user state every test starts from: the plug-in start with ZENVORIO's development object.</summary>
Friend Module Inicio

    Private iniciado As Boolean

    Friend Sub Usuario()
        If iniciado Then Return
        Call New InicioDll().usaDll(New ObjetoDeInicioParaDesarrollo().getObjDesarrollo())
        iniciado = True
    End Sub

    ''' <summary>Barcelona (8) among the default provinces and the development user's own, added once.</summary>
    Friend Sub Provincia()
        If Datos.Sql.Tabla("SELECT IdProv FROM administracionOnline.dbo.ProvinciasDefaultOnline WHERE IdProv = 8").Rows.Count = 0 Then
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia) VALUES (8, 'Barcelona')")
        End If
        Datos.Sql.Run("IF NOT EXISTS (SELECT 1 FROM administracionOnline.dbo.usrProvinciasOnline WHERE IdUser = @p0 AND idprov = '8') INSERT INTO administracionOnline.dbo.usrProvinciasOnline (idprov, provincia, IdUser, passUser, Bbdd, Product) VALUES ('8', 'Barcelona', @p0, @p1, @p2, @p3)", UserInfo.IdUser, UserInfo.PassUser, UserInfo.DataBase, UserInfo.Product)
    End Sub

    ''' <summary>The control of that name on a form, as the user reaches it.</summary>
    Friend Function Control(Of T As Control)(f As Control, nombre As String) As T
        Return CType(f.Controls.Find(nombre, True).Single(), T)
    End Function

End Module
