''' <summary>
''' Saved queries (frmConsultas, from frmSeleccion_new's query menu): the selection is stored in usrconsultasOnline_7 under a
''' folder and a name, and loading it gives the selection back.
''' </summary>
Public Class ConsultasTests
    Implements IDisposable

    ''' <summary>
    ''' The default My.Forms instance of the selection screen. The test sets the period on its
    ''' lists, and that period is what frmConsultas stores.
    ''' </summary>
    Private ReadOnly seleccion As frmSeleccion_new = Global.SIMMIX.My.MyProject.Forms.frmSeleccion_new

    Public Sub New()
        ' A unique user for each test keeps the IDUSER filters in the queries below from seeing
        ' other runs' saved queries.
        UserInfo = Sesion.Nueva(Datos.Unico("Q"), "Clave.2024")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the default instance makes My.Forms build a new one on the next access, so the
        ' next test starts from empty lists.
        seleccion.Dispose()
    End Sub

    ''' <summary>
    ''' Adds the value before selecting it, since a ListBoxControl can only select an item it holds.
    ''' </summary>
    Private Shared Sub Elegir(lista As DevExpress.XtraEditors.ListBoxControl, valor As String)
        lista.Items.Add(valor)
        lista.SelectedItem = valor
    End Sub

    <Fact>
    Public Sub Grabar_YCargar_DevuelveLaSeleccionGuardada()
        Elegir(seleccion.Dev_LstAñoDesde, "2023")
        Elegir(seleccion.Dev_LstMesDesde, "01")
        Elegir(seleccion.Dev_LstAñoHasta, "2024")
        Elegir(seleccion.Dev_LstMesHasta, "06")

        Dim frm As New frmConsultas()
        ' The steps run inside Durante so every box they raise is recorded and closed, and the
        ' recorded messages are shown if the row check fails.
        Dim mensajes = Dialogos.Durante(
            Sub()
                frm.Show()
                frm.Dev_txtCarpeta.Text = "Mensuales"
                ' The folder is created and then selected before the query is named, because the
                ' query is saved under the selected folder.
                frm.Dev_btnAddCarpeta.PerformClick()
                frm.Dev_LstCarpetas.SelectedItem = "Mensuales"
                frm.Dev_txtConsulta.Text = "Primer semestre"
                frm.Dev_btnAddConsulta.PerformClick()
            End Sub)

        Dim filas = Datos.Sql.Tabla("SELECT ANODESDE, MESHASTA FROM administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER = @p0 AND CARPETA = 'Mensuales' AND NOMBRE = 'Primer semestre'", UserInfo.IdUser)
        Assert.True(filas.Rows.Count = 1, String.Join(" | ", mensajes))
        Assert.Equal("2023", filas.Rows(0)("ANODESDE"))

        ' Loading puts the stored selection into UserInfo.Consulta, which the next two asserts
        ' read: 2023 from, 06 to.
        Dialogos.Durante(Sub() frm.CargarConsulta("Mensuales", "Primer semestre"))

        Assert.Equal("2023", UserInfo.Consulta.ANODESDE)
        Assert.Equal("06", UserInfo.Consulta.MESHASTA)

        ' Overwriting it with no end month chosen is refused, and the saved query stays as it was.
        seleccion.Dev_LstMesHasta.SelectedIndex = -1
        ' Yes answers whatever confirmation offers that button. The empty end month then brings
        ' the "Falta alguna selección de tiempo" warning instead of a save.
        mensajes = Dialogos.Durante(Sub() frm.Dev_btnAddConsulta.PerformClick(), respuesta:=DialogResult.Yes)
        Assert.Contains(mensajes, Function(m) m.Contains("Falta alguna selección de tiempo"))
        filas = Datos.Sql.Tabla("SELECT ANODESDE, MESHASTA FROM administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER = @p0 AND CARPETA = 'Mensuales' AND NOMBRE = 'Primer semestre'", UserInfo.IdUser)
        Assert.Equal(1, filas.Rows.Count)
        ' The end month stored earlier, "06", is still there, so the refused overwrite changed
        ' nothing.
        Assert.Equal("06", filas.Rows(0)("MESHASTA"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Importar_UnFicheroConUnValorDeMenos_ConservaLasConsultasGuardadas()
        ' An existing saved query whose survival the import must not affect.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrconsultasOnline_7 (IDUSER, PASSUSER, PRODUCT, BBDD, CARPETA, NOMBRE) VALUES (@p0, 'Clave.2024', 'galvalia', 'galvalia_2012', 'Mensuales', 'Primer semestre')", UserInfo.IdUser)
        ' An exported row (the four placeholders and 50 values) with one value fewer.
        Dim fichero As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(fichero, "INSERT INTO administracionOnline.dbo.usrconsultasOnline_7 VALUES('[IDUSER]','[PASSUSER]','[PRODUCT]','[BBDD]','Anuales','Todo'" & String.Concat(Enumerable.Repeat(",''", 47)) & ");" & vbCrLf)
        Try
            seleccion.txtRuta.Text = fichero
            ' The click is raised through Control.OnClick by reflection, as a user's click would
            ' raise it. Yes answers any confirmation the import asks for.
            Dim mensajes = Dialogos.Durante(
                Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(seleccion.btnImportar, New Object() {EventArgs.Empty}),
                respuesta:=DialogResult.Yes)

            Assert.Contains(mensajes, Function(m) m.Contains("Error Importando Consultas"))
            ' The failed import still leaves exactly one query in the Mensuales folder.
            Assert.Equal(1, Datos.Sql.Tabla("SELECT NOMBRE FROM administracionOnline.dbo.usrconsultasOnline_7 WHERE IDUSER = @p0 AND CARPETA = 'Mensuales'", UserInfo.IdUser).Rows.Count)
        Finally
            ' The temp file is removed in Finally, so it goes even when an assert fails.
            IO.File.Delete(fichero)
        End Try
    End Sub

End Class
