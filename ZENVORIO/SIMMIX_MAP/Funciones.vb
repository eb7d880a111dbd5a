Imports ZENVORIO.Declaraciones
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.Utils
Imports System.Math
Imports System.IO
Imports DevExpress.XtraBars
Namespace SIMMIX_MAP
Module Funciones

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a T-SQL string literal; for example
    ''' it's becomes it''s. Every query in this module that splices user or session data into SQL
    ''' passes that data through here.
    ''' </summary>
    Private Function EscaparSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Runs a statement through a server-side job queue instead of executing it directly, then
    ''' polls until the job reports completion. When tableName is given, the job's output is read
    ''' from a temporary table named after a fresh GUID and returned, and timing figures are copied
    ''' into estadisticas. Without a tableName, or on any exception, the result is Nothing.
    ''' </summary>
    Public Function LanzarSQLAsinc(ByVal sql As String, Optional ByVal tableName As String = "", Optional ByVal esperaSeg As Integer = 5) As DataSet
        Try
            ' The GUID ties together the queue row, the stored procedure call, the status polling
            ' and the temporary result table, so the same value must be used in all four places.
            Dim guiIdentifier As String = Guid.NewGuid.ToString()
            ' Queues the job with ESTADO 1. The caller's SQL is prefixed with a USE of the user's
            ' database and has its quotes doubled, because the whole text becomes one string
            ' literal inside the INSERT.
            PELRAVEL_Base.WebDs.MyReader("insert into administracionOnline.dbo.procesos (GUID,ESTADO,SQL) values ('" + guiIdentifier + "',1,'use [" + EscaparSql(UserInfo.DataBase) + "]; " + Replace(sql, "'", "''") + "')", False, "<access-password>", "", UserInfo.DataBase)
            Try
                ' Exceptions from starting the job are swallowed, so the method still goes on to
                ' poll the status row. The table name is passed so the procedure knows where to
                ' put the results.
                PELRAVEL_Base.WebDs.MyReader("EXEC administracionOnline.dbo.ExecuteSQL '" + guiIdentifier + "','" + EscaparSql(tableName) + "'", False, "<access-password>", "", UserInfo.DataBase)
            Catch ex2 As Exception

            End Try
            ' A pause before the first status check.
            Espera(1)
            ' The sql parameter is reused for the poll query. The caller's statement is no longer
            ' needed once it is queued.
            sql = "select ESTADO from administracionOnline.dbo.PROCESOS WHERE GUID='" + guiIdentifier + "'"
            Dim finalizado As Boolean = False
            ' Loops until the status row reads 0 or no longer exists. Any other value waits
            ' esperaSeg and asks again, so a job that stays in a nonzero state keeps this call
            ' waiting.
            While (Not finalizado)
                Dim ds As New DataSet
                ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "<access-password>", "PROCESO", UserInfo.DataBase)
                If ds.Tables("PROCESO").Rows.Count > 0 Then
                    If ds.Tables("PROCESO").Rows(0).Item("ESTADO") = 0 Then
                        finalizado = True
                    Else
                        Espera(esperaSeg)
                    End If
                Else
                    ' A missing status row is also taken as completion.
                    finalizado = True
                End If
            End While
            ' Without a table name the job's output is never collected, and the caller gets
            ' Nothing even when the job succeeded.
            If tableName <> "" Then
                ' One batch both reads the GUID-named temporary table and drops it, so the results
                ' can be fetched only once. The reader is expected to return a table named
                ' Estadisticas alongside tableName.
                Dim resultado As DataSet = PELRAVEL_Base.WebDs.MyReaderEstatistics("SELECT * from temporal.dbo.[" + guiIdentifier + "]; DROP TABLE temporal.dbo.[" + guiIdentifier + "]", True, "<access-password>", tableName, UserInfo.DataBase)
                ' The four statistics are read by position from the first row of Estadisticas:
                ' execution time, connection time, network server time and bytes received. CDbl
                ' throws if one of them is DBNull, and the outer Catch turns that into Nothing.
                estadisticas.ExecutionTime = CDbl(resultado.Tables("Estadisticas").Rows(0).Item(0))
                estadisticas.ConnectionTime = CDbl(resultado.Tables("Estadisticas").Rows(0).Item(1))
                estadisticas.NetworkServerTime = CDbl(resultado.Tables("Estadisticas").Rows(0).Item(2))
                estadisticas.BytesReceived = CDbl(resultado.Tables("Estadisticas").Rows(0).Item(3))
                Return resultado
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any exception along the way, including a failed status query, ends here. Callers
            ' therefore cannot tell a failed job from one run without a table name.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Decodes raw image bytes. Null input gives Nothing, and bytes the Bitmap constructor rejects
    ''' with a SystemException also give Nothing instead of an exception.
    ''' </summary>
    Public Function Bytes2Image(ByVal bytes As Byte()) As Image
        If (bytes Is Nothing) Then
            Return Nothing
        End If

        ' The stream is left open because a Bitmap built from a stream keeps reading from that
        ' stream for its lifetime.
        Dim ms As MemoryStream = New MemoryStream(bytes)

        Dim bm As Bitmap = Nothing
        Try
            bm = New Bitmap(ms)

        Catch s As SystemException

        End Try
        Return bm
    End Function


    ''' <summary>
    ''' Decodes image bytes and returns a copy scaled to 99 by 90 pixels, whatever the source aspect
    ''' ratio. Null input or an undecodable image gives Nothing.
    ''' </summary>
    Public Function Bytes2Logo(ByVal bytes As Byte()) As Image
        If (bytes Is Nothing) Then
            Return Nothing
        End If

        Dim ms As MemoryStream = New MemoryStream(bytes)

        Dim bm As Bitmap = Nothing
        Dim bmnew As Bitmap = Nothing

        Try
            Dim mySize = New Size(99, 90)
            bm = New Bitmap(ms)
            ' New Bitmap(bm, size) draws a separate bitmap. That lets the decoded source be
            ' disposed in Finally while the scaled copy is returned.
            bmnew = New Bitmap(bm, mySize)
        Catch s As SystemException

        Finally
            If bm IsNot Nothing Then
                bm.Dispose()
            End If
        End Try

        Return bmnew
    End Function

    ''' <summary>
    ''' Arc cosine in radians, built from arc tangents: Atan(-X/Sqrt(1-X²)) + π/2. For X = 0.5 this
    ''' is Atan(-0.577) + π/2 = -π/6 + π/2 = π/3, and X = 0 gives π/2. For X = -1 the division gives
    ''' +Infinity, whose Atan is π/2, so the result is π. Inputs outside -1..1 make Sqrt return NaN.
    ''' </summary>
    Function Arccos(ByVal X As Double) As Double
        ' X = 1 is answered directly with 0, so the formula never divides by Sqrt(0) for that
        ' input.
        If X = 1 Then
            Arccos = 0
        Else
            Arccos = Atan(-X / Sqrt(-X * X + 1)) + 2 * Atan(1)
        End If
    End Function

    ''' <summary>
    ''' Loads the logo linked to the current user. usrfotosOnline rows matching the user's id,
    ''' password, product and database are joined to marcasFotosOnline on marca and product, and the
    ''' IMAGE column is decoded. Returns Nothing when there is no row, the column is null or the
    ''' bytes don't decode.
    ''' </summary>
    Public Function CargarLogo() As Image
        Dim MyStr As String
        Dim logo As Image = Nothing
        MyStr = "select administracionOnline.dbo.marcasFotosOnline.* from administracionOnline.dbo.marcasFotosOnline,administracionOnline.dbo.usrfotosOnline where idUser='" + EscaparSql(UserInfo.IdUser) + "' and Passuser='" + EscaparSql(UserInfo.PassUser) + "' and usrfotosOnline.Product='" + EscaparSql(UserInfo.Product) + "' and bbDd='" + EscaparSql(UserInfo.DataBase) + "' and marcasFotosOnline.marca=usrfotosOnline.marca and marcasfotosOnline.product=usrfotosOnline.product"
        Dim MyDs As New DataSet
        MyDs = PELRAVEL_Base.WebDs.MyReader(MyStr, True, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
        ' When the join yields several rows only the first is used. The query has no ORDER BY, so
        ' which row comes first is up to the server.
        If MyDs.Tables("Table").Rows.Count > 0 Then
            ' The DBNull check is needed because Bytes2Image only guards against Nothing. Passing
            ' DBNull.Value where a Byte() is expected would throw.
            If MyDs.Tables("Table").Rows(0).Item("IMAGE") IsNot DBNull.Value Then
                Dim myLogo As Image = Bytes2Image(MyDs.Tables("Table").Rows(0).Item("IMAGE"))
                If myLogo IsNot Nothing Then
                    logo = myLogo
                End If
            End If
        End If
        Return logo
    End Function

    ''' <summary>
    ''' Reads the newest fecha in matrix_sm and stores it in Declaraciones.FechaFinAñoMovil as the
    ''' year followed by a two-digit month, a six-character yyyyMM string. A March date, for
    ''' example, gives the year then 03. With an empty table the stored value is left unchanged.
    ''' </summary>
    Public Sub cargarFechaFinAñoMovil()
        Dim myFechaFinAñoMovil As DataSet
        ' The replicate expression left-pads the month to two characters. Month 3 has length 1, so
        ' one '0' is prefixed; month 11 has length 2 and gets none.
        Dim sql As String = "Select top 1 year(fecha),replicate('0',2-LEN(cast( month(fecha) as varchar)))+CAST( month(fecha) as varchar) from matrix_sm order by fecha desc"
        myFechaFinAñoMovil = New DataSet
        myFechaFinAñoMovil = PELRAVEL_Base.WebDs.MyReader(sql, True, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
        ' TOP 1 with ORDER BY fecha DESC returns at most one row, the latest.
        If myFechaFinAñoMovil.Tables("Table").Rows.Count > 0 Then
            Declaraciones.FechaFinAñoMovil = myFechaFinAñoMovil.Tables("Table").Rows(0).Item(0).ToString + myFechaFinAñoMovil.Tables("Table").Rows(0).Item(1).ToString
        End If
    End Sub

    ''' <summary>
    ''' True only when Fecha is a date falling on Saturday or Sunday. Weekday with vbSunday as the
    ''' first day numbers Sunday 1 and Saturday 7, matching vbSunday and vbSaturday. Non-dates and
    ''' weekdays fall through to the Boolean default, False.
    ''' </summary>
    Public Function es_Fin_de_Semana(ByVal Fecha) As Boolean
        If IsDate(Fecha) Then
            If DateAndTime.Weekday(Fecha, vbSunday) = vbSunday Or DateAndTime.Weekday(Fecha, vbSunday) = vbSaturday Then
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the last day of Fecha's month, formatted yyyyMMdd. It adds a month, snaps to day 1
    ''' of that month, then steps back one day. This gives the 30th, 31st, 28th or 29th as
    ''' appropriate, including February in leap years.
    ''' </summary>
    Public Function FechaFinMes(ByVal Fecha As Date) As String
        Dim myFecha As Date = Fecha
        ' DateAdd clamps the day to the target month's length, so the 31st followed by a 30-day
        ' month becomes the 30th. Only the month and year of the result are used next, so the
        ' clamping does no harm.
        myFecha = DateAdd("m", 1, Fecha)
        myFecha = DateSerial(Year(myFecha), Month(myFecha), 1)
        myFecha = DateAdd("d", -1, myFecha)

        Return Format(myFecha, "yyyyMMdd")

    End Function

    ''' <summary>
    ''' Maps 1 to 12 onto Spanish month names. Any other number returns an empty string.
    ''' </summary>
    Public Function GetMesName(ByVal numMes As Integer) As String
        GetMesName = ""
        Select Case numMes
            Case 1
                GetMesName = "Enero"
            Case 2
                GetMesName = "Febrero"
            Case 3
                GetMesName = "Marzo"
            Case 4
                GetMesName = "Abril"
            Case 5
                GetMesName = "Mayo"
            Case 6
                GetMesName = "Junio"
            Case 7
                GetMesName = "Julio"
            Case 8
                GetMesName = "Agosto"
            Case 9
                GetMesName = "Septiembre"
            Case 10
                GetMesName = "Octubre"
            Case 11
                GetMesName = "Noviembre"
            Case 12
                GetMesName = "Diciembre"
        End Select
    End Function

    ''' <summary>
    ''' The inverse of GetMesName, turning a month name into 1 to 12. Any string not matching one of
    ''' the twelve names exactly returns 0.
    ''' </summary>
    Public Function GetNumeroDesdeMes(ByVal Mes As String) As Integer
        GetNumeroDesdeMes = 0
        Select Case Mes
            Case "Enero"
                GetNumeroDesdeMes = 1
            Case "Febrero"
                GetNumeroDesdeMes = 2
            Case "Marzo"
                GetNumeroDesdeMes = 3
            Case "Abril"
                GetNumeroDesdeMes = 4
            Case "Mayo"
                GetNumeroDesdeMes = 5
            Case "Junio"
                GetNumeroDesdeMes = 6
            Case "Julio"
                GetNumeroDesdeMes = 7
            Case "Agosto"
                GetNumeroDesdeMes = 8
            Case "Septiembre"
                GetNumeroDesdeMes = 9
            Case "Octubre"
                GetNumeroDesdeMes = 10
            Case "Noviembre"
                GetNumeroDesdeMes = 11
            Case "Diciembre"
                GetNumeroDesdeMes = 12
        End Select
    End Function

    ''' <summary>
    ''' Applies the shared fonts to a form's controls. Controls of the NListBox type get
    ''' fontCalibri9 and ColumnOnLeft = False; Labels get fontCalibri9bold. The nested loops reach
    ''' five levels of Controls collections, with children handled before their parents. Anything
    ''' nested deeper is left alone.
    ''' </summary>
    Public Sub SetTipoLetraToForm(ByRef frm As System.Windows.Forms.Form)
        For Each ControlHijo In frm.Controls
            For Each ControlHijo1 In ControlHijo.Controls
                For Each ControlHijo2 In ControlHijo1.Controls
                    For Each ControlHijo3 In ControlHijo2.Controls
                        For Each ControlHijo4 In ControlHijo3.Controls
                            ' Matching uses the exact full type name, so subclasses of these
                            ' controls are not restyled. Setting Font and ColumnOnLeft relies on
                            ' late binding, because the loop variables are untyped.
                            If ControlHijo4.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                                ControlHijo4.Font = fontCalibri9
                                ControlHijo4.ColumnOnLeft = False
                            End If
                            If ControlHijo4.GetType.ToString = "System.Windows.Forms.Label" Then
                                ControlHijo4.Font = fontCalibri9bold
                            End If
                        Next
                        If ControlHijo3.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                            ControlHijo3.Font = fontCalibri9
                            ControlHijo3.ColumnOnLeft = False
                        End If
                        If ControlHijo3.GetType.ToString = "System.Windows.Forms.Label" Then
                            ControlHijo3.Font = fontCalibri9bold
                        End If
                    Next
                    If ControlHijo2.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                        ControlHijo2.Font = fontCalibri9
                        ControlHijo2.ColumnOnLeft = False
                    End If
                    If ControlHijo2.GetType.ToString = "System.Windows.Forms.Label" Then
                        ControlHijo2.Font = fontCalibri9bold
                    End If
                Next
                If ControlHijo1.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                    ControlHijo1.Font = fontCalibri9
                    ControlHijo1.ColumnOnLeft = False
                End If
                If ControlHijo1.GetType.ToString = "System.Windows.Forms.Label" Then
                    ControlHijo1.Font = fontCalibri9bold
                End If
            Next
            If ControlHijo.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                ControlHijo.Font = fontCalibri9
                ControlHijo.ColumnOnLeft = False
            End If
            If ControlHijo.GetType.ToString = "System.Windows.Forms.Label" Then
                ControlHijo.Font = fontCalibri9bold
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears the list's selection, then selects every item whose text equals a VALOR stored for
    ''' the current user under Tipo 'TIPO MATRICULA'. The control is handled as Object, so any
    ''' control exposing UnselectAll, Items and SetSelected works through late binding.
    ''' </summary>
    Public Sub seleccionarTipoMatriculaUsuario(ByRef Lst As Control)
        Dim objLst As Object = Lst
        Try
            ' If the control has no UnselectAll, or the call fails, the error is ignored and
            ' selection continues.
            objLst.UnselectAll()
        Catch ex As Exception

        End Try
        Dim seleccion As String
        Dim myDs As DataSet
        seleccion = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
                            " IdUser='" & EscaparSql(UserInfo.IdUser) & "' and " & _
                            " PassUser='" & EscaparSql(UserInfo.PassUser) & "' and " & _
                            " Product='" & EscaparSql(UserInfo.Product) & "' and " & _
                            " BbDd='" & EscaparSql(UserInfo.DataBase) & "' and " & _
                            " Tipo='TIPO MATRICULA'"
        myDs = New DataSet
        myDs = PELRAVEL_Base.WebDs.MyReader(seleccion, True, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
        If myDs.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To myDs.Tables("Table").Rows.Count - 1
                ' There is no Exit For here, so every item whose text matches the stored value is
                ' selected, duplicates included.
                For j = 0 To objLst.Items.Count - 1
                    If objLst.Items(j).ToString = myDs.Tables("Table").Rows(i).Item(0).ToString Then
                        objLst.SetSelected(j, True)
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same flow as seleccionarTipoMatriculaUsuario, but for Tipo 'CANALES' on a DevExpress
    ''' ListBoxControl.
    ''' </summary>
    Public Sub seleccionarCanalesUsuario(ByRef Lst As DevExpress.XtraEditors.ListBoxControl)
        Dim objLst As Object = Lst
        Try
            Lst.UnSelectAll()
        Catch ex As Exception

        End Try
        Dim seleccion As String
        Dim myDs As DataSet
        seleccion = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
                            " IdUser='" & EscaparSql(UserInfo.IdUser) & "' and " & _
                            " PassUser='" & EscaparSql(UserInfo.PassUser) & "' and " & _
                            " Product='" & EscaparSql(UserInfo.Product) & "' and " & _
                            " BbDd='" & EscaparSql(UserInfo.DataBase) & "' and " & _
                            " Tipo='CANALES'"
        myDs = New DataSet
        myDs = PELRAVEL_Base.WebDs.MyReader(seleccion, True, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
        If myDs.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To myDs.Tables("Table").Rows.Count - 1
                For j = 0 To objLst.Items.Count - 1
                    If objLst.Items(j).ToString = myDs.Tables("Table").Rows(i).Item(0).ToString Then
                        objLst.SetSelected(j, True)
                        ' Stops at the first matching item for each stored value. If the list
                        ' holds duplicates, only the first copy is selected.
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selects the user's stored provinces (Tipo 'PROVINCIAS'). Unlike the two methods above, the
    ''' outer loop runs over list items, and both sides are trimmed before comparing, so padded
    ''' stored values still match.
    ''' </summary>
    Public Sub seleccionarProvinciasUsuario(ByRef Lst As DevExpress.XtraEditors.ListBoxControl)
        Try
            Lst.UnSelectAll()
        Catch ex As Exception

        End Try
        Dim seleccion As String
        Dim myDs As DataSet
        seleccion = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE " & _
                            " IdUser='" & EscaparSql(UserInfo.IdUser) & "' and " & _
                            " PassUser='" & EscaparSql(UserInfo.PassUser) & "' and " & _
                            " Product='" & EscaparSql(UserInfo.Product) & "' and " & _
                            " BbDd='" & EscaparSql(UserInfo.DataBase) & "' and " & _
                            " Tipo='PROVINCIAS'"
        myDs = New DataSet
        myDs = PELRAVEL_Base.WebDs.MyReader(seleccion, True, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
        If myDs.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To Lst.Items.Count - 1
                For j As Integer = 0 To myDs.Tables("Table").Rows.Count - 1
                    If Lst.Items(i).ToString.Trim = myDs.Tables("Table").Rows(j).Item(0).ToString.Trim Then
                        Lst.SetSelected(i, True)
                        ' Once an item is matched, there is no need to check further stored values
                        ' for it.
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies one network's rows in region, idr_idp, zona, concesion and red between the plain
    ''' tables and their _master counterparts. Sending (enviar) copies plain to _master; receiving
    ''' (recibir) copies _master to plain. For each table the destination rows are deleted first and
    ''' then re-inserted from the source, in the same table order both times.
    ''' </summary>
    Public Sub CargarRed(ByVal tipo As NorraNix.TipoSubidaBajada, ByVal Red As String, ByVal IdUnico As String)
        Dim sql As String
        Dim EmpresaMaster As String = "PELRAVEL"
        Dim masterLocal As String = ""
        Dim masterRemoto As String = ""
        ' The suffixes pick the source and destination: masterLocal names the table read from,
        ' masterRemoto the table written to. A tipo outside these two cases leaves both empty, so
        ' source and destination would be the same plain tables.
        Select Case tipo
            Case NorraNix.TipoSubidaBajada.enviar
                masterLocal = ""
                masterRemoto = "_master"
            Case NorraNix.TipoSubidaBajada.recibir
                masterLocal = "_master"
                masterRemoto = ""
        End Select
        Try
            'EMPRESA MASTER
            sql = "Select * from region" & masterLocal & " where EMPRESA='" & EscaparSql(Red) & "'"
            Dim rg As New DataSet
            rg = PELRAVEL_Base.WebDs.MyReader(sql, True, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
            If rg.Tables("Table").Rows.Count > 0 Then
                ' EMPRESA is read back rather than reusing Red, so the later filters use the value
                ' exactly as stored. That can differ from Red in trailing spaces, or in case under
                ' a case-insensitive collation.
                EmpresaMaster = rg.Tables("Table").Rows(0).Item("EMPRESA")
            End If
            'borramos la tabla red existente (maestra-usuario)
            sql = "delete from region" & masterRemoto & " where "
            ' On receive the destination is the plain table, so only rows with this IDUNICO are
            ' cleared. On send, the _master rows of the company are cleared.
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "IDUNICO='" & EscaparSql(IdUnico) & "'"
            Else
                sql = sql & "EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
            'borramos las tabla red existente (maestra-usuario)
            sql = "delete from idr_idp" & masterRemoto & " where "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "IDUNICO='" & EscaparSql(IdUnico) & "'"
            Else
                sql = sql & "EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
            'borramos la tabla red existente (maestra-usuario)
            sql = "delete from zona" & masterRemoto & " where "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "IDUNICO='" & EscaparSql(IdUnico) & "'"
            Else
                sql = sql & "EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
            'borramos la tabla red existente (maestra-usuario)
            sql = "delete from concesion" & masterRemoto & " where "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "IDUNICO='" & EscaparSql(IdUnico) & "'"
            Else
                sql = sql & "EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
            'borramos la tabla red existente (maestra-usuario)
            sql = "delete from red" & masterRemoto & " where "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "IDUNICO='" & EscaparSql(IdUnico) & "'"
            Else
                sql = sql & "EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)

            'Vcreamos la tabla region (maestra-usuario)

            sql = "insert into region" & masterRemoto & " select "
            ' The column layouts differ between the two kinds of table. On receive, IdUnico is
            ' prepended as the first inserted value. On send, nothing is prepended and the source
            ' is instead restricted to this IdUnico. In both cases Red is written as the company
            ' value.
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "'" & EscaparSql(IdUnico) & "',"
            End If
            sql = sql & "'" & EscaparSql(Red) & "',[IDREGION],[NOMBRE]" & _
                          " from region" & masterLocal & " where EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            ' Without this filter, a send would copy the company's plain rows for every IDUNICO
            ' into _master.
            If tipo = NorraNix.TipoSubidaBajada.enviar Then
                sql = sql & " AND IDUNICO='" & EscaparSql(IdUnico) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
            'Vcreamos la tabla provincia

            sql = "insert into idr_idp" & masterRemoto & " select "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "'" & EscaparSql(IdUnico) & "',"
            End If
            sql = sql & "'" & EscaparSql(Red) & "',[IDREGION],[IDPROV]" & _
                          " from idr_idp" & masterLocal & " where EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            If tipo = NorraNix.TipoSubidaBajada.enviar Then
                sql = sql & " AND IDUNICO='" & EscaparSql(IdUnico) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)


            'Vcreamos la tabla zona

            sql = "insert into zona" & masterRemoto & " select "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "'" & EscaparSql(IdUnico) & "',"
            End If
            sql = sql & "'" & EscaparSql(Red) & "',[IDZONA],[NOMBRE]" & _
                          " from zona" & masterLocal & " where EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            If tipo = NorraNix.TipoSubidaBajada.enviar Then
                sql = sql & " AND IDUNICO='" & EscaparSql(IdUnico) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)

            'Vcreamos la tabla concesion (maestra-usuario)

            sql = "insert into concesion" & masterRemoto & " select "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "'" & EscaparSql(IdUnico) & "',"
            End If
            ' The INSERT names no target columns, so this select list must match the destination
            ' table's column order exactly.
            sql = sql & "'" & EscaparSql(Red) & "',[IDZONA],[IDCONCESION],[NOMBRE],[DIRECCION],[MUNICIPIO],[CP]," & _
                    "[PROVINCIA],[TLFNO],[FAX],[EMAIL],[CONTACTO],[LONGITUD],[LATITUD] " & _
                    " from concesion" & masterLocal & " where EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            If tipo = NorraNix.TipoSubidaBajada.enviar Then
                sql = sql & " AND IDUNICO='" & EscaparSql(IdUnico) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)

            'Vcreamos la tabla red (maestra-usuario)

            sql = "insert into red" & masterRemoto & " select "
            If tipo = NorraNix.TipoSubidaBajada.recibir Then
                sql = sql & "'" & EscaparSql(IdUnico) & "',"
            End If
            sql = sql & "'" & EscaparSql(Red) & "',[IDZONA],[IDCONCESION],[IDPROV],[NMUNI],[CPOST] " & _
                     " from red" & masterLocal & " where EMPRESA='" & EscaparSql(EmpresaMaster) & "'"
            If tipo = NorraNix.TipoSubidaBajada.enviar Then
                sql = sql & " AND IDUNICO='" & EscaparSql(IdUnico) & "'"
            End If
            PELRAVEL_Base.WebDs.MyReader(sql, False, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
        Catch myEx As SqlClient.SqlException
            MessageBox.Show("Error cargando red maestra al usuario: " + myEx.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Exports a query result to a tab-separated text file. The file starts with a header of quoted
    ''' column names, then holds one line per row, with string columns quoted and others written via
    ''' ToString. Returns True when at least one row was written, and False for an empty result or
    ''' an error while writing rows.
    ''' </summary>
    Public Function CrearFicheroFromSQL(ByVal sql As String, ByVal FileName As String, Optional ByVal idiomaIngles As Boolean = False, Optional ByVal numRecords As Integer = 0) As Boolean
        Dim FICHERO As Object
        ' FreeFile hands out an unused file number. FileOpen in Output mode creates or truncates
        ' the file before the query runs, so an empty result still leaves an empty file behind.
        FICHERO = FreeFile()
        Dim MyString As String = ""
        FileOpen(FICHERO, FileName, OpenMode.Output, OpenAccess.Write)
        Dim MyDs As New DataSet
        MyDs = PELRAVEL_Base.WebDs.MyReader(sql, True, "<access-password>", "table", Declaraciones.UserInfo.DataBase)
        Dim i As Integer
        ' With zero rows the file is closed without even a header line.
        If MyDs.Tables("table").Rows.Count > 0 Then
            For i = 0 To MyDs.Tables("table").Columns.Count - 1
                MyString = MyString & """" & MyDs.Tables("table").Columns(i).ColumnName & """" & vbTab
            Next
            ' The whole header is upper-cased before the replacements, so the English option also
            ' changes the case of every column name; for example, longitud becomes LONGITUDE.
            If idiomaIngles Then
                MyString = Replace(UCase(MyString), "LONGITUD", "LONGITUDE")
                MyString = Replace(UCase(MyString), "LATITUD", "LATITUDE")
                MyString = Replace(UCase(MyString), "TERRITORIO", "TERRITORY")
            End If
            ' Print adds no newline of its own. Each line therefore ends with a trailing tab
            ' followed by LF then CR.
            Print(FICHERO, MyString & vbLf & vbCr)
            MyString = ""
            Try
                For i = 0 To MyDs.Tables("table").Rows.Count - 1
                    For j As Integer = 0 To MyDs.Tables("table").Columns.Count - 1
                        ' Quoting depends on the column's .NET type. A row with String abc and
                        ' Int32 5 is written as "abc", tab, 5, tab. Quotes inside a string value
                        ' are written unchanged.
                        Select Case MyDs.Tables("table").Columns(j).DataType.ToString
                            Case "System.String"
                                MyString = MyString & """" & MyDs.Tables("table").Rows(i).Item(j).ToString & """" & vbTab
                            Case Else
                                MyString = MyString & MyDs.Tables("table").Rows(i).Item(j).ToString & vbTab
                        End Select
                    Next
                    Print(FICHERO, MyString & vbLf & vbCr)
                    MyString = ""
                Next
            Catch EX As Exception
                MsgBox(EX.Message)
                FileClose(FICHERO)
                Return False
            End Try
            FileClose(FICHERO)
            numRecords = MyDs.Tables("table").Rows.Count
            Return True
        Else
            FileClose(FICHERO)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Configures a DevExpress grid and its main view as a read-only grid. It gets even-row
    ''' shading, cell merging, a right-aligned caption, and grouping allowed but no group panel. The
    ''' view is attached both as MainView and in ViewCollection, and its GridControl points back at
    ''' the grid.
    ''' </summary>
    Public Sub MyGridConstructor(ByVal DevGrid As DevExpress.XtraGrid.GridControl, _
                                 ByVal DevGridView As DevExpress.XtraGrid.Views.Grid.GridView, _
                                 ByVal W As Integer, ByVal H As Integer, ByVal LocationX As Integer, _
                                 ByVal LocationY As Integer, ByVal Name As String)
        DevGrid.Location = New System.Drawing.Point(LocationX, LocationY)
        DevGrid.Size = New System.Drawing.Size(W, H)
        ' Dock Fill makes the grid take its container's client area. The Location and Size set
        ' just above therefore only matter until the grid is parented.
        DevGrid.Dock = System.Windows.Forms.DockStyle.Fill
        With DevGrid
            .LookAndFeel.SkinName = "Blue"
            .MainView = DevGridView
            .Name = Name
            .ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {DevGridView})
        End With
        With DevGridView
            .GridControl = DevGrid
            ' Every view configured here gets the same name, whatever Name the grid receives.
            .Name = "GridView1"
            With .OptionsView
                .EnableAppearanceEvenRow = True
                .EnableAppearanceOddRow = False
                .ShowFooter = False
                .ShowIndicator = True
                .ShowVerticalLines = True
                .ShowGroupPanel = False
                ' Cell merging joins vertically adjacent cells with equal values in a column.
                .AllowCellMerge = True
                .ShowViewCaption = True
            End With
            With .Appearance.ViewCaption
                .Options.UseTextOptions = True
                .TextOptions.HAlignment = HorzAlignment.Far
            End With
            With .OptionsBehavior
                ' Adding, deleting and editing are all disabled, so the grid is display-only.
                .AllowAddRows = DevExpress.Utils.DefaultBoolean.False
                .AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
                .Editable = False
            End With
            With .OptionsCustomization
                .AllowGroup = True
            End With
        End With

    End Sub

    ''' <summary>
    ''' Shows the shared progress dialog near the bottom-right corner of frm. The bar's maximum is
    ''' NAgrup with a step of 1, so a caller can advance it once per group. AlFrente keeps the
    ''' dialog above other windows.
    ''' </summary>
    Public Sub MostrarProgressBar(ByVal MyTittle As String, _
                         ByVal MyText As String, _
                         ByVal NAgrup As Integer, _
                         ByVal frm As System.Windows.Forms.Form, _
                         Optional ByVal NumeroImagen As Integer = 0, _
                         Optional ByVal AlFrente As Boolean = False)

        Try
            ' frmProgressDialog is used through its default form instance. Every caller shares the
            ' same dialog, and calling again repositions and resets the existing one.
            With frmProgressDialog
                .GrpProgress.Left = 0
                .GrpProgress.Text = MyTittle
                .lblProgress.Text = MyText
                ' The label width is the dialog width minus the image width and a 30-pixel margin.
                .lblProgress.Width = .Width - .lblImage.Width - 30
                .lblProgress.Height = 20
                .pbrControl.Properties.Maximum = NAgrup
                .pbrControl.RightToLeft = Windows.Forms.RightToLeft.No
                .pbrControl.Properties.Step = 1
                ' A Manual start position is needed so that the Left and Top set below are
                ' honoured when the dialog is shown.
                .StartPosition = Windows.Forms.FormStartPosition.Manual
                ' Places the dialog 10 pixels inside frm's right and bottom edges. With frm.Left
                ' 100, frm.Width 800 and a dialog 300 wide, Left = 100 + 800 - 300 - 10 = 590.
                .Left = frm.Left + frm.Width - frmProgressDialog.Width - 10
                .Top = frm.Top + frm.Height - frmProgressDialog.Height - 10
                .TopMost = AlFrente
                .Show()
                .Opacity = 1
                ' Processes pending messages so the dialog paints before the caller starts its
                ' long work on the same thread.
                My.Application.DoEvents()
            End With
        Catch EX As Exception
            MsgBox(EX.Message, vbCritical, "Atención")
            ' On any failure the error is shown and the dialog is closed, so a half-configured
            ' dialog is not left on screen.
            If frmProgressDialog IsNot Nothing Then
                frmProgressDialog.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A linear search for an exact match of id in lista. An empty list returns False. lista must
    ''' not be Nothing, because Count is read directly.
    ''' </summary>
    Public Function ExisteId(ByVal id As String, ByVal lista As List(Of String)) As Boolean
        ExisteId = False
        For i As Integer = 0 To lista.Count - 1
            If id = lista(i) Then
                ExisteId = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Adds a new button item carrying the given tag, caption and name to the popup menu. Items
    ''' appear in the order of the calls.
    ''' </summary>
    Public Sub CargarBotones(ByRef PopUp As PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, _
                                   ByVal MyName As String)
        Dim MyButton As New DevExpress.XtraBars.BarButtonItem
        MyButton.Tag = MyTag
        MyButton.Caption = MyCaption
        MyButton.Name = MyName
        PopUp.AddItem(MyButton)
    End Sub

    ''' <summary>
    ''' Works like CargarBotones but adds a submenu item, and returns it so the caller can add child
    ''' items to it.
    ''' </summary>
    Public Function CargarSubMenu(ByRef PopUp As PopupMenu, ByVal MyTag As String, ByVal MyCaption As String, _
                                   ByVal MyName As String) As DevExpress.XtraBars.BarSubItem
        Dim MyButtonM As New DevExpress.XtraBars.BarSubItem
        MyButtonM.Tag = MyTag
        MyButtonM.Caption = MyCaption
        MyButtonM.Name = MyName
        PopUp.AddItem(MyButtonM)
        Return MyButtonM
    End Function

    ''' <summary>
    ''' The is_ functions below test whether a quoted field name appears in the selection strings.
    ''' Most check VarCuboV, VarCuboH and VarCuboF; the Med variants check VarCuboM alone. The
    ''' single quotes make each match whole-name: 'Año' is not found inside 'Año + Mes', because the
    ''' text there continues with a space, not a quote.
    ''' </summary>
    Public Function is_Cilindrada() As Boolean
        Is_Cilindrada = False
        ' InStr returns 0 when the searched string is Nothing or empty, so an unset selection
        ' string just reads as not containing the name.
        If InStr(1, VarCubo.VarCuboV, "'Cilindrada'") <> 0 Then Is_Cilindrada = True
        If InStr(1, VarCubo.VarCuboH, "'Cilindrada'") <> 0 Then Is_Cilindrada = True
        If InStr(1, VarCubo.VarCuboF, "'Cilindrada'") <> 0 Then Is_Cilindrada = True
    End Function

    Public Function is_CilindradaMed() As Boolean
        Is_CilindradaMed = False
        If InStr(1, VarCubo.VarCuboM, "'Cilindrada'") <> 0 Then Is_CilindradaMed = True
    End Function

    Public Function is_Potencia() As Boolean
        is_Potencia = False
        If InStr(1, VarCubo.VarCuboV, "'Potencia'") <> 0 Then is_Potencia = True
        If InStr(1, VarCubo.VarCuboH, "'Potencia'") <> 0 Then is_Potencia = True
        If InStr(1, VarCubo.VarCuboF, "'Potencia'") <> 0 Then is_Potencia = True
    End Function

    Public Function is_PotenciaMed() As Boolean
        is_PotenciaMed = False
        If InStr(1, VarCubo.VarCuboM, "'Potencia'") <> 0 Then is_PotenciaMed = True
    End Function

    Public Function is_Peso() As Boolean
        is_Peso = False
        If InStr(1, VarCubo.VarCuboV, "'Tara'") <> 0 Then is_Peso = True
        If InStr(1, VarCubo.VarCuboH, "'Tara'") <> 0 Then is_Peso = True
        If InStr(1, VarCubo.VarCuboF, "'Tara'") <> 0 Then is_Peso = True
    End Function

    ''' <summary>
    ''' This test looks for 'Peso' in VarCuboM, while is_Peso checks 'Tara' in the other three
    ''' strings.
    ''' </summary>
    Public Function is_PesoMed() As Boolean
        is_PesoMed = False
        If InStr(1, VarCubo.VarCuboM, "'Peso'") <> 0 Then is_PesoMed = True
    End Function

    Public Function is_Precio() As Boolean
        is_Precio = False
        If InStr(1, VarCubo.VarCuboV, "'Precio'") <> 0 Then is_Precio = True
        If InStr(1, VarCubo.VarCuboH, "'Precio'") <> 0 Then is_Precio = True
        If InStr(1, VarCubo.VarCuboF, "'Precio'") <> 0 Then is_Precio = True
    End Function

    Public Function is_PrecioMed() As Boolean
        is_PrecioMed = False
        If InStr(1, VarCubo.VarCuboM, "'Precio'") <> 0 Then is_PrecioMed = True
    End Function

    Public Function is_ValorEurosMed() As Boolean
        is_ValorEurosMed = False
        If InStr(1, VarCubo.VarCuboM, "'Valor €'") <> 0 Then is_ValorEurosMed = True
    End Function

    Public Function is_Promocion() As Boolean
        is_Promocion = False
        If InStr(1, VarCubo.VarCuboV, "'Promoción'") <> 0 Then is_Promocion = True
        If InStr(1, VarCubo.VarCuboH, "'Promoción'") <> 0 Then is_Promocion = True
        If InStr(1, VarCubo.VarCuboF, "'Promoción'") <> 0 Then is_Promocion = True
    End Function

    Public Function is_PrecioDesc() As Boolean
        is_PrecioDesc = False
        If InStr(1, VarCubo.VarCuboV, "'Precio descuento'") <> 0 Then is_PrecioDesc = True
        If InStr(1, VarCubo.VarCuboH, "'Precio descuento'") <> 0 Then is_PrecioDesc = True
        If InStr(1, VarCubo.VarCuboF, "'Precio descuento'") <> 0 Then is_PrecioDesc = True
    End Function

    Public Function is_InvPromocMed() As Boolean
        is_InvPromocMed = False
        If InStr(1, VarCubo.VarCuboM, "'Inv. Promocional'") <> 0 Then is_InvPromocMed = True
    End Function

    Public Function is_PromocionMed() As Boolean
        is_PromocionMed = False
        If InStr(1, VarCubo.VarCuboM, "'Promoción'") <> 0 Then is_PromocionMed = True
    End Function

    Public Function is_Emisiones() As Boolean
        is_Emisiones = False
        If InStr(1, VarCubo.VarCuboV, "'Emisiones'") <> 0 Then is_Emisiones = True
        If InStr(1, VarCubo.VarCuboH, "'Emisiones'") <> 0 Then is_Emisiones = True
        If InStr(1, VarCubo.VarCuboF, "'Emisiones'") <> 0 Then is_Emisiones = True
    End Function

    Public Function is_PrecioAjustado() As Boolean
        is_PrecioAjustado = False
        If InStr(1, VarCubo.VarCuboM, "'Pr.VO.Ajdo.'") <> 0 Then is_PrecioAjustado = True
    End Function

    Public Function is_ValorAjustado() As Boolean
        is_ValorAjustado = False
        If InStr(1, VarCubo.VarCuboM, "'Valor € Ajdo.'") <> 0 Then is_ValorAjustado = True
    End Function

    Public Function is_PrecioVODeclarado() As Boolean
        is_PrecioVODeclarado = False
        If InStr(1, VarCubo.VarCuboM, "'Pr.VO.Dcldo.'") <> 0 Then is_PrecioVODeclarado = True
    End Function

    Public Function is_ValorDeclarado() As Boolean
        is_ValorDeclarado = False
        If InStr(1, VarCubo.VarCuboM, "'Valor € Dcldo.'") <> 0 Then is_ValorDeclarado = True
    End Function

    Public Function is_Km() As Boolean
        is_Km = False
        If InStr(1, VarCubo.VarCuboM, "'Km.'") <> 0 Then is_Km = True
    End Function

    Public Function is_EmisionesMed() As Boolean
        is_EmisionesMed = False
        If InStr(1, VarCubo.VarCuboM, "'Co2'") <> 0 Then is_EmisionesMed = True
    End Function

    Public Function is_EficienciaMed() As Boolean
        is_EficienciaMed = False
        If InStr(1, VarCubo.VarCuboM, "'Cl.IDAE'") <> 0 Then is_EficienciaMed = True
    End Function

    Public Function is_AgrupadoCanales() As Boolean
        is_AgrupadoCanales = False
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Canales'") <> 0 Then is_AgrupadoCanales = True
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Canales'") <> 0 Then is_AgrupadoCanales = True
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Canales'") <> 0 Then is_AgrupadoCanales = True
    End Function

    Public Function is_AgrupadoSubCanales() As Boolean
        is_AgrupadoSubCanales = False
        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'") <> 0 Then is_AgrupadoSubCanales = True
        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'") <> 0 Then is_AgrupadoSubCanales = True
        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'") <> 0 Then is_AgrupadoSubCanales = True
    End Function

    Public Function is_AgrupadoBodyType() As Boolean
        is_AgrupadoBodyType = False
        If InStr(1, VarCubo.VarCuboV, "'Agrupados Body Type'") <> 0 Then is_AgrupadoBodyType = True
        If InStr(1, VarCubo.VarCuboH, "'Agrupados Body Type'") <> 0 Then is_AgrupadoBodyType = True
        If InStr(1, VarCubo.VarCuboF, "'Agrupados Body Type'") <> 0 Then is_AgrupadoBodyType = True
    End Function

    Public Function is_Bastidor() As Boolean
        is_Bastidor = False
        If InStr(1, VarCubo.VarCuboV, "'Bastidor'") <> 0 Then is_Bastidor = True
        If InStr(1, VarCubo.VarCuboH, "'Bastidor'") <> 0 Then is_Bastidor = True
        If InStr(1, VarCubo.VarCuboF, "'Bastidor'") <> 0 Then is_Bastidor = True
    End Function

    ''' <summary>
    ''' This search has no quotes, so Gasto medio matches anywhere in VarCuboM, including inside
    ''' longer names.
    ''' </summary>
    Public Function is_GastoMedioMed() As Boolean
        is_GastoMedioMed = False
        If InStr(1, VarCubo.VarCuboM, "Gasto medio") <> 0 Then is_GastoMedioMed = True
    End Function

    Public Function is_Fuel() As Boolean
        is_Fuel = False
        If InStr(1, VarCubo.VarCuboV, "'Fuel'") <> 0 Then is_Fuel = True
        If InStr(1, VarCubo.VarCuboH, "'Fuel'") <> 0 Then is_Fuel = True
        If InStr(1, VarCubo.VarCuboF, "'Fuel'") <> 0 Then is_Fuel = True
    End Function

    Public Function is_ConsumoMed() As Boolean
        is_ConsumoMed = False
        If InStr(1, VarCubo.VarCuboM, "'Consumo'") <> 0 Then is_ConsumoMed = True
    End Function

    ''' <summary>
    ''' An empty var is replaced by VarCuboM, otherwise var itself is searched. Because var is
    ''' ByRef, a caller that passed an empty variable gets VarCuboM written back into it.
    ''' </summary>
    Public Function is_Matricul(Optional ByRef var As String = "") As Boolean
        If var = "" Then var = VarCubo.VarCuboM
        is_Matricul = False
        If InStr(1, var, "'Matricul.'") <> 0 Then is_Matricul = True
    End Function

    Public Function is_Matr_aa() As Boolean
        is_Matr_aa = False
        If InStr(1, VarCubo.VarCuboM, "'Matr. aa.'") <> 0 Then is_Matr_aa = True
    End Function

    Public Function is_Muestras() As Boolean
        is_Muestras = False
        If InStr(1, VarCubo.VarCuboM, "'Muestras'") <> 0 Then is_Muestras = True
    End Function

    ''' <summary>
    ''' Same empty-means-VarCuboM rule and ByRef write-back as is_Matricul; is_Bajas and is_Ventas
    ''' follow it too.
    ''' </summary>
    Public Function is_VO(Optional ByRef var As String = "") As Boolean
        If var = "" Then var = VarCubo.VarCuboM
        is_VO = False
        If InStr(1, var, "'VO mes'") <> 0 Then is_VO = True
    End Function

    Public Function is_VO_aa() As Boolean
        is_VO_aa = False
        If InStr(1, VarCubo.VarCuboM, "'VO aa.'") <> 0 Then is_VO_aa = True
    End Function

    Public Function is_Bajas(Optional ByRef var As String = "") As Boolean
        If var = "" Then var = VarCubo.VarCuboM
        is_Bajas = False
        If InStr(1, var, "'Bajas mes'") <> 0 Then is_Bajas = True
    End Function

    Public Function is_Bajas_aa() As Boolean
        is_Bajas_aa = False
        If InStr(1, VarCubo.VarCuboM, "'Bajas aa.'") <> 0 Then is_Bajas_aa = True
    End Function

    Public Function is_Ventas(Optional ByRef var As String = "") As Boolean
        If var = "" Then var = VarCubo.VarCuboM
        is_Ventas = False
        If InStr(1, var, "'Ventas'") <> 0 Then is_Ventas = True
    End Function

    Public Function is_Ventas_aa() As Boolean
        is_Ventas_aa = False
        If InStr(1, VarCubo.VarCuboM, "'Vtas. aa.'") <> 0 Then is_Ventas_aa = True
    End Function

    Public Function is_AñoMes() As Boolean
        is_AñoMes = False
        If InStr(1, VarCubo.VarCuboV, "'Año + Mes'") <> 0 Then is_AñoMes = True
        If InStr(1, VarCubo.VarCuboH, "'Año + Mes'") <> 0 Then is_AñoMes = True
        If InStr(1, VarCubo.VarCuboF, "'Año + Mes'") <> 0 Then is_AñoMes = True
    End Function

    Public Function is_Año() As Boolean
        is_Año = False
        If InStr(1, VarCubo.VarCuboV, "'Año'") <> 0 Then is_Año = True
        If InStr(1, VarCubo.VarCuboH, "'Año'") <> 0 Then is_Año = True
        If InStr(1, VarCubo.VarCuboF, "'Año'") <> 0 Then is_Año = True
    End Function

    Public Function is_Mes() As Boolean
        is_Mes = False
        If InStr(1, VarCubo.VarCuboV, "'Mes'") <> 0 Then is_Mes = True
        If InStr(1, VarCubo.VarCuboH, "'Mes'") <> 0 Then is_Mes = True
        If InStr(1, VarCubo.VarCuboF, "'Mes'") <> 0 Then is_Mes = True
    End Function

    ''' <summary>
    ''' 'Año / Mes' is a different name from 'Año + Mes', and each has its own test.
    ''' </summary>
    Public Function is_concatAñoMes() As Boolean
        is_concatAñoMes = False
        If InStr(1, VarCubo.VarCuboV, "'Año / Mes'") <> 0 Then is_concatAñoMes = True
        If InStr(1, VarCubo.VarCuboH, "'Año / Mes'") <> 0 Then is_concatAñoMes = True
        If InStr(1, VarCubo.VarCuboF, "'Año / Mes'") <> 0 Then is_concatAñoMes = True
    End Function

    ''' <summary>
    ''' With sinComillas the quotes are dropped, so the test becomes a plain substring search that
    ''' also matches names which merely contain Acumulado.
    ''' </summary>
    Public Function is_Acumulado(Optional ByVal sinComillas As Boolean = False) As Boolean
        Dim str As String
        If sinComillas Then
            str = "Acumulado"
        Else
            str = "'Acumulado'"
        End If
        is_Acumulado = False
        If InStr(1, VarCubo.VarCuboV, str) <> 0 Then is_Acumulado = True
        If InStr(1, VarCubo.VarCuboH, str) <> 0 Then is_Acumulado = True
        If InStr(1, VarCubo.VarCuboF, str) <> 0 Then is_Acumulado = True
    End Function

    Public Function is_Marca() As Boolean
        is_Marca = False
        If InStr(1, VarCubo.VarCuboV, "'Marca'") <> 0 Then is_Marca = True
        If InStr(1, VarCubo.VarCuboH, "'Marca'") <> 0 Then is_Marca = True
        If InStr(1, VarCubo.VarCuboF, "'Marca'") <> 0 Then is_Marca = True
    End Function

    Public Function is_TipoMatricula() As Boolean
        is_TipoMatricula = False
        If InStr(1, VarCubo.VarCuboV, "'Tipo Matricula'") <> 0 Then is_TipoMatricula = True
        If InStr(1, VarCubo.VarCuboH, "'Tipo Matricula'") <> 0 Then is_TipoMatricula = True
        If InStr(1, VarCubo.VarCuboF, "'Tipo Matricula'") <> 0 Then is_TipoMatricula = True
    End Function

    Public Function is_Actividad() As Boolean
        is_Actividad = False
        If InStr(1, VarCubo.VarCuboV, "'Actividad'") <> 0 Then is_Actividad = True
        If InStr(1, VarCubo.VarCuboH, "'Actividad'") <> 0 Then is_Actividad = True
        If InStr(1, VarCubo.VarCuboF, "'Actividad'") <> 0 Then is_Actividad = True
    End Function

    Public Function is_Servicio() As Boolean
        is_Servicio = False
        If InStr(1, VarCubo.VarCuboV, "'Servicio'") <> 0 Then is_Servicio = True
        If InStr(1, VarCubo.VarCuboH, "'Servicio'") <> 0 Then is_Servicio = True
        If InStr(1, VarCubo.VarCuboF, "'Servicio'") <> 0 Then is_Servicio = True
    End Function

    Public Function is_edad_usado() As Boolean
        is_edad_usado = False
        If InStr(1, VarCubo.VarCuboV, "'Edad Usado'") <> 0 Then is_edad_usado = True
        If InStr(1, VarCubo.VarCuboH, "'Edad Usado'") <> 0 Then is_edad_usado = True
        If InStr(1, VarCubo.VarCuboF, "'Edad Usado'") <> 0 Then is_edad_usado = True
    End Function

    Public Function is_edad_vn() As Boolean
        is_edad_vn = False
        If InStr(1, VarCubo.VarCuboV, "'Edad VN'") <> 0 Then is_edad_vn = True
        If InStr(1, VarCubo.VarCuboH, "'Edad VN'") <> 0 Then is_edad_vn = True
        If InStr(1, VarCubo.VarCuboF, "'Edad VN'") <> 0 Then is_edad_vn = True
    End Function

    Public Function is_canales() As Boolean
        is_canales = False
        If InStr(1, VarCubo.VarCuboV, "'Canales'") <> 0 Then is_canales = True
        If InStr(1, VarCubo.VarCuboH, "'Canales'") <> 0 Then is_canales = True
        If InStr(1, VarCubo.VarCuboF, "'Canales'") <> 0 Then is_canales = True
    End Function

    ''' <summary>
    ''' True if any of the five channel-related names appears in the three strings. It is also True
    ''' if either channel filter in VarCanales is non-empty, so an active channel filter counts even
    ''' when no channel field is selected.
    ''' </summary>
    Public Function is_canales_o_subcanales() As Boolean
        is_canales_o_subcanales = False
        If InStr(1, VarCubo.VarCuboV, "'Renting'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboH, "'Renting'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboF, "'Renting'") <> 0 Then is_canales_o_subcanales = True

        If InStr(1, VarCubo.VarCuboV, "'Canales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboH, "'Canales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboF, "'Canales'") <> 0 Then is_canales_o_subcanales = True

        If InStr(1, VarCubo.VarCuboV, "'SubCanales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboH, "'SubCanales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboF, "'SubCanales'") <> 0 Then is_canales_o_subcanales = True

        If InStr(1, VarCubo.VarCuboV, "'Dsg SubCanales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboH, "'Dsg SubCanales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboF, "'Dsg SubCanales'") <> 0 Then is_canales_o_subcanales = True


        If InStr(1, VarCubo.VarCuboV, "'Agrp Subcanales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboH, "'Agrp Subcanales'") <> 0 Then is_canales_o_subcanales = True
        If InStr(1, VarCubo.VarCuboF, "'Agrp Subcanales'") <> 0 Then is_canales_o_subcanales = True

        ' A VarCanales string left as Nothing compares equal to "" in Visual Basic, so an unset
        ' filter counts as empty here.
        If VarCanales.Var_Canales <> "" Or VarCanales.Var_SubCanales <> "" Then
            is_canales_o_subcanales = True
        End If
    End Function

    ''' <summary>
    ''' True if any of the nine names from 'Región' to 'Cp' appears in the three strings. If any one
    ''' of the three strings is Nothing, all checks are skipped and the result is False.
    ''' </summary>
    Public Function is_Geografia() As Boolean
        is_Geografia = False
        ' AndAlso stops at the first Nothing, so none of the InStr calls run in that case.
        If VarCubo.VarCuboF IsNot Nothing AndAlso VarCubo.VarCuboH IsNot Nothing AndAlso VarCubo.VarCuboV IsNot Nothing Then
            If InStr(1, VarCubo.VarCuboV, "'Región'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Región'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Región'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Zona'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Zona'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Zona'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Concesión'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Concesión'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Concesión'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Puntos de Venta'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Puntos de Venta'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Puntos de Venta'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Cod Concesión'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Cod Concesión'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Cod Concesión'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Cod Punto de Venta'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Cod Punto de Venta'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Cod Punto de Venta'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Provincia'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Provincia'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Provincia'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then is_Geografia = True

            If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then is_Geografia = True
            If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then is_Geografia = True
        End If
    End Function

    Public Function is_Provincia() As Boolean
        is_Provincia = False
        If InStr(1, VarCubo.VarCuboV, "'Provincia'") <> 0 Then is_Provincia = True
        If InStr(1, VarCubo.VarCuboH, "'Provincia'") <> 0 Then is_Provincia = True
        If InStr(1, VarCubo.VarCuboF, "'Provincia'") <> 0 Then is_Provincia = True
    End Function

    ''' <summary>
    ''' The negation of is_Geografia over the same nine names, but without the Nothing guard. It
    ''' starts True and turns False on any hit, so when one string is Nothing the other two are
    ''' still checked.
    ''' </summary>
    Public Function is_Not_Geografia() As Boolean
        is_Not_Geografia = True
        If InStr(1, VarCubo.VarCuboV, "'Región'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Región'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Región'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Zona'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Zona'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Zona'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Concesión'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Concesión'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Concesión'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Puntos de Venta'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Puntos de Venta'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Puntos de Venta'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Cod Concesión'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Cod Concesión'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Cod Concesión'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Provincia'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Provincia'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Provincia'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then is_Not_Geografia = False

        If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then is_Not_Geografia = False
        If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then is_Not_Geografia = False
    End Function

    ''' <summary>
    ''' True unless 'Municipio' or 'Cp' appears in one of the three strings.
    ''' </summary>
    Public Function is_Not_Muni_Cp() As Boolean
        is_Not_Muni_Cp = True
        If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then is_Not_Muni_Cp = False

        If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then is_Not_Muni_Cp = False
        If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then is_Not_Muni_Cp = False
    End Function

    ''' <summary>
    ''' Like is_Not_Geografia, but 'Provincia' is left out of the list. A selection whose only
    ''' geographic name is 'Provincia' therefore still returns True.
    ''' </summary>
    Public Function is_Not_Geografia_SIN_Provincia() As Boolean
        is_Not_Geografia_SIN_Provincia = True
        If InStr(1, VarCubo.VarCuboV, "'Región'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Región'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Región'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Zona'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Zona'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Zona'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Puntos de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Puntos de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Puntos de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Cod Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Cod Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Cod Concesión'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Cod Punto de Venta'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Municipio'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Municipio'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Municipio'") <> 0 Then is_Not_Geografia_SIN_Provincia = False

        If InStr(1, VarCubo.VarCuboV, "'Cp'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboH, "'Cp'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
        If InStr(1, VarCubo.VarCuboF, "'Cp'") <> 0 Then is_Not_Geografia_SIN_Provincia = False
    End Function

    ''' <summary>
    ''' Checks usrGruposmarcasOnline for rows belonging to the current user. With an empty str, any
    ''' row for the user makes the result True; otherwise there must be a row whose NOMBREGRUPO
    ''' equals str.
    ''' </summary>
    Public Function is_GrupoMarcas(ByVal str As String) As Boolean
        Dim myDs As DataSet
        is_GrupoMarcas = False
        Dim sql As String = "SELECT * FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE " & _
                            "IdUser='" & EscaparSql(UserInfo.IdUser) & "' and " & _
                            "PassUser='" & EscaparSql(UserInfo.PassUser) & "' and " & _
                            "Product='" & EscaparSql(UserInfo.Product) & "' and " & _
                            "BbDd='" & EscaparSql(UserInfo.DataBase) & "'"
        If str <> "" Then
            Dim nombreGrupo As String = str
            ' Accepts the name either raw or as a quoted SQL literal. 'A''B' loses its outer
            ' quotes and has its doubled quote collapsed to A'B, and EscaparSql doubles it again
            ' below, so both forms produce the same filter. A lone ' is left as is because of the
            ' length check.
            If nombreGrupo.Length >= 2 AndAlso nombreGrupo.StartsWith("'") AndAlso nombreGrupo.EndsWith("'") Then
                nombreGrupo = Replace(nombreGrupo.Substring(1, nombreGrupo.Length - 2), "''", "'")
            End If
            sql = sql & " and NOMBREGRUPO='" & EscaparSql(nombreGrupo) & "'"
        End If
        myDs = New DataSet
        myDs = PELRAVEL_Base.WebDs.MyReader(sql, True, "<access-password>", "Table", Declaraciones.UserInfo.DataBase)
        ' Any matching row, however many, gives True.
        If myDs.Tables("Table").Rows.Count > 0 Then
            is_GrupoMarcas = True
        End If
    End Function

    ''' <summary>
    ''' Runs sql directly against SQL Server and returns a DataSet. The password argument must equal
    ''' the expected access value, or an ArgumentException is thrown before any connection is made.
    ''' Opcional = False connects to the MyProduct database on one server; True connects to msdb on
    ''' a different server.
    ''' </summary>
    Public Function SqlToDs(ByVal sql As String, ByVal ToReader As Boolean, ByVal password As String, ByVal TableName As String, ByVal MyProduct As String, Optional ByVal Opcional As Boolean = False) As DataSet
        If password <> "<access-password>" Then
            Throw New ArgumentException("¡¡ La contraseña de acceso no es correcta !!")
        End If

        Dim ConnStr As String
        If Opcional = False Then
            ConnStr = GetConnectionString("192.168.2.195,5033", MyProduct, "sa", "<db-password>")
        Else
            ConnStr = GetConnectionString("192.168.2.190,5033", "msdb", "sa", "<db-password>")
        End If

        ' The Using block closes the connection on every path, including the exceptions rethrown
        ' below.
        Using cn As New SqlClient.SqlConnection(ConnStr)
            Try
                ' Open failures propagate to the caller with their original exception type.
                cn.Open()
            Catch ex As Exception
                Throw ex
            End Try
            Dim MyConnect As New SqlClient.SqlCommand(sql, cn)
            Dim MyAdapter As New SqlClient.SqlDataAdapter
            Dim MyDs As New DataSet

            ' The function's return variable is assigned up front. The non-query path has no
            ' explicit Return, so it hands back this empty DataSet.
            SqlToDs = MyDs
            Try
                ' ToReader = False executes the statement for its side effects only. True fills a
                ' table named TableName in MyDs and returns it.
                If ToReader = False Then
                    With MyAdapter
                        If .InsertCommand IsNot Nothing Then
                            .InsertCommand.CommandTimeout = 1800000
                        End If
                        If .UpdateCommand IsNot Nothing Then
                            .UpdateCommand.CommandTimeout = 1800000
                        End If
                        If .DeleteCommand IsNot Nothing Then
                            .DeleteCommand.CommandTimeout = 1800000
                        End If
                    End With
                    ' CommandTimeout is in seconds, so 1800000 allows about 500 hours. The
                    ' connection string's Timeout=120 only limits how long opening the connection
                    ' may take.
                    MyConnect.CommandTimeout = 1800000
                    MyConnect.ExecuteNonQuery()
                Else
                    With MyAdapter
                        .SelectCommand = MyConnect
                        .SelectCommand.CommandTimeout = 1800000
                        If .InsertCommand IsNot Nothing Then
                            .InsertCommand.CommandTimeout = 1800000
                        End If
                        If .UpdateCommand IsNot Nothing Then
                            .UpdateCommand.CommandTimeout = 1800000
                        End If
                        If .DeleteCommand IsNot Nothing Then
                            .DeleteCommand.CommandTimeout = 1800000
                        End If
                        ' The connection is already open, so Fill uses it as is and leaves it open
                        ' for the Using block to close.
                        .Fill(MyDs, TableName)
                    End With
                    Return MyDs
                End If
            Catch myEx As Exception
                Throw myEx
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Builds a connection string. For example, server S, user U and database D give
    ''' Server=S;Uid=U; Pwd=...; Database=D;Timeout=120; with the password in place of the dots.
    ''' </summary>
    Private Function GetConnectionString(ByVal Servidor As String, ByVal Basedatos As String, ByVal Usuario As String, ByVal Password As String) As String
        ' Función para devolver el cadena de conexión
        ' basándose en el proveedor, servidor y base de datos
        Return String.Format("Server={0};Uid={1}; Pwd={2}; Database={3};Timeout=120;", Servidor, Usuario, Password, Basedatos)

    End Function
End Module
End Namespace
