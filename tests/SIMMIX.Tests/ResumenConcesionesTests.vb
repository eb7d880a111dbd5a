''' <summary>
''' The dealer summary of frmSeleccion_new (Ventas, "Resumen de Concesiones"): ZENVORIO's frmGridResumenConcesiones over the
''' months chosen, each dealer's sales inside its own territory.
''' </summary>
Public Class ResumenConcesionesTests

    <Fact>
    Public Sub Resumen_DelPeriodoElegido_MuestraLasVentasDeCadaConcesion()
        UserInfo = Sesion.Nueva(Datos.Unico("R"), "Clave.2024")
        With UserInfo
            .AñoDesde = 1990 : .MesDesde = 1 : .AñoHasta = 1990 : .MesHasta = 12 : .MaxReg = 100000 : .Tema = "DevExpress Style"
            .AccesoVentasSeleccion = True : .nombreBbDd = "Ventas_SEA"
        End With
        ' A sale of one dealer in its own territory, in March 1990.
        Dim concesion As String = Datos.Unico("Conc"), zona As String = New Random().Next(100000, 999999).ToString()
        Datos.Sql.Run("INSERT INTO Ventas_SEA.dbo.Asignacion_Ventas (fecha, fecha_venta, mmes, ID_ZONA_TERRIT, ZONA_TERRIT, ID_CONCES_TERRIT, CONCES_TERRIT, ID_ZONA_VENTA, ID_CONCES_VENTA_COMP, CONCES_VENTA) " &
                      "VALUES ('1990-03-10', '1990-03-10', 1, @p0, 'Zona', '1', @p1, @p0, '1', @p1)", zona, concesion)

        Dim frm As New frmSeleccion_new()
        Dim filas As DataTable = Nothing
        Try
            Dim mensajes = Dialogos.Durante(
                Sub()
                    frm.Show()
                    Informe.Periodo(frm, 1990, 2, 2)
                    Dim resumen As DevExpress.XtraBars.BarItemLink = frm.PopVentas.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Single(Function(l) l.Item.Name = "Resumen")
                    Dialogos.Pulsar(resumen.Item, resumen)
                End Sub,
                Sub(f)
                    ' The summary fills its grid in Load, which lets the screen show its progress: read it once shown.
                    Dim grid = CType(f.Controls.Find("grdDatos", True)(0), DevExpress.XtraGrid.GridControl)
                    Dim leer As Action = Sub()
                                             filas = CType(grid.DataSource, DataTable)
                                             f.Close()
                                         End Sub
                    If grid.DataSource IsNot Nothing Then leer() Else AddHandler f.Shown, Sub() f.BeginInvoke(leer)
                End Sub)

            Assert.True(filas IsNot Nothing, String.Join(" | ", mensajes))
            Dim fila As DataRow = filas.Select("Concesion_T = '" & concesion & "'").Single()
            Assert.Equal("1", CStr(fila("V_Dentro")))
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
