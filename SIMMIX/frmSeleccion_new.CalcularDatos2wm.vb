' Part of the selection form that prepares its filters from the signed-in user's profile in
' UserInfo and dateUser. SeleccionarFechaPorTipoUser picks the default time period from the
' contract type and checks the matching bar item. Habilitar_Deshabilitar_PantallaSeleccion enables
' or disables filter lists and cube fields from the user's price, data-level and territory keys.
' CalcularDatos2wm sends one batch of seven queries and copies each result table into its own
' filter list, relying on the tables coming back in statement order.
Imports System.Runtime.InteropServices
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraLayout
Imports DevExpress.XtraPivotGrid
Imports SIMMIX.InicioCubo
Imports SIMMIX.InicioCubo.DoM
Imports NorraNix

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Any contract type other than the four handled values falls through the Select Case, so
    ''' neither period loader runs and the bar items keep their current checked state.
    ''' </summary>
    Private Sub SeleccionarFechaPorTipoUser()
        Select Case UserInfo.tipoContrato
            Case "Diario"
                ' Each branch calls exactly one of TiemposMesEnCurso or TiemposMesCerrado and
                ' leaves only the matching bar item checked, so the checked item always mirrors
                ' the period that was loaded.
                TiemposMesEnCurso()
                BarMesCurso.Checked = True
                BarMesCerrado.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoCurso.Checked = False
                BarAñoMovil.Checked = False
            Case "Semanal"
                ' Year and month are compared together. For example, data dated in
                ' January with DiaDatos in February selects the closed month.
                If Year(dateUser.DateDataUser) * 12 + Month(dateUser.DateDataUser) < Year(dateUser.DiaDatos) * 12 + Month(dateUser.DiaDatos) Then
                    TiemposMesCerrado()
                    BarMesCerrado.Checked = True
                    BarMesCurso.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                Else
                    TiemposMesEnCurso()
                    BarMesCurso.Checked = True
                    BarMesCerrado.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                End If
            Case "Quincenal"
                ' InStr returns the 1-based position of the text, or 0 when it is absent, so any
                ' description containing "completo" anywhere selects the closed month.
                If InStr(dateUser.DescriptionDateDataUser, "completo") <> 0 Then
                    TiemposMesCerrado()
                    BarMesCerrado.Checked = True
                    BarMesCurso.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                Else
                    TiemposMesEnCurso()
                    BarMesCurso.Checked = True
                    BarMesCerrado.Checked = False
                    BarAñoCerrado.Checked = False
                    BarAñoCurso.Checked = False
                    BarAñoMovil.Checked = False
                End If
            Case "Mensual"
                TiemposMesCerrado()
                BarMesCerrado.Checked = True
                BarMesCurso.Checked = False
                BarAñoCerrado.Checked = False
                BarAñoCurso.Checked = False
                BarAñoMovil.Checked = False
        End Select
    End Sub

    Private Sub Habilitar_Deshabilitar_PantallaSeleccion()
        'solo estará disponible para cubos de efectividad y campa
        BarMenuEfectividad.Enabled = (UserInfo.EfficiencyKey = "YES")
        ' 1- Si el usuario no dispone de Precio, inhabilito la Dimensión y la medida de Precio
        '   ( PRECIO Medida  SI ) (Ind.Precio Medida  SI )
        '   (  Precio Dimension  SI ) (Ind.Precio Dimension  SI ) (Precio Descuento Dimension SI)
        '   (  Precio Descuento Medida  SI ) (  Valor € Medida  SI ) (Inv.promocional Medida  SI)
        '   (   PROMOCIÓN DIMENSION SI) (  PROMOCIÓN MEDIDA SI)
        '   (   EQUIPAMIENTO DIMENSION SI)  (EQUIPAMIENTO MEDIDA SI)

        IC.Enable_Dimension_Medida(DoM.Dimension, "Precio", UserInfo.PriceKey = "YES")
        ' Most captions are passed once as DoM.Dimension and once as DoM.Medida with the same
        ' flag. Any PriceKey other than exactly "YES", including an empty one, turns off
        ' everything in this block.
        IC.Enable_Dimension_Medida(DoM.Medida, "Precio", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Ind.Precio", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Medida, "Ind.Precio", UserInfo.PriceKey = "YES")
        ' The filter list control follows the same flag as the cube fields, so a user without
        ' price access can neither filter by price nor pivot on it.
        Dev_LstPrecio.Enabled = UserInfo.PriceKey = "YES"
        IC.Enable_Dimension_Medida(DoM.Medida, "Valor €", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Medida, "Inv. Promocional", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Equipamiento", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Medida, "Equipamiento", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Promoción", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Medida, "Promoción", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Precio descuento", UserInfo.PriceKey = "YES")
        IC.Enable_Dimension_Medida(DoM.Medida, "Precio descuento", UserInfo.PriceKey = "YES")
        Dev_LstPromocion.Enabled = UserInfo.PriceKey = "YES"

        ' 2- SI EL USUARIO NO TENGA ACCESO A LA INFORMACIÓN ÚNICAMENTE A NIVEL MODELO+FUEL INHABILITARÉ TODA
        '   LA INFORMACIÓN QUE ESTÁ FUERA DE ESTE ÁMBITO DISPONIBLE POR MODELO
        '   LOS CAMPOS EN CUESTIÓN SON ESTOS: 
        '   Tracción D , Cilindrada D , Cilindradas M , Nº cilindros D , CV D , Potencia D , Consumo M, 
        '   Emisiones D ,CO2 M, Emisiones WLTP D, CO2 WLTP M, Gasto medio M, Co2 M ,Emisiones D, Cambio D, Nº de puertas
        Dev_LstTraccion.Enabled = UserInfo.LevelDataKey <> "Modelo + Fuel"
        ' The test is an inequality, so every LevelDataKey except exactly "Modelo + Fuel",
        ' including an empty value, enables these fields.
        IC.Enable_Dimension_Medida(DoM.Dimension, "Tracción", UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstCC.Enabled = UserInfo.LevelDataKey <> "Modelo + Fuel"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Cilindrada", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Medida, "Cilindrada", UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstNumCil.Enabled = UserInfo.LevelDataKey <> "Modelo + Fuel"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Nº Cilindros", UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstCV.Enabled = UserInfo.LevelDataKey <> "Modelo + Fuel"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Potencia", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Medida, "Potencia", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Dimension, "CV", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Medida, "CV", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Dimension, "CC", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Medida, "CC", UserInfo.LevelDataKey <> "Modelo + Fuel")
        Dev_LstEmisiones.Enabled = UserInfo.LevelDataKey <> "Modelo + Fuel"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Emisiones", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Medida, "Co2", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Emisiones WLTP", UserInfo.LevelDataKey <> "Modelo + Fuel")
        IC.Enable_Dimension_Medida(DoM.Medida, "Co2 WLTP", UserInfo.LevelDataKey <> "Modelo + Fuel")
        ' Substring(0, 3) needs Product to be at least three characters long; a shorter value
        ' raises ArgumentOutOfRangeException and Nothing raises NullReferenceException, and
        ' neither is caught here. For products starting with "2wm", Consumo and Gasto medio are
        ' turned off whatever the data level is.
        If UserInfo.Product.Substring(0, 3) <> "2wm" Then
            IC.Enable_Dimension_Medida(DoM.Medida, "Consumo", UserInfo.LevelDataKey <> "Modelo + Fuel")
            IC.Enable_Dimension_Medida(DoM.Medida, "Gasto medio", UserInfo.LevelDataKey <> "Modelo + Fuel")
        Else
            IC.Enable_Dimension_Medida(DoM.Medida, "Consumo", False)
            IC.Enable_Dimension_Medida(DoM.Medida, "Gasto medio", False)
        End If

        ' For "2wm" products this block is skipped, so the doors list and the Ciclos dimension
        ' keep whatever Enabled state they already had.
        If UserInfo.Product.Substring(0, 3) <> "2wm" Then
            Dev_LstNPtas.Enabled = UserInfo.LevelDataKey <> "Modelo + Fuel"
            IC.Enable_Dimension_Medida(DoM.Dimension, "Ciclos", UserInfo.LevelDataKey <> "Modelo + Fuel")
        End If
        Dev_LstCambio.Enabled = UserInfo.LevelDataKey <> "Modelo + Fuel"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Cambio", UserInfo.LevelDataKey <> "Modelo + Fuel")

        ' 3- SI EL USUARIO NO DISPONE DE INFORMACIÓN A NIVEL VERSIÓN INHABILITO LAS DIMENSIONES DE VERSIÓN, BODY TYPE Y MAR / MOD / VER
        ' VERSION D , BODY TYPE D, MAR/MOD/VER D
        Dev_LstVersion.Enabled = UserInfo.LevelDataKey = "Versión"
        ' Only the exact value "Versión" enables these. For example, "Modelo" or "Modelo + Fuel"
        ' both disable Versión, Mar / Mod / Ver and Body Type.
        IC.Enable_Dimension_Medida(DoM.Dimension, "Versión", UserInfo.LevelDataKey = "Versión")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Mar / Mod / Ver", UserInfo.LevelDataKey = "Versión")
        Dev_LstBodyType.Enabled = UserInfo.LevelDataKey = "Versión"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Body Type", UserInfo.LevelDataKey = "Versión")

        ' 4- SI EL USUARIO TIENE SU SCOPE A NIVEL NACIONAL, DESHABILITARÉ LAS DIMENSIONES GENERICAS DE TERRITORIO: PROVINCIA , MUNICIPIO, CP ...
        Dev_LstProvincia.Enabled = UserInfo.TerritoryKey <> "Nacional"
        ' Provincia keeps the result of this block. Municipio, Cp and Municipio-Cp are assigned
        ' again in the next block, so their final state comes from there. With TerritoryKey
        ' "Provincia", for example, all four are enabled here, and then only Provincia stays on.
        IC.Enable_Dimension_Medida(DoM.Dimension, "Provincia", UserInfo.TerritoryKey <> "Nacional")
        Dev_LstMunicipio.Enabled = UserInfo.TerritoryKey <> "Nacional"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Municipio", UserInfo.TerritoryKey <> "Nacional")
        Dev_LstCP.Enabled = UserInfo.TerritoryKey <> "Nacional"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Cp", UserInfo.TerritoryKey <> "Nacional")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Municipio-Cp", UserInfo.TerritoryKey <> "Nacional")

        ' 5- MUNICIPIO Y CP SOLO ESTÁN HABILITADOS SI EL USUARIO ESTÁ EN SCOPE MUNICIPIO+CP
        Dev_LstMunicipio.Enabled = UserInfo.TerritoryKey = "Municipio + CP"
        ' Block 5 has to run after block 4. If the order were swapped, a scope such as "Provincia"
        ' would re-enable Municipio and Cp through the inequality test above.
        IC.Enable_Dimension_Medida(DoM.Dimension, "Municipio", UserInfo.TerritoryKey = "Municipio + CP")
        Dev_LstCP.Enabled = UserInfo.TerritoryKey = "Municipio + CP"
        IC.Enable_Dimension_Medida(DoM.Dimension, "Cp", UserInfo.TerritoryKey = "Municipio + CP")
        IC.Enable_Dimension_Medida(DoM.Dimension, "Municipio-Cp", UserInfo.TerritoryKey = "Municipio + CP")

        ' The subchannel list is disabled only for these exact product names combined with
        ' OpcionCanales "Ninguno". In every other case its Enabled state is left as it is and is
        ' never set to True here.
        If UserInfo.Product = "galvalia" Or UserInfo.Product = "galvalia_2012" Or UserInfo.Product = "galvaliaGCI" Or
                    UserInfo.Product = "galvaliaRAHN" Or UserInfo.Product = "galvaliaBMW" _
                    Or UserInfo.Product = "galvaliaBMW_2012" Or UserInfo.Product = "galvaliaRAHN_2012" _
                    Or UserInfo.Product = "galvaliaTOYOTA_2012" Then
            If UserInfo.OpcionCanales = "Ninguno" Then
                Dev_LstSubCanales.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the two-wheeler filter lists from a single batched query. If any step throws, the
    ''' error is shown and the lists already filled keep their items while the rest stay as they
    ''' were.
    ''' </summary>
    Private Sub CalcularDatos2wm()
        ' ds starts as an empty DataSet and is replaced by the one returned from MyReader.
        Dim SQL As String = "", ds As New DataSet
        Try
            ' The database name sits inside square brackets, so any "]" is doubled; values inside
            ' quoted literals have "'" doubled. The user's markets are joined to the segmentation
            ' rows for idSeg, and through pricarid to datos, giving the distinct body types listed
            ' under Licencias.
            SQL = "Select distinct bodytype as licencias from [" & Replace(UserInfo.DataBase, "]", "]]") & "].dbo.datos d,administracionOnline.dbo.usrMercadosOnline m,[" & Replace(UserInfo.DataBase, "]", "]]") & "].dbo.SEG_ID_SEGMENTACIONES s " & " where m.iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' and m.passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and m.Product='" & Replace(UserInfo.Product, "'", "''") & "' and m.BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' " & " and s.ID_SEG=" & UserInfo.idSeg & " " & " AND S.MERCADO=M.MERCADO and s.pricarid=d.pricarid order by 1 "
            ' Each statement ends with a trailing space so the next SELECT does not run into the
            ' previous ORDER BY when the strings are joined into one batch. Markets come back in
            ' the user's posmercado order.
            SQL = SQL & "Select mercado from administracionOnline.dbo.usrMercadosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and Product='" & Replace(UserInfo.Product, "'", "''") & "' and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by posmercado "
            ' Returns the ids of the user's ranges whose tipo is 'SEGCC'. They feed Dev_LstSegCC.
            SQL = SQL & "Select id from administracionOnline.dbo.usrTramosOnline where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & " and product='" & Replace(UserInfo.Product, "'", "''") & "' and bbdd='" & Replace(UserInfo.DataBase, "'", "''") & "' and tipo='SEGCC' order by id "

            ' Returns the distinct channels defined for the product, filtered only by product
            ' name.
            SQL = SQL & "SELECT distinct canal FROM administracionOnline.dbo.CANAL_SUBCANAL "
            SQL = SQL & "where product='" & Replace(UserInfo.Product, "'", "''") & "' order by canal "

            ' The three lookups in claves differ only in the clave value: PFPJ, CLAVE and
            ' SERVICIO. They fill Actividad, TipoMatricula and Servicio in that order.
            SQL = SQL & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            SQL = SQL & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='PFPJ' ORDER BY ID "

            SQL = SQL & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            SQL = SQL & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='CLAVE' ORDER BY ID "

            SQL = SQL & "SELECT ID, TIPO FROM administraciononline.dbo.claves "
            SQL = SQL & "where producto='" & Replace(UserInfo.Product, "'", "''") & "' and clave='SERVICIO' ORDER BY ID "

            ' The code reads the results as Table, Table1 … Table6 in the order the statements
            ' appear. Inserting, removing or reordering a statement therefore shifts every list
            ' that follows it.
            ds = PELRAVEL_Base.WebDs.MyReader(SQL, True, "<web-service-password>", "Table", UserInfo.DataBase)
            ' Each row adds the text of its first column. SetSelected(0, False) runs only when
            ' rows exist, so index 0 is always present when it is called.
            With Me.Dev_LstLicencias
                If ds.Tables("Table").Rows.Count > 0 Then
                    For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                        .Items.Add(ds.Tables("Table").Rows(i).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With
            With Me.Dev_LstMercado
                If ds.Tables("Table1").Rows.Count > 0 Then
                    For i As Integer = 0 To ds.Tables("Table1").Rows.Count - 1
                        .Items.Add(ds.Tables("Table1").Rows(i).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With
            With Me.Dev_LstSegCC
                If ds.Tables("Table2").Rows.Count > 0 Then
                    For i As Integer = 0 To ds.Tables("Table2").Rows.Count - 1
                        .Items.Add(ds.Tables("Table2").Rows(i).Item(0).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With


            ' Channels are added without a With block because the list is handed to
            ' seleccionarCanalesUsuario next.
            If ds.Tables("Table3").Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables("Table3").Rows.Count - 1
                    Me.Dev_LstCanales.Items.Add(ds.Tables("Table3").Rows(i).Item(0).ToString)
                Next
            End If
            ' seleccionarCanalesUsuario is called even when the query returned no channels.
            ' Afterwards, the first-item deselect checks the list's own count, not the result
            ' table's.
            seleccionarCanalesUsuario(Me.Dev_LstCanales)
            If Me.Dev_LstCanales.Items.Count > 0 Then Me.Dev_LstCanales.SetSelected(0, False)

            With Me.Dev_LstActividad
                If ds.Tables("Table4").Rows.Count > 0 Then
                    For i As Integer = 0 To ds.Tables("Table4").Rows.Count - 1
                        ' Both columns are joined as "ID | TIPO"; for example, ID 3 with TIPO "A"
                        ' gives "3 | A". Code that reads the selection has to split on " | " to
                        ' recover the id.
                        .Items.Add(ds.Tables("Table4").Rows(i).Item(0).ToString & " | " & ds.Tables("Table4").Rows(i).Item(1).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            With Me.Dev_LstTipoMatricula
                ' Unlike the Licencias, Mercado, SegCC, Canales and Actividad lists, this list is
                ' cleared first, so only the rows from this call remain.
                .Items.Clear()
                If ds.Tables("Table5").Rows.Count > 0 Then
                    For i As Integer = 0 To ds.Tables("Table5").Rows.Count - 1
                        .Items.Add(ds.Tables("Table5").Rows(i).Item(0).ToString & " | " & ds.Tables("Table5").Rows(i).Item(1).ToString)
                    Next
                    .SetSelected(0, False)
                End If
            End With

            ' Cleared before filling, in the same way as the registration-type list, so repeated
            ' calls do not accumulate items.
            With Me.Dev_LstServicio
                .Items.Clear()
                If ds.Tables("Table6").Rows.Count > 0 Then
                    For i As Integer = 0 To ds.Tables("Table6").Rows.Count - 1
                        .Items.Add(ds.Tables("Table6").Rows(i).Item(0).ToString & " | " & ds.Tables("Table6").Rows(i).Item(1).ToString)
                    Next
                End If
                .SetSelected(0, False)
            End With

        Catch ex As Exception
            ' The error is only shown in a critical message box. The method then returns normally
            ' and the caller carries on with whatever lists were filled.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Simmix")
        End Try
    End Sub

End Class
