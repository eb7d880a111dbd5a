' Reads per-user settings from the administracionOnline tables, shows a progress dialog, exports
' query results to a tab-separated file, and answers membership and option-presence questions for
' the rest of the program. Every query goes through WebDs.MyReader, filtered on the four UserInfo
' fields (user, password, product, database), with single quotes doubled so each value stays
' inside its SQL literal. The export function writes one header line and then one line per row. It
' can rename coordinate headers to English and shift coordinate values by a small random amount.
' The is_ functions share no state of their own: they only read the VarCubo strings and report
' whether a quoted option name appears in them.
Imports System.Web.HttpServerUtility
Imports DevExpress.XtraCharts
Imports Nevron.Chart.Utilities
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports Nevron.Presentation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraGrid.Views.Base
Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports PELRAVEL_Base
Imports NorraNix

Partial Module Funciones

    '~~~~~~~~~~~~~~~~~
    'SELECCIONAR PROVINCIAS DEL USUARIO EN PUSH BUTTON
    '~~~~~~~~~~~~~~~~~
    Public Sub seleccionarProvinciasUsuario(ByRef Lst As ListBoxControl)

        ' The existing selection is cleared first, so only provinces returned by the query end up
        ' selected. Any exception from the clear is swallowed so that the lookup below still runs.
        Try
            Lst.UnselectAll()
        Catch ex As Exception

        End Try

        Dim Sql As String
        ' Only rows with Tipo 'PROVINCIAS' for the current user, product and database are read.
        ' Each VALOR is compared with the text of a list item.
        Sql = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
                " IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and " & _
                " PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and " & _
                " Product='" & Replace(UserInfo.Product, "'", "''") & "' and " & _
                " BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' and " & _
                " Tipo='PROVINCIAS'"

        Dim ds1 As New DataSet
        ' There is no Try around this call, so any exception from the query or the dataset reaches
        ' the caller.
        ds1 = WebDs.MyReader(Sql, True, "WEB_ACCESS_CODE", "Table", UserInfo.DataBase)

        ' Each list item is checked against each returned row, using trimmed text on both sides,
        ' so the work grows as items × rows. Exit For leaves only the inner loop, so the outer
        ' loop moves on to the next item. Example: for items "Madrid " and "Lugo" and one row
        ' "Madrid", only index 0 is selected.
        If ds1.Tables("Table").Rows.Count > 0 Then
            For iX As Integer = 0 To Lst.items.count - 1
                For iY As Integer = 0 To ds1.Tables("Table").Rows.Count - 1
                    If Lst.Items(iX).ToString.Trim = ds1.Tables("Table").Rows(iY).Item(0).ToString.Trim Then
                        Lst.SetSelected(iX, True)
                        Exit For
                    End If
                Next
            Next
        End If
        Exit Sub

    End Sub


    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
    Public Sub MostrarProgressBar(ByVal MyTittle As String _
                                 , ByVal MyText As String _
                                 , ByVal NAgrup As Integer _
                                 , ByVal frm As Form _
                                 , Optional ByVal NumeroImagen As Integer = 0 _
                                 , Optional ByVal AlFrente As Boolean = False)
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        Try
            ' This works on the default instance of frmProgressDialog. Repeated calls reconfigure
            ' and re-show the same form rather than opening new ones.
            With frmProgressDialog
                .GrpProgress.Left = 0
                .GrpProgress.Text = MyTittle
                .lblProgress.Text = MyText
                ' The label fills the dialog width minus the image and a 30-pixel margin. Example:
                ' a 400-wide dialog with a 48-wide image gives a label 322 pixels wide.
                .lblProgress.Width = .Width - .lblImage.Width - 30
                .lblProgress.Height = 20
                ' The bar's maximum is the number of groups the caller will process. With Step set
                ' to 1, each step advances the bar by one unit, so NAgrup steps fill it.
                .pbrControl.Properties.Maximum = NAgrup
                .pbrControl.RightToLeft = Windows.Forms.RightToLeft.No
                .pbrControl.Properties.Step = 1
                ' Manual start position is needed so the Left and Top set below are honoured when
                ' the form is shown.
                .StartPosition = FormStartPosition.Manual
                ' Places the dialog in the bottom-right corner of frm with a 10-pixel margin.
                ' Example: frm.Left 100, frm.Width 800 and dialog width 300 give Left = 590.
                .Left = frm.Left + frm.Width - frmProgressDialog.Width - 10
                .Top = frm.Top + frm.Height - frmProgressDialog.Height - 10
                .TopMost = AlFrente
                .Show()
                .Opacity = 1.0
                ' Lets the dialog paint before control returns to a caller that may then run long
                ' work on the UI thread.
                Application.DoEvents()
            End With
        Catch ex As Exception
            ' Errors are reported to the user and not rethrown, so the caller continues without a
            ' visible dialog.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Atención")
        End Try

    End Sub

    '~~~~~~~~~~~~~~~~~~~~~~~~
    'Obtener Marcas Bastidor
    '~~~~~~~~~~~~~~~~~~~~~~~~
    Public Function GetMarcasBastidor() As String

        ' Returns the user's chassis brands as a comma-separated list of quoted values, or an
        ' empty string when there are no rows.
        Dim Cadena As String = ""

        Try
            Dim Sql As String
            Sql = "SELECT marcas from administracionOnline.dbo.usrBastidores " & _
                  " WHERE iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
                  " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'" & _
                  " and  Product='" & Replace(UserInfo.Product, "'", "''") & "'" & _
                  " and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "'"

            Dim ds1 As New DataSet
            ds1 = WebDs.MyReader(Sql, True, "WEB_ACCESS_CODE", "Table", UserInfo.DataBase)

            If ds1.Tables("Table").Rows.Count > 0 Then
                For iY As Integer = 0 To ds1.Tables("Table").Rows.Count - 1
                    ' Each value is wrapped in single quotes and followed by a comma. Example:
                    ' rows SEAT and AUDI give 'SEAT','AUDI', and the trailing comma is removed
                    ' below.
                    Cadena = Cadena & "'" & ds1.Tables("Table").Rows(iY).Item(0).ToString & "',"
                Next
            End If

            ' The length check keeps Substring from running on an empty string when no rows were
            ' returned.
            If Cadena.Length > 0 Then
                Cadena = Cadena.Substring(0, Cadena.Length - 1)
            End If
        Catch ex As SqlClient.SqlException
            ' Only SqlException is caught here. In that case the user sees the message and the
            ' caller receives an empty string. Other exception types propagate.
            Cadena = ""
            MessageBox.Show("Error GetMarcasBastidor: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Cadena

    End Function

    ''' <summary>
    ''' Returns the earliest chassis start date as text in "01/MM/YYYY" form, or an empty string
    ''' when the user has no row.
    ''' </summary>
    Public Function GetDateBastidor() As String

        Dim Cadena As String = ""

        Try

            Dim Sql As String
            ' Ordering by year and then month with TOP 1 picks the earliest period. The month is
            ' left-padded with '0' to two digits in SQL, so month 3 comes back as "03".
            Sql = "SELECT top 1 AnoDesde,replicate('0',2-LEN(cast( MesDesde as varchar)))+CAST( MesDesde as varchar) AS MesDesde " & _
                  " from administracionOnline.dbo.usrBastidores " & _
                  " WHERE iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
                  " and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "'" & _
                  " and  Product='" & Replace(UserInfo.Product, "'", "''") & "'" & _
                  " and BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by 1,2"

            Dim ds1 As New DataSet
            ds1 = WebDs.MyReader(Sql, True, "WEB_ACCESS_CODE", "Table", UserInfo.DataBase)

            If ds1.Tables("Table").Rows.Count > 0 Then
                ' Column 1 holds the padded month and column 0 the year. Example: AnoDesde 2019
                ' and MesDesde 3 give "01/03/2019".
                Cadena = "01/" & ds1.Tables("Table").Rows(0).Item(1).ToString & "/" & ds1.Tables("Table").Rows(0).Item(0).ToString
            End If

        Catch ex As SqlClient.SqlException
            Cadena = ""
            MessageBox.Show("Error GetDateBastidor: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Cadena

    End Function

    ''' <summary>
    ''' Returns True only when the query produced rows and all of them were written. numRecords is
    ''' passed ByRef and receives the row count on the success and empty paths.
    ''' </summary>
    Public Function CrearFicheroFromSQL(ByVal sql As String _
                                        , ByVal FileName As String _
                                        , Optional ByVal idiomaIngles As Boolean = False _
                                        , Optional ByRef numRecords As Integer = 0 _
                                        , Optional ByVal dispersarGeoLoc As Boolean = False) As Boolean

        ' FreeFile supplies an unused file number. Because the file is opened for Output before
        ' the query runs, it is created or truncated even when no rows come back.
        Dim numFichero As Integer = FreeFile()

        Dim iX As Integer
        Dim Rcd As String = ""

        FileOpen(numFichero, FileName, OpenMode.Output, OpenAccess.Write)

        Dim ds As New DataSet
        ds = WebDs.MyReader(sql, True, "WEB_ACCESS_CODE", "table", UserInfo.DataBase)
        If ds.Tables("table").Rows.Count > 0 Then
            For iX = 0 To ds.Tables("table").Columns.Count - 1
                ' The header line holds each column name in double quotes, each followed by a tab,
                ' including after the last column.
                Rcd += """" & ds.Tables("table").Columns(iX).ColumnName & """" & vbTab
            Next
            ' In English mode the whole header is uppercased before the three Spanish names are
            ' replaced. As a result, every column name is written in upper case.
            If idiomaIngles Then
                Rcd = Replace(UCase(Rcd), "LONGITUD", "LONGITUDE")
                Rcd = Replace(UCase(Rcd), "LATITUD", "LATITUDE")
                Rcd = Replace(UCase(Rcd), "TERRITORIO", "TERRITORY")
            End If
            ' Each line is terminated by vbLf followed by vbCr.
            Print(numFichero, Rcd & vbLf & vbCr)
            Rcd = ""

            Try
                For iX = 0 To ds.Tables("table").Rows.Count - 1
                    For iY As Integer = 0 To ds.Tables("table").Columns.Count - 1
                        Dim tipo As String = ds.Tables("table").Columns(iY).DataType.ToString
                        ' String columns are written in double quotes. Other columns are written
                        ' unquoted through ToString, which uses the current culture's number and
                        ' date formats.
                        If tipo = "System.String" Then
                            Rcd += """" & ds.Tables("table").Rows(iX).Item(iY).ToString & """" & vbTab
                        Else

                            'Si se ha seleccionado dispersar entornos, tiene que dispersarlos aleatoriamente
                            If dispersarGeoLoc Then
                                Dim entorno As String = ds.Tables("table").Columns(iY).ColumnName
                                Select Case entorno
                                    Case "LATITUD", "LATITUDE"
                                        ' The offset is drawn uniformly from [-0.00903, +0.00903)
                                        ' degrees, because -1 + Rnd()*2 lies in [-1, 1). Example:
                                        ' Rnd() = 0.75 gives 0.5 × 0.00903 = 0.004515 added to the
                                        ' latitude.
                                        Dim kms100 As Double = 0.00903 'Variacion maxima en grados
                                        ' Randomize reseeds the generator from the system timer
                                        ' before each draw.
                                        Randomize()
                                        Dim toAddX As Double = ((-1 + Rnd() * 2)) * kms100
                                        Dim newLatitud As Double = Convert.ToDouble(ds.Tables("table").Rows(iX).Item(iY)) + toAddX
                                        Rcd += newLatitud.ToString & vbTab

                                    Case "LONGITUD", "LONGITUDE"
                                        ' The longitude offset uses a wider bound, ±0.01186
                                        ' degrees, and the same uniform draw as the latitude.
                                        Dim kms100 As Double = 0.01186 'Variacion maxima en grados
                                        Randomize()
                                        Dim toAddY As Double = ((-1 + Rnd() * 2)) * kms100
                                        Dim newLongitud As Double = Convert.ToDouble(ds.Tables("table").Rows(iX).Item(iY)) + toAddY
                                        Rcd += newLongitud.ToString & vbTab
                                End Select

                            Else
                                Rcd += ds.Tables("table").Rows(iX).Item(iY).ToString & vbTab
                            End If

                        End If
                    Next
                    ' Writes the completed row and resets the buffer for the next one.
                    Print(numFichero, Rcd & vbLf & vbCr)
                    Rcd = ""
                Next
            Catch ex As Exception
                ' On a failure part-way through, the lines already written stay in the file.
                ' numRecords is not updated on this path.
                MsgBox(ex.Message)
                FileClose(numFichero)
                CrearFicheroFromSQL = False
                Exit Function
            End Try

            FileClose(numFichero)
            numRecords = ds.Tables("table").Rows.Count
            CrearFicheroFromSQL = True
        Else
            ' With no rows, numRecords is 0 and the function returns False. The header is not
            ' written, so the file is left empty.
            numRecords = ds.Tables("table").Rows.Count
            FileClose(numFichero)
            CrearFicheroFromSQL = False
        End If
    End Function
    Public Function ExisteId(ByVal id As String, ByVal lista As List(Of String)) As Boolean
        ' Linear search with exact String equality. An empty list returns False.
        Dim existe As Boolean = False
        For iY As Integer = 0 To lista.Count - 1
            If id = lista(iY) Then
                existe = True
                Exit For
            End If
        Next
        Return existe
    End Function
    Public Function ExisteFiltro(ByVal nombre As String, ByVal lista As List(Of Filtros)) As Boolean
        ' Returns True on the first filter whose Nombre equals nombre exactly.
        Dim existe As Boolean = False
        For Each filtro As Filtros In lista
            If filtro.Nombre = nombre Then
                existe = True
                Exit For
            End If
        Next
        Return existe
    End Function
    Public Function ExisteValorFiltro(ByVal nombre As String, ByVal valor As String, ByVal lista As List(Of Filtros)) As Boolean
        ' Every filter with a matching Nombre is checked, not only the first one. The search stops
        ' at the first whose Valor.Contains(valor) is True, so the result follows what Contains
        ' means for Valor's type.
        Dim existe As Boolean = False
        For Each filtro As Filtros In lista
            If filtro.Nombre = nombre Then
                If filtro.Valor.Contains(valor) Then
                    existe = True
                    Exit For
                End If
            End If
        Next
        Return existe
    End Function

    Public Sub CargarBotones(ByRef PopUp As DevExpress.XtraBars.PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String)
        ' A new BarButtonItem is created on each call. Tag carries the identifier that callers can
        ' read back from the item; no click handler is attached here.
        Dim tBtnAplicar As New DevExpress.XtraBars.BarButtonItem
        tBtnAplicar.Tag = MyTag
        tBtnAplicar.Caption = MyCaption
        tBtnAplicar.Name = MyName
        PopUp.AddItem(tBtnAplicar)
    End Sub
    Public Function CargarSubMenu(ByRef PopUp As DevExpress.XtraBars.PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, ByVal MyName As String) As DevExpress.XtraBars.BarSubItem
        ' The sub-item is returned so the caller can add child items beneath it.
        Dim barItemHijo As New DevExpress.XtraBars.BarSubItem
        barItemHijo.Tag = MyTag
        barItemHijo.Caption = MyCaption
        barItemHijo.Name = MyName
        PopUp.AddItem(barItemHijo)
        Return barItemHijo
    End Function
    'Nombres de Opciones de Cubo Múltiple
    Public Function is_Cilindrada() As Boolean
        ' InStr returns the 1-based position, or 0 when the text is absent, and any non-zero value
        ' counts as True. The quotes in the search text stop partial matches: "'Precio'" is not
        ' found inside "'Precio descuento'".
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Cilindrada'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Cilindrada'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Cilindrada'") Then Activa = True
        Return Activa
    End Function
    Public Function is_CilindradaMed() As Boolean
        ' The Med variants look only in VarCuboM, while the others look in VarCuboV, VarCuboH and
        ' VarCuboF.
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Cilindrada'") Then Activa = True
        Return Activa
    End Function

    Public Function is_Potencia() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Potencia'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Potencia'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Potencia'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PotenciaMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Potencia'") Then Activa = True
        Return Activa
    End Function
    Public Function is_Peso() As Boolean
        Dim Activa As Boolean = False
        ' is_Peso looks for the 'Tara' option, while is_PesoMed looks for 'Peso'.
        If InStr(1, VarCubo.VarCuboV, "'Tara'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Tara'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Tara'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PesoMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Peso'") Then Activa = True
        Return Activa
    End Function
    Public Function is_BatallaMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Batalla'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PMAMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'PMA'") Then Activa = True
        Return Activa
    End Function
    Public Function is_Precio() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Precio'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Precio'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Precio'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PrecioMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Precio'") Then Activa = True
        Return Activa
    End Function
    Public Function is_ValorEurosMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Valor €'") Then Activa = True
        Return Activa
    End Function
    Public Function is_Promocion() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Promoción'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Promoción'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Promoción'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PrecioDesc() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Precio descuento'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Precio descuento'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Precio descuento'") Then Activa = True
        Return Activa
    End Function
    Public Function is_InvPromocMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Inv. Promocional'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PromocionMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Promoción'") Then Activa = True
        Return Activa
    End Function
    Public Function is_Emisiones() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Emisiones'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Emisiones'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Emisiones'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PrecioAjustado() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Pr.VO.Ajdo.'") Then Activa = True
        Return Activa
    End Function
    Public Function is_ValorAjustado() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Valor € Ajdo.'") Then Activa = True
        Return Activa
    End Function
    Public Function is_PrecioVODeclarado() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Pr.VO.Dcldo.'") Then Activa = True
        Return Activa
    End Function
    Public Function is_ValorDeclarado() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Valor € Dcldo.'") Then Activa = True
        Return Activa
    End Function
    Public Function is_Km() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Km.'") Then Activa = True
        Return Activa
    End Function
    Public Function is_EmisionesMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Co2'") Then Activa = True
        Return Activa
    End Function
    Public Function is_EficienciaMed() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboM, "'Cl.IDAE'") Then Activa = True
        Return Activa
    End Function
    Public Function is_AgrupadoCanales() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Canales'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Canales'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Canales'") Then Activa = True
        Return Activa
    End Function
    Public Function is_AgrupadoSubCanales() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'") Then Activa = True
        Return Activa
    End Function
    Public Function is_AgrupadoBodyType() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Body Type'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Body Type'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Body Type'") Then Activa = True
        Return Activa
    End Function
    Public Function is_Bastidor() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Bastidor'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Bastidor'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Bastidor'") Then Activa = True
        Return Activa
    End Function
    Public Function is_GastoMedioMed() As Boolean
        Dim Activa As Boolean = False
        ' Unlike the other checks, this text has no surrounding quotes, so it also matches any
        ' longer name that contains "Gasto medio".
        If InStr(1, VarCubo.VarCuboM, "Gasto medio") Then Activa = True
        Return Activa
    End Function
    Public Function is_Fuel() As Boolean
        Dim Activa As Boolean = False
        If InStr(1, VarCubo.VarCuboV, "'Fuel'") Then Activa = True
        If InStr(1, VarCubo.VarCuboH, "'Fuel'") Then Activa = True
        If InStr(1, VarCubo.VarCuboF, "'Fuel'") Then Activa = True
        Return Activa
    End Function
    Public Function is_ConsumoMed() As Boolean
        Dim Activa As Boolean = False
        ' Matching is on the exact spelling shown, quotes included, so the option name in VarCuboM
        ' must be written exactly this way.
        If InStr(1, VarCubo.VarCuboM, "'Consumo'") Then Activa = True
        Return Activa
    End Function

End Module
