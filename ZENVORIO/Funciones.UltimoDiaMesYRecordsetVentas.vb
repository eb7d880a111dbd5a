' Shared helpers for month-end dates, icon caching, spreadsheet column letters, market
' preselection and sales report SQL. The date and market helpers send SQL text through
' WebDs.MyReader for the current UserInfo database and read the first column of table "Table".
' PopulateRecordsetVentas resets module-level fragments, fills them through ConstruirGVentas,
' ConstruirMVentas and ConstruirTVentas in that order, and joins them into sqlcubo.
Imports System.Data.SqlClient
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Customization
Imports System.IO


Partial Module Funciones

    ''' <summary>
    ''' Returns the day number of the month's last day as text, such as "29" for mes "02" and año
    ''' "2024". It returns "" when no row comes back or on a SqlException, which is also shown in a
    ''' message box; other exceptions reach the caller.
    ''' </summary>
    Public Function GetLastDayMes(ByVal mes As String, ByVal año As String) As String
        GetLastDayMes = ""
        Try
            ' DATEDIFF from day 0 gives a month count; adding one and converting back gives the
            ' first of the next month, and subtracting one second lands on the last moment of the
            ' requested month. The dmy format makes '01/mes/año' parse day first.
            Dim sql As String = "SET DATEFORMAT dmy; SELECT day(DATEADD(s,-1,DATEADD(mm, DATEDIFF(m,0,'01/" & Replace(mes, "'", "''") & "/" & Replace(año, "'", "''") & "')+1,0)))"

            Dim ds As New DataSet
            ds = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then GetLastDayMes = ds.Tables("Table").Rows(0).Item(0).ToString
        Catch ex As SqlException
            GetLastDayMes = ""
            MessageBox.Show("Error GetLastDayMes: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' opt 1 gives the last day of the previous month, 2 of the current month and 3 of the next
    ''' month, all relative to the server's GETDATE().
    ''' </summary>
    Public Function GetLastDayMes(ByVal opt As Integer) As String
        Dim sql As String = ""
        Dim ds As DataSet
        GetLastDayMes = ""
        Try

            Select Case opt
                Case 1
                    sql = "Select day(DateAdd(s, -1, DateAdd(mm, DateDiff(m, 0, GETDATE()), 0)))"
                Case 2
                    sql = "Select day(DateAdd(s, -1, DateAdd(mm, DateDiff(m, 0, GETDATE()) + 1, 0)))"
                Case 3
                    sql = "Select day(DateAdd(s, -1, DateAdd(mm, DateDiff(m, 0, GETDATE()) + 2, 0)))"
            End Select

            ds = New DataSet
            ds = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then GetLastDayMes = ds.Tables("Table").Rows(0).Item(0).ToString
        Catch ex As SqlException
            GetLastDayMes = ""
            MessageBox.Show("Error GetLastDayMes: " & ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function


    ''' <summary>
    ''' An existing local file counts as already downloaded, so the server is only asked when
    ''' iconoLocal is absent.
    ''' </summary>
    Public Function DescargaIcono(ByVal IconoServidor As String, ByVal iconoLocal As String) As Boolean

        Dim IconoBuffer() As Byte = Nothing

        If File.Exists(iconoLocal) Then
            DescargaIcono = True
            Exit Function
        End If

        Try
            Try
                File.Delete(iconoLocal)
            Catch ex As Exception
                DescargaIcono = False
                Exit Function
            End Try

            IconoBuffer = WebDs.GetIcono("YOUR_SERVICE_KEY", IconoServidor)
            Using buffer As New FileStream(iconoLocal, FileMode.OpenOrCreate, FileAccess.Write)

                ' The whole byte array from WebDs.GetIcono is written, so the local file holds
                ' exactly the server's bytes.
                buffer.Write(IconoBuffer, 0, IconoBuffer.Length)
                buffer.Close()
            End Using

        Catch ex As Exception
            ' The partial file is removed so a later call does not accept it through the
            ' File.Exists check.
            Try
                File.Delete(iconoLocal)
            Catch ex2 As Exception
            End Try
            DescargaIcono = False
            Exit Function
        End Try

        DescargaIcono = True

    End Function


    ''' <summary>
    ''' Turns 1-based column numbers into letter references; fin = 0 yields a single column. For
    ''' example, ini 28 leaves ini1 2 and ini2 1, giving "AB", and ini 3 with fin 30 gives "C:AD".
    ''' </summary>
    Public Function ExcellRangeLetter(ByVal ini As Integer, ByVal fin As Integer) As String
        Dim ini1 As Integer = ini
        Dim fin1 As Integer = fin
        Dim ini2 As Integer
        Dim fin2 As Integer

        ' A value of 52 stops at ini1 26 after one pass because the test is strictly greater than
        ' 26, giving "AZ".
        While ini1 > 26
            ini1 = ini1 - 26
            ini2 = ini2 + 1
        End While

        While fin1 > 26
            fin1 = fin1 - 26
            fin2 = fin2 + 1
        End While

        If fin = 0 Then
            If ini2 = 0 Then
                ExcellRangeLetter = Chr(64 + ini1)
            Else
                ExcellRangeLetter = Chr(64 + ini2) & Chr(64 + ini1)
            End If
        Else
            If ini2 = 0 Then
                ExcellRangeLetter = Chr(64 + ini1) & ":"
            Else
                ExcellRangeLetter = Chr(64 + ini2) & Chr(64 + ini1) & ":"
            End If

            If fin2 = 0 Then
                ExcellRangeLetter = ExcellRangeLetter & Chr(64 + fin1)
            Else
                ExcellRangeLetter = ExcellRangeLetter & Chr(64 + fin2) & Chr(64 + fin1)
            End If

        End If
    End Function

    ''' <summary>
    ''' Lst is late-bound through Object, so the control must expose UnselectAll, Items and
    ''' SetSelected. A failure when clearing is ignored.
    ''' </summary>
    Public Sub seleccionarMercadosUsuario(ByRef Lst As Control)
        Dim n As Object = Lst
        Try
            n.UnselectAll()
        Catch ex As Exception
        End Try

        Dim sql As String = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline WHERE  IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and  PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' and  Product='" & Replace(UserInfo.Product, "'", "''") & "' and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' and  Tipo='MERCADOS'"
        Dim ds As New DataSet
        ds = WebDs.MyReader(sql, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            ' Each stored VALOR selects only the first list item whose text matches it exactly.
            For i As Integer = 0 To ds.Tables("Table").Rows.Count - 1
                For lo As Object = 0 To n.Items.Count - 1
                    If n.Items(lo).ToString = ds.Tables("Table").Rows(i).Item(0).ToString Then
                        n.SetSelected(lo, True)
                        Exit For
                    End If
                Next
            Next

        End If
    End Sub

    ''' <summary>
    ''' Returns False when ConstruirGVentas fails or any exception occurs. On success the query is
    ''' left in sqlcubo.
    ''' </summary>
    Public Function PopulateRecordsetVentas(ByVal informe As String) As Boolean
        Try
            Dim Selecte As String
            Dim sqlH As String
            Dim sqlHi As String
            Dim Having As String = ""

            varGrupoMarca = 0

            PopulateRecordsetVentas = True

            SelectG = ""
            WhereG = ""
            GroupG = ""
            'construir LOS SELECT de Generica
            If Not ConstruirGVentas(SelectG, WhereG, GroupG) Then
                PopulateRecordsetVentas = False
                Exit Function
            End If

            'construir LOS SELECT de Marca
            SelectM = ""
            sqlH = ""
            sqlHi = ""
            GroupM = ""
            ConstruirMVentas(SelectM, sqlH, sqlHi, GroupM)

            'construir LOS SELECT de Tercera
            SelectT = ""
            Dim TempT As String = ""
            Dim SelectM_C As String = ""
            Dim SelectM_L As String = ""
            'cambiando descripcion de tercra
            ConstruirTVentas(SelectT, TempT, SelectM_C, SelectM_L)

            ' Drops groups whose mmes and mmesa sums are both zero.
            Having = " Having sum(mmes)<>0 or sum(mmesa)<>0 "

            If SelectT = "" Then
                ' Without a third-level select, #tempT is not in the FROM, so its join condition
                ' is removed. This works only when WhereG holds that exact spaced text.
                WhereG = WhereG.Replace(" and t.idprov=m.id_prov_venta ", "")

                sqlcubo = SelectG & " from SEG_ID_SEGMENTACIONES,datos, (" & SelectM & ") M " & WhereG & GroupG & Having
            Else
                ' SelectT runs ahead of the main SELECT in the same batch, and the FROM joins
                ' #tempT under alias T.
                sqlcubo = SelectT & " "
                sqlcubo = sqlcubo & SelectG & " from SEG_ID_SEGMENTACIONES,datos, (" & SelectM & ") M, #tempT T " & WhereG & GroupG & Having
            End If

        Catch ex As Exception
            MessageBox.Show("Error Generando Informe: " & vbNewLine & ex.Message, "Simmix", MessageBoxButtons.OK)
            PopulateRecordsetVentas = False
            Exit Function
        End Try

        PopulateRecordsetVentas = True
    End Function
End Module
