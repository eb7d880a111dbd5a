Imports SIMMIX.SIMMIX_SEG

''' <summary>
''' Segmentation maintenance (frmSegmentacionNew, the SegMantenimiento tile): the user's working copy (SEG, SUBSEG, SEG_ID)
''' is published as a new segmentation or over an existing one from the Publicar menu.
''' </summary>
Public Class SegmentacionTests
    Implements IDisposable

    Private ReadOnly frm As frmSegmentacionNew
    Private ReadOnly origen As Integer

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own session, segmentation
    ''' and working copy. The rows are written before the form is shown because its Load reads this
    ''' user's working copy.
    ''' </summary>
    Public Sub New()
        ' The session comes first: every insert below keys its rows on UserInfo.IdUnico.
        UserInfo = Sesion.Nueva(Datos.Unico("G"), "Clave.2024")
        ' The segmentation the working copy starts from. Its id is kept so that AsignarAExistente
        ' can check that the maintenance row moves away from it.
        origen = NuevaSegmentacion(Datos.Unico("Origen"))
        ' Links this user's maintenance entry to origen, with ULTIMA_MOD left NULL.
        ' AsignarAExistente later reads this row's ID_SEG back to see which segmentation it points
        ' to.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Segmentaciones_Mantenimiento (FECHA_DESCARGA, ULTIMA_MOD, ID_SEG, ID_USER) VALUES (getdate(), NULL, @p0, @p1)", origen, UserInfo.IdUnico)
        ' Segment A, "Compactos", is the working-copy row that the tests publish, edit or check.
        ' Publishing copies its NOMBRE into Seg_Segmentaciones.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG (N, SEG, NOMBRE, IDUNICO, ID_SEG) VALUES (1, 'A', 'Compactos', @p0, @p1)", UserInfo.IdUnico, origen)
        ' Placeholders go by index, not by order of appearance: Datos.Run names the values p0 and
        ' p1 from their position. So here ID_SEG gets origen (@p1) and IDUNICO gets the user
        ' (@p0).
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SUBSEG (SEG, SUBSEG, ID_SEG, IDUNICO, N, NOMBRE) VALUES ('A', 'A1', @p1, @p0, 1, 'Compactos 3p')", UserInfo.IdUnico, origen)
        ' One version, P1, filed under A/A1. It is what the publish tests expect to find in
        ' Seg_Id_Segmentaciones, and what EditarSegmento expects to move to B.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID (MERCADO, PRICARID, SEG, SUBSEG, ID_SEG, IDUNICO) VALUES ('TURISMOS', 'P1', 'A', 'A1', @p1, @p0)", UserInfo.IdUnico, origen)
        ' A fresh default instance, so that its Load reads this user's working copy.
        Global.SIMMIX.My.MyProject.Forms.frmSegmentacionNew = Nothing
        frm = Global.SIMMIX.My.MyProject.Forms.frmSegmentacionNew
        Dialogos.Durante(Sub() frm.Show())
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test. Only the form is released; the inserted rows stay, and the
    ''' unique names from Datos.Unico keep later runs from matching them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Hide()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Inserts a hidden (VISIBLE 0) segmentation and reads its ID_SEG back by name. Rows(0) picks
    ''' the right row only because callers pass a name from Datos.Unico.
    ''' </summary>
    Private Shared Function NuevaSegmentacion(nombre As String) As Integer
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Segmentaciones (NOMBRE, CREATE_USER, CREATE_DATE, EMPRESA, CARPETA, VISIBLE) VALUES (@p0, 'PRUEBAS', getdate(), 'PRUEBAS', 'Pruebas', 0)", nombre)
        Return CInt(Datos.Sql.Tabla("SELECT ID_SEG FROM galvalia_2012.dbo.Segmentaciones WHERE NOMBRE = @p0", nombre).Rows(0)(0))
    End Function

    ''' <summary>
    ''' The segment names published under a segmentation, in whatever order the query returns them.
    ''' The callers compare with one-element arrays, so the order never matters there.
    ''' </summary>
    Private Shared Function Segmentos(idSeg As Integer) As String()
        Return Datos.Sql.Tabla("SELECT NOMBRE FROM galvalia_2012.dbo.Seg_Segmentaciones WHERE ID_SEG = @p0", idSeg).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
    End Function

    ''' <summary>A click on an item of the Publicar menu, under the submenu with the given tag when there is one.</summary>
    Private Function Publicar(tag As Object, Optional submenu As String = Nothing, Optional responder As Action(Of Form) = Nothing) As List(Of String)
        ' A throwaway popup bound to the form's BarManager1. The button's Name and Tag are the
        ' only properties set, so the click carries nothing else: "crear" in CrearNueva, a
        ' segmentation id in AsignarAExistente.
        Dim menu As New DevExpress.XtraBars.PopupMenu With {.Manager = frm.BarManager1}
        Dim item As New DevExpress.XtraBars.BarButtonItem With {.Name = "Up_Segmentacion", .Tag = tag}
        Dim enlace As DevExpress.XtraBars.BarItemLink
        ' Without a submenu the item sits directly on the popup. Otherwise it sits under a
        ' BarSubItem named Up_Redes whose Tag is the submenu string, "mod" in AsignarAExistente.
        If submenu Is Nothing Then
            enlace = menu.AddItem(item)
        Else
            Dim sub1 As New DevExpress.XtraBars.BarSubItem With {.Name = "Up_Redes", .Tag = submenu}
            menu.AddItem(sub1)
            enlace = sub1.AddItem(item)
            ' DevExpress gives the items of a popup's submenus the popup's manager; the stand-in leaves it to them.
            item.Manager = frm.BarManager1
        End If
        ' Both the item and its link are handed to Pulsar. The responder receives any form opened
        ' during the click, and the collected messages are returned to the test.
        Return Dialogos.Durante(Sub() Dialogos.Pulsar(item, enlace), responder)
    End Function

    <Fact>
    Public Sub CrearNueva_PublicaLaCopiaDeTrabajoComoUnaSegmentacionNueva()
        ' A unique name, because the assertions below look the new segmentation up by NOMBRE and
        ' expect exactly one row.
        Dim nombre As String = Datos.Unico("Nueva")

        ' The click opens frmGuardarSegmentacion. The responder types the name, ticks a new folder
        ' called "Pruebas", and accepts.
        Publicar("crear", responder:=
            Sub(f)
                Dim guardar = CType(f, frmGuardarSegmentacion)
                guardar.txtNombreRed.Text = nombre
                guardar.chkCarpetaNueva.Checked = True
                guardar.txtCarpeta.Text = "Pruebas"
                guardar.btnAceptar.PerformClick()
            End Sub)

        Dim nueva = Datos.Sql.Tabla("SELECT ID_SEG, CARPETA FROM galvalia_2012.dbo.Segmentaciones WHERE NOMBRE = @p0", nombre)
        Assert.Equal(1, nueva.Rows.Count)
        Dim id As Integer = CInt(nueva.Rows(0)("ID_SEG"))
        Assert.Equal("Pruebas", nueva.Rows(0)("CARPETA"))
        ' Only "Compactos" is expected, the one segment of the working copy made in the
        ' constructor.
        Assert.Equal({"Compactos"}, Segmentos(id))
        ' The version row P1/A1 from the working copy's SEG_ID must come out under the new ID_SEG.
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Seg_Id_Segmentaciones WHERE ID_SEG = @p0 AND PRICARID = 'P1' AND SUBSEG = 'A1'", id).Rows.Count)
        ' The creating user is also linked to the new segmentation.
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Segmentaciones_Usuarios WHERE ID_SEG = @p0 AND ID_USER = @p1", id, UserInfo.IdUnico).Rows.Count)
    End Sub

    <Fact>
    Public Sub InsertarSegmento_LoGrabaEnLaCopiaDeTrabajo()
        ' Insert, then fill number 2 and name "Berlinas", then Update, all inside one Durante. An
        ' empty message list means no dialog was raised.
        Dim mensajes = Dialogos.Durante(
            Sub()
                Dialogos.Pulsar(frm.segInsertar)
                frm.Dev_TxtN.Text = "2"
                frm.Dev_TxtNombre.Text = "Berlinas"
                frm.Dev_BtnUpdate.PerformClick()
            End Sub)

        Assert.Empty(mensajes)
        ' Filtering on IDUNICO checks the working copy (SEG), not the published tables.
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.SEG WHERE IDUNICO = @p0 AND NOMBRE = 'Berlinas' AND N = 2", UserInfo.IdUnico).Rows.Count)
    End Sub

    <Fact>
    Public Sub EditarSegmento_RenombraTambienSusSubsegmentosYVersiones()
        ' The list is replaced by a single selected entry whose text ends in "A", the segment code
        ' inserted by the constructor, so Editar acts on that segment.
        frm.Dev_lstSegmento.Items.Clear()
        frm.Dev_lstSegmento.Items.Add("01 | A")
        frm.Dev_lstSegmento.SelectedItem = "01 | A"

        Dialogos.Durante(
            Sub()
                Dialogos.Pulsar(frm.segEditar)
                frm.Dev_TxtNombre.Text = "B"
                frm.Dev_BtnUpdate.PerformClick()
            End Sub)

        ' Renaming A to B must reach SEG, SUBSEG and SEG_ID alike. Each check finds exactly one
        ' row already carrying B.
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.SEG WHERE IDUNICO = @p0 AND SEG = 'B'", UserInfo.IdUnico).Rows.Count)
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.SUBSEG WHERE IDUNICO = @p0 AND SEG = 'B' AND SUBSEG = 'A1'", UserInfo.IdUnico).Rows.Count)
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.SEG_ID WHERE IDUNICO = @p0 AND SEG = 'B' AND PRICARID = 'P1'", UserInfo.IdUnico).Rows.Count)
    End Sub

    <Fact>
    Public Sub AsignarAExistente_SustituyeSusSegmentosPorLosDeLaCopia()
        ' A second segmentation serves as the target, with its own segment Z, "Antiguo", which
        ' publishing over it must remove.
        Dim existente As Integer = NuevaSegmentacion(Datos.Unico("Existente"))
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Seg_Segmentaciones (N, SEG, NOMBRE, ID_SEG) VALUES ('1', 'Z', 'Antiguo', @p0)", existente)

        ' The target's id is the item's tag, under the submenu tagged "mod".
        Dim mensajes = Publicar(existente, submenu:="mod")

        Assert.DoesNotContain(mensajes, Function(m) m.Contains("Error"))
        ' "Antiguo" is gone and only the working copy's "Compactos" remains.
        Assert.Equal({"Compactos"}, Segmentos(existente))
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Seg_Id_Segmentaciones WHERE ID_SEG = @p0 AND PRICARID = 'P1'", existente).Rows.Count)
        ' The user's maintenance row now points at the target instead of origen. Rows(0) relies on
        ' the constructor having inserted a single row for this user.
        Assert.Equal(existente, CInt(Datos.Sql.Tabla("SELECT ID_SEG FROM galvalia_2012.dbo.Segmentaciones_Mantenimiento WHERE ID_USER = @p0", UserInfo.IdUnico).Rows(0)(0)))
    End Sub

End Class

''' <summary>The segmentation consulted (frmSegmentacion2): on closing, the active segmentation's name is read back for the user.</summary>
Public Class ConsultaSegmentacionTests

    <Fact>
    Public Sub Cerrar_DejaEnElUsuarioElNombreDeSuSegmentacion()
        ' This class has no constructor, so the test opens its own session.
        UserInfo = Sesion.Nueva(Datos.Unico("V"), "Clave.2024")
        Dim nombre As String = Datos.Unico("Activa")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Segmentaciones (NOMBRE, CREATE_USER, CREATE_DATE, EMPRESA, CARPETA, VISIBLE) VALUES (@p0, 'PRUEBAS', getdate(), 'PRUEBAS', 'Pruebas', 0)", nombre)
        ' UserInfo keeps idSeg as a string; it is turned back to an integer for the insert below.
        UserInfo.idSeg = Datos.Sql.Tabla("SELECT ID_SEG FROM galvalia_2012.dbo.Segmentaciones WHERE NOMBRE = @p0", nombre).Rows(0)(0).ToString()
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.SEG_ID_SEGMENTACIONES (ID_SEG, PRICARID, MERCADO, SEG, SUBSEG) VALUES (@p0, 'P1', 'TURISMOS', 'A', 'A1')", CInt(UserInfo.idSeg))
        ' Gives the user the TURISMOS market, the same market as the version row inserted above.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrMercadosOnline (Mercado, IdUser, passuser, Product, BbDd, posmercado) VALUES ('TURISMOS', @p0, @p1, 'galvalia', 'galvalia_2012', '1')", UserInfo.IdUser, UserInfo.PassUser)
        ' A new instance rather than the default one, so nothing carries over from
        ' SegmentacionTests.
        Dim frm As New frmSegmentacion2()
        Dialogos.Durante(Sub() frm.Show())

        Dialogos.Durante(Sub() frm.Close())

        ' After closing, SegmName must hold the name of the segmentation whose id was put in
        ' UserInfo.idSeg.
        Assert.Equal(nombre, UserInfo.SegmName)
    End Sub

End Class

''' <summary>Deleting segmentations (frmSegmentacionNew's Borrar opens frmSegBorrar): the ticked ones go, with their users.</summary>
Public Class BorrarSegmentacionTests

    <Fact>
    Public Sub Borrar_LasSegmentacionesMarcadas_LasEliminaConSusUsuarios()
        UserInfo = Sesion.Nueva(Datos.Unico("B"), "Clave.2024")
        ' Set to the same value as the EMPRESA column of the segmentation inserted below.
        UserInfo.Segm = "PRUEBAS"
        Dim nombre As String = Datos.Unico("Borrable")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Segmentaciones (NOMBRE, CREATE_USER, CREATE_DATE, EMPRESA, CARPETA, VISIBLE) VALUES (@p0, 'PRUEBAS', getdate(), 'PRUEBAS', 'Pruebas', 0)", nombre)
        Dim id As Integer = CInt(Datos.Sql.Tabla("SELECT ID_SEG FROM galvalia_2012.dbo.Segmentaciones WHERE NOMBRE = @p0", nombre).Rows(0)(0))
        ' A user link (USED 0) that the deletion must remove along with the segmentation.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Segmentaciones_Usuarios (USED, ID_USER, ID_SEG) VALUES (0, @p0, @p1)", UserInfo.IdUnico, id)
        ' Unlike the constructor of SegmentacionTests, this takes the default instance as it is,
        ' without resetting it to Nothing.
        Dim frm As frmSegmentacionNew = Global.SIMMIX.My.MyProject.Forms.frmSegmentacionNew
        Dialogos.Durante(Sub() frm.Show())

        Dim mensajes = Dialogos.Durante(Sub() Dialogos.Pulsar(frm.navBorrar),
            Sub(f)
                Dim borrar = CType(f, frmSegBorrar)
                Dim filas = CType(borrar.grdRedes.DataSource, DataTable)
                ' The grid's DataTable has "Id. Seg." and "Check" columns. The id is quoted in the
                ' filter and the first matching row is ticked.
                filas.Select("[Id. Seg.] = '" & id & "'")(0)("Check") = True
                ' The click runs once the dialog is idle, so its confirmation box is answered like any other.
                borrar.BeginInvoke(Sub()
                                       ' Delete the ticked rows, then close the dialog so that
                                       ' Durante can return. The DialogResult.Yes passed below
                                       ' answers the confirmation.
                                       Dialogos.Pulsar(borrar.BarBtnBorrar)
                                       borrar.Close()
                                   End Sub)
            End Sub, DialogResult.Yes)

        ' The dialog's name appears among the collected messages, which shows frmSegBorrar was
        ' opened.
        Assert.Contains("frmSegBorrar", mensajes)
        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Segmentaciones WHERE ID_SEG = @p0", id).Rows.Count)
        Assert.Equal(0, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Segmentaciones_Usuarios WHERE ID_SEG = @p0", id).Rows.Count)
        ' This class has no Dispose, so the test releases the default form itself.
        frm.Hide()
        frm.Dispose()
    End Sub

End Class
