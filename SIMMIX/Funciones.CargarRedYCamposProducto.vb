' Helpers in the Funciones module that read per-user settings, copy a company's network rows
' between the plain tables and their _master twins, export query results to a tab-separated file,
' show alert and progress UI, add items to DevExpress popup menus, and test which named fields
' appear in the VarCubo strings. Each database helper builds SQL text with single quotes doubled
' in the values it inserts, sends it through WebDs.MyReader against UserInfo.DataBase, and reads
' the result table named "Table". The per-user lookups filter administracionOnline.dbo tables by
' the same four UserInfo values: IdUser, PassUser, Product and DataBase. The is_ functions share
' one pattern: those ending in Med search only VarCuboM, and the others search VarCuboV, VarCuboH
' and VarCuboF.
Imports NorraNix
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports PELRAVEL_Base

Partial Module Funciones

    ''' <summary>
    ''' Marks as selected each item of a list control whose trimmed text equals one of the current
    ''' user's stored PROVINCIAS values. Lst is held as Object so that UnselectAll, Items and
    ''' SetSelected are resolved late, at run time, so the control passed in must expose those
    ''' members.
    ''' </summary>
    Public Sub seleccionarProvinciasUsuario(ByRef Lst As Control)
        Dim lista As Object = Lst
        ' Clearing comes first so items with no stored match end up unselected; any exception
        ' raised here is ignored and matching still runs.
        Try
            lista.UnselectAll()
        Catch ex As Exception
            Exit Try
        End Try
        ' Quotes are doubled so a value containing an apostrophe stays inside its SQL literal, for
        ' example O'Neil becomes O''Neil.
        Dim str As String = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline " _
                            & "WHERE  IdUser='" + Replace(UserInfo.IdUser, "'", "''") + "' and  PassUser='" + Replace(UserInfo.PassUser, "'", "''") + "' " _
                            & "and  Product='" + Replace(UserInfo.Product, "'", "''") + "' and  BbDd='" + Replace(UserInfo.DataBase, "'", "''") + "' " _
                            & "and  Tipo='PROVINCIAS'"
        Dim ds As New DataSet
        ds = WebDs.MyReader(str, True, "<password>", , UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            ' Compares every list item with every returned row; the inner Exit For stops at the
            ' first matching row, so duplicate stored values select an item only once.
            For ii As Integer = 0 To lista.items.count - 1
                For zz As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    If lista.Items(ii).ToString.Trim() = ds.Tables("Table").Rows(zz).Item(0).ToString.Trim() Then
                        lista.SetSelected(ii, True)
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds one company's rows in region, idr_idp, zona, concesion and red by deleting them
    ''' from the target tables and copying them from the source tables. Subida reads the plain
    ''' tables and writes the _master ones; Bajada reads _master and writes the plain ones. For
    ''' example, Subida deletes from region_master and then inserts into region_master from region.
    ''' </summary>
    Public Sub CargarRed(tipo As TipoSubidaBajada, Red As String, IdUnico As String)
        Dim str As String
        ' This fixed default stays as the company value when the source region table has no row
        ' for Red.
        Dim EmpresaVolc As String = "PELRAVEL"
        Dim cad1 As String = ""
        Dim cad2 As String = ""
        Select Case tipo
            Case TipoSubidaBajada.Subida
                cad1 = ""
                cad2 = "_master"
            Case TipoSubidaBajada.Bajada
                cad1 = "_master"
                cad2 = ""
        End Select
        ' Red and IdUnico are escaped once here and used as-is in every statement below;
        ' EmpresaVolc is escaped separately after it is read.
        Red = Replace(Red, "'", "''")
        IdUnico = Replace(IdUnico, "'", "''")
        Try
            'obtengo la empresa volc para eliminar las anteriores
            str = "Select * from region" & cad1 & " where EMPRESA='" + Red + "'"
            Dim ds As New DataSet
            ds = WebDs.MyReader(str, True, "<password>", , UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                EmpresaVolc = ds.Tables("Table").Rows(0).Item("EMPRESA")
            End If
            EmpresaVolc = Replace(EmpresaVolc, "'", "''")
            'elimino empresa anterior
            str = "delete from region" & cad2 & " where "
            If tipo = TipoSubidaBajada.Bajada Then
                str &= "IDUNICO='" & IdUnico & "'"
            Else
                str &= "EMPRESA='" & EmpresaVolc & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            str = "delete from idr_idp" & cad2 & " where "
            If tipo = TipoSubidaBajada.Bajada Then
                str &= "IDUNICO='" & IdUnico & "'"
            Else
                str &= "EMPRESA='" & EmpresaVolc & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            str = "delete from zona" & cad2 & " where "
            If tipo = TipoSubidaBajada.Bajada Then
                str &= "IDUNICO='" & IdUnico & "'"
            Else
                str &= "EMPRESA='" & EmpresaVolc & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            str = "delete from concesion" & cad2 & " where "
            If tipo = TipoSubidaBajada.Bajada Then
                str &= "IDUNICO='" & IdUnico & "'"
            Else
                str &= "EMPRESA='" & EmpresaVolc & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            str = "delete from red" & cad2 & " where "
            If tipo = TipoSubidaBajada.Bajada Then
                str &= "IDUNICO='" & IdUnico & "'"
            Else
                str &= "EMPRESA='" & EmpresaVolc & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            'añado las redes minimas 
            str = "insert into region" & cad2 & " select "
            If tipo = TipoSubidaBajada.Bajada Then str &= "'" & IdUnico & "',"
            str &= "'" & Red & "',[IDREGION],[NOMBRE]"
            str &= " from region" & cad1 & " where EMPRESA='" & EmpresaVolc & "'"
            ' On Subida only the source rows carrying this IdUnico are copied to the master table.
            If tipo = TipoSubidaBajada.Subida Then
                str &= " AND IDUNICO='" & IdUnico & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            'añado las redes minimas 
            str = "insert into idr_idp" & cad2 & " select "
            If tipo = TipoSubidaBajada.Bajada Then str &= "'" & IdUnico & "',"
            str &= "'" & Red & "',[IDREGION],[IDPROV] from idr_idp" & cad1 & " where EMPRESA='" & EmpresaVolc & "'"
            If tipo = TipoSubidaBajada.Subida Then
                str &= " AND IDUNICO='" & IdUnico & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            str = "insert into zona" & cad2 & " select "
            If tipo = TipoSubidaBajada.Bajada Then str &= "'" & IdUnico & "',"
            str &= "'" & Red & "',[IDZONA],[NOMBRE] from zona" & cad1 & " where EMPRESA='" & EmpresaVolc & "'"
            If tipo = TipoSubidaBajada.Subida Then
                str &= " AND IDUNICO='" & IdUnico & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            str = "insert into concesion" & cad2 & " select "
            If tipo = TipoSubidaBajada.Bajada Then str &= "'" & IdUnico & "',"
            ' The selected column order has to match the target concesion table's column order,
            ' because the insert maps values by position.
            str &= "'" & Red & "',[IDZONA],[IDCONCESION],[NOMBRE],[DIRECCION],[MUNICIPIO],[CP],[PROVINCIA],[TLFNO]," & _
               "[FAX],[EMAIL],[CONTACTO],[LONGITUD],[LATITUD]  from concesion" & cad1 & " where EMPRESA='" & EmpresaVolc & "'"
            If tipo = TipoSubidaBajada.Subida Then
                str &= " AND IDUNICO='" & IdUnico & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
            str = "insert into red" & cad2 & " select "
            If tipo = TipoSubidaBajada.Bajada Then str &= "'" & IdUnico & "',"
            str &= "'" & Red & "',[IDZONA],[IDCONCESION],[IDPROV],[NMUNI],[CPOST] " & _
               " from red" & cad1 & " where EMPRESA='" & EmpresaVolc & "'"
            If tipo = TipoSubidaBajada.Subida Then
                str &= " AND IDUNICO='" & IdUnico & "'"
            End If
            WebDs.MyReader(str, , "<password>", , UserInfo.DataBase)
        Catch ex As SqlClient.SqlException
            XtraMessageBox.Show("Error cargando red maestra al usuario: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the user's usrBastidores marcas values as a comma-separated list of single-quoted
    ''' items, for example rows A and B give 'A','B'. It returns an empty string when there are no
    ''' rows or a SqlException occurs.
    ''' </summary>
    Public Function GetMarcasBastidor() As String

        Dim str As String, ds As DataSet

        Dim listaMarcas As String = ""
        Try
            str = "SELECT marcas from administracionOnline.dbo.usrBastidores " & _
                 " WHERE iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
                 " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'" & _
                 " and  Product='" & Replace(UserInfo.Product, "'", "''") & "'" & _
                 " and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"

            ds = New DataSet
            ds = WebDs.MyReader(str, True, "<password>", , UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For ii As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                    listaMarcas &= "'" & ds.Tables("Table").Rows(ii).Item(0).ToString & "',"
                Next
            End If
            If listaMarcas.Length > 0 Then
                ' Removes the trailing comma left by the loop.
                listaMarcas = listaMarcas.Substring(0, listaMarcas.Length - 1)
            End If
        Catch ex As SqlClient.SqlException
            listaMarcas = ""
            XtraMessageBox.Show("Error GetMarcasBastidor: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

        Return listaMarcas
    End Function

    ''' <summary>
    ''' Returns a day/month/year string for the first day of the user's earliest AnoDesde and
    ''' MesDesde, or an empty string when there is no row or a SqlException occurs.
    ''' </summary>
    Public Function GetDateBastidor() As String

        Dim str As String, ds As DataSet

        Dim FechaDesde As String = ""
        Try
            ' The SQL pads the month to two digits, so month 3 becomes 03. Because of that
            ' padding, ordering by year and then by the month text picks the earliest period.
            str = "SELECT top 1 AnoDesde,replicate('0',2-LEN(cast( MesDesde as varchar)))+CAST( MesDesde as varchar) AS MesDesde " _
                & " from administracionOnline.dbo.usrBastidores " & _
                    " WHERE iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
                    " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'" & _
                    " and  Product='" & Replace(UserInfo.Product, "'", "''") & "'" & _
                    " and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'" & _
                    " order by 1,2"
            ds = New DataSet
            ds = WebDs.MyReader(str, True, "<password>", , UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                ' The date is built as 01, then the padded month, then the year, separated by
                ' slashes, for example 01/03/ followed by the year.
                FechaDesde = "01/" & ds.Tables("Table").Rows(0).Item(1).ToString & "/" & ds.Tables("Table").Rows(0).Item(0).ToString
            End If
        Catch ex As SqlClient.SqlException
            FechaDesde = ""
            XtraMessageBox.Show("Error GetDateBastidor: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

        Return FechaDesde
    End Function


    ''' <summary>
    ''' Runs sql and writes the result to FileName as tab-separated text: first a header line of
    ''' quoted column names, then one line per row. It returns True only when the query returned
    ''' rows and every row was written. If the result is empty, the file has already been opened and
    ''' is left empty, and the function returns False.
    ''' </summary>
    Public Function CrearFicheroFromSQL(ByVal sql As String, ByVal FileName As String, _
                                    Optional ByVal idiomaIngles As Boolean = False, Optional ByVal numRecords As Integer = 0) As Boolean
        Dim i%
        Dim nfile
        Dim cad As String
        ' FreeFile supplies an unused file number, which is opened below and closed on every
        ' return path.
        nfile = FreeFile()
        cad = ""


        Dim ds As DataSet

        FileOpen(nfile, FileName, OpenMode.Output, OpenAccess.Write, OpenShare.Default, -1)
        ds = New DataSet
        ds = WebDs.MyReader(sql, True, "<password>", "table", UserInfo.DataBase)
        If ds.Tables("table").Rows.Count > 0 Then
            For i = 0 To ds.Tables("table").Columns.Count - 1
                cad &= Chr(34) & ds.Tables("table").Columns(i).ColumnName & Chr(34) & Chr(9)
            Next
            ' The English option upper-cases the whole header and then renames three columns, for
            ' example Longitud becomes LONGITUDE.
            If idiomaIngles Then
                cad = Replace(UCase(cad), "LONGITUD", "LONGITUDE")
                cad = Replace(UCase(cad), "LATITUD", "LATITUDE")
                cad = Replace(UCase(cad), "TERRITORIO", "TERRITORY")
            End If
            ' Each field, the last one included, is followed by a tab, and each line ends with
            ' vbLf and then vbCr.
            Print(nfile, cad & vbLf & vbCr)
            cad = ""
            Try
                For i = 0 To ds.Tables("table").Rows.Count - 1
                    For ii As Integer = 0 To ds.Tables("table").Columns.Count - 1
                        ' Only columns whose type name is System.String are wrapped in double
                        ' quotes; numbers, dates and other types are written with their plain
                        ' ToString text.
                        Dim ss As String = ds.Tables("table").Columns(ii).DataType.ToString()
                        If ss = "System.String" Then
                            cad &= Chr(34) & ds.Tables("table").Rows(i).Item(ii).ToString() & Chr(34) & Chr(9)
                        Else
                            cad &= ds.Tables("table").Rows(i).Item(ii).ToString() & Chr(9)
                        End If

                    Next
                    Print(nfile, cad & vbLf & vbCr)
                    cad = ""
                Next
            Catch ex As Exception
                MsgBox(ex.Message)
                FileClose(nfile)
                Return False
            End Try
            FileClose(nfile)
            numRecords = (ds.Tables("table").Rows.Count)
            Return True
        Else
            FileClose(nfile)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Shows a bottom-right alert on Formulario using the shared frmPass_new.MyAlert and its info
    ''' icon, closing it automatically after 3000 milliseconds. A newline is put before the message
    ''' so the body starts below the title. Because the AlertControl is shared, the location and
    ''' delay set here stay in place for its later uses.
    ''' </summary>
    Public Sub MostrarInfo(ByVal TituloMensaje As String, ByVal Mensaje As String, ByVal Formulario As Form)
        Mensaje = vbNewLine & Mensaje
        Dim info As New AlertInfo(TituloMensaje, Mensaje, frmPass_new.Imagenes32.Images("InfoBox-32x32.png"))
        Dim al As AlertControl = frmPass_new.MyAlert
        al.FormLocation = AlertFormLocation.BottomRight
        al.AutoFormDelay = 3000
        al.Show(Formulario, info)
    End Sub

    ''' <summary>
    ''' Same as the overload above, except that the auto-close delay in milliseconds comes from
    ''' retardo.
    ''' </summary>
    Public Sub MostrarInfo(ByVal TituloMensaje As String, ByVal Mensaje As String, ByVal Formulario As Form, ByVal retardo As Integer)
        Mensaje = vbNewLine & Mensaje
        Dim info As New AlertInfo(TituloMensaje, Mensaje, frmPass_new.Imagenes32.Images("InfoBox-32x32.png"))
        Dim al As AlertControl = frmPass_new.MyAlert
        al.FormLocation = AlertFormLocation.BottomRight
        al.AutoFormDelay = retardo
        al.Show(Formulario, info)
    End Sub

    ''' <summary>
    ''' Sets up and shows frmProgressDialog in the bottom-right corner of frm with a 10-pixel
    ''' margin. For example, frm.Left 100, frm.Width 800 and a dialog width 300 give Left = 100 +
    ''' 800 - 300 - 10 = 590. The bar's maximum is NAgrup and its step is 1, so each step the caller
    ''' makes advances one unit.
    ''' </summary>
    Public Sub MostrarProgressBar(ByVal MyTittle As String, ByVal MyText As String, ByVal NAgrup As Integer, ByVal frm As Form, Optional ByVal NumeroImagen As Integer = 0, Optional ByVal AlFrente As Boolean = False)
        Try
            With frmProgressDialog
                .GrpProgress.Left = 0
                .GrpProgress.Text = MyTittle
                .lblProgress.Text = MyText
                .lblProgress.Width = .Width - .lblImage.Width - 30
                .lblProgress.Height = 20
                .pbrControl.Properties.Maximum = NAgrup
                .pbrControl.RightToLeft = RightToLeft.No
                .pbrControl.Properties.Step = 1
                .StartPosition = FormStartPosition.Manual
                .Left = frm.Left + frm.Width - frmProgressDialog.Width - 10
                .Top = frm.Top + frm.Height - frmProgressDialog.Height - 10
                .TopMost = AlFrente
                .Show()
                .Opacity = 1
                ' DoEvents lets the dialog paint before control returns to the caller's work.
                My.Application.DoEvents()
            End With
        Catch ex As Exception
            ' If setting up the dialog fails, the error is shown and the dialog is closed so it
            ' does not stay half-configured.
            MsgBox(ex.Message, vbCritical, "Atención")
            If Not frmProgressDialog Is Nothing Then
                frmProgressDialog.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Linear search that stops at the first entry equal to id; an empty list gives False.
    ''' </summary>
    Public Function ExisteId(ByVal id As String, ByVal lista As List(Of String)) As Boolean
        Dim existe As Boolean = False
        For ii As Integer = 0 To lista.Count - 1
            If id = lista(ii) Then
                existe = True
                Exit For
            End If
        Next
        Return existe
    End Function

    ''' <summary>
    ''' Appends a button whose Tag, Caption and Name come from the caller; the caller attaches any
    ''' click handling.
    ''' </summary>
    Public Sub CargarBotones(ByRef PopUp As PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String)
        Dim itB As New BarButtonItem
        With itB
            .Tag = MyTag
            .Caption = MyCaption
            .Name = MyName
        End With
        PopUp.AddItem(itB)
    End Sub

    ''' <summary>
    ''' Returns the new sub item so the caller can add child items under it.
    ''' </summary>
    Public Function CargarSubMenu(ByRef PopUp As PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String) As BarSubItem
        Dim itb As New BarSubItem
        With itb
            .Tag = MyTag
            .Caption = MyCaption
            .Name = MyName
        End With
        PopUp.AddItem(itb)
        Return itb
    End Function

    ''' <summary>
    ''' True when the quoted field name appears in any of VarCuboV, VarCuboH or VarCuboF. InStr
    ''' returns 0 when the text is not found, and searching with the quotes included avoids matching
    ''' longer names that only start with the same word.
    ''' </summary>
    Public Function is_Cilindrada() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Cilindrada'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Cilindrada'") <> 0 Then
            Gestionar = True
        End If

        If InStr(1, VarCubo.VarCuboF, "'Cilindrada'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    ''' <summary>
    ''' Unlike is_Cilindrada, this checks only VarCuboM.
    ''' </summary>
    Public Function is_CilindradaMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Cilindrada'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    ''' <summary>
    ''' Because the quotes are part of the search text, 'Potencia KW' does not count as 'Potencia';
    ''' that longer name is tested separately by is_PotenciaKWMed.
    ''' </summary>
    Public Function is_Potencia() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Potencia'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Potencia'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Potencia'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_PotenciaMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Potencia'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function


    Public Function is_PotenciaKWMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Potencia KW'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function


    ''' <summary>
    ''' The V, H and F strings are searched for 'Tara', while is_PesoMed searches VarCuboM for
    ''' 'Peso'.
    ''' </summary>
    Public Function is_Peso() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Tara'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Tara'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Tara'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_PesoMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Peso'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_BatallaMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Batalla'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_PMAMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'PMA'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_AlturaMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Altura'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_LongitudMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Longitud'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_CapacidadBateriaMed() As Boolean

        Dim Gestionar As Boolean = False
        ' The search text includes the accented character, so the name must appear in VarCuboM
        ' spelled exactly this way.
        If InStr(1, VarCubo.VarCuboM, "'Capacidad batería'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_TiempodeCargaMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Tiempo de carga'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_KWmotoreléctricoMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'KW motor eléctrico'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_AutonomiaMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Autonomía Elect.'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_EstrellasNCAPMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Estrellas NCAP'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_AnchuraMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Anchura'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    ''' <summary>
    ''' The same three-string test as is_Cilindrada, applied to 'Precio'.
    ''' </summary>
    Public Function is_Precio() As Boolean
        Dim Gestionar As Boolean = False

        If InStr(1, VarCubo.VarCuboV, "'Precio'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Precio'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Precio'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    Public Function is_PrecioMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Precio'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    ''' <summary>
    ''' The search text includes the euro sign, so the name must appear in VarCuboM exactly as
    ''' written here.
    ''' </summary>
    Public Function is_ValorEurosMed() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Valor €'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function

    ''' <summary>
    ''' The same three-string test, applied to the accented 'Promoción'.
    ''' </summary>
    Public Function is_Promocion() As Boolean

        Dim Gestionar As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Promoción'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboH, "'Promoción'") <> 0 Then
            Gestionar = True
        End If
        If InStr(1, VarCubo.VarCuboF, "'Promoción'") <> 0 Then
            Gestionar = True
        End If

        Return Gestionar

    End Function


End Module
