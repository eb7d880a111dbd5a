' Collects shared helpers: image decoding from Base64 text or raw bytes, an arccosine, date and
' Spanish month-name conversions, and loaders for per-user settings. The loaders build SQL text
' from UserInfo fields, doubling any single quote in each value. They send it through
' PELRAVEL_Base.WebDs.MyReader and read the result table named "Table". RecuperarTema stores a
' colour-scheme index in UserInfo.TemaActual, and CargarTema(frm) later copies it onto panels, so
' the theme must be loaded before a form is styled. The module also declares query-fragment and
' date-range fields that, as module members, are shared program-wide.
Imports System.Drawing.Image
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils.Menu
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports Nevron.GraphicsCore
Imports Nevron.Diagram
Imports NUI = Nevron.UI.WinForm.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Linq

Imports System.Web
Imports DevExpress.Docs

Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Designer
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing

Imports DevExpress.Office.Utils
Imports DevExpress.Office.Drawing
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.Extensions

Imports DevExpress.DXperience.Demos


Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Layout



Partial Module Funciones
    ''' <summary>
    ''' Decodes Base64 text into an Image. Null or malformed text, or bytes that are not a picture,
    ''' raise a SystemException that is swallowed, so the caller gets Nothing.
    ''' </summary>
    Public Function Bytes2Image(ByVal str As String) As Image
        Dim Buffer(-1) As Byte
        Try
            Dim img As Image
            Buffer = Convert.FromBase64String(str)

            ' The stream is not disposed because an Image built by Image.FromStream needs its
            ' stream for as long as the image is used.
            Dim ms As New System.IO.MemoryStream(Buffer)
            img = Image.FromStream(ms)
            Return img
        Catch ex As System.SystemException
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a 99 by 90 bitmap made from raw image bytes, stretched to that size whatever the
    ''' source aspect ratio; Nothing input or undecodable bytes give Nothing.
    ''' </summary>
    Public Function Bytes2Logo(ByVal bytes() As Byte) As Image
        If (bytes Is Nothing) Then
            Return Nothing
        End If
        Dim ms As New System.IO.MemoryStream(bytes)
        Dim bmp As Bitmap = Nothing
        Dim outBmp As Bitmap = Nothing
        Try
            Dim newSize As System.Drawing.Size = New System.Drawing.Size(99, 90)
            bmp = New Bitmap(ms)
            ' The Bitmap(image, size) constructor draws into a new bitmap, so the source bitmap
            ' and stream can be released in Finally without affecting the result.
            outBmp = New Bitmap(bmp, newSize)
        Catch ex As System.SystemException
        Finally
            If bmp IsNot Nothing Then
                bmp.Dispose()
            End If
            ms.Dispose()
        End Try
        Return outBmp
    End Function
    'Convierte un arcocoseno
    Public Function Arccos(ByVal X As Double) As Double
        ' Uses arccos(x) = atan(-x / sqrt(1 - x²)) + π/2, since 2·atan(1) is π/2. X = 1 is
        ' special-cased because the denominator would be zero. For X = 0.5: -0.5 / sqrt(0.75) ≈
        ' -0.577, atan gives -π/6, and the result is π/3 ≈ 1.047. X = -1 needs no special case,
        ' because 1/0 becomes +Infinity, atan gives π/2, and the sum is π. Inputs outside -1..1
        ' give NaN.
        If X = 1 Then
            Arccos = 0
        Else
            Arccos = Math.Atan(-X / Math.Sqrt(-X * X + 1)) + 2 * Math.Atan(1)
        End If
    End Function

    Private selAñoDesde As String
    Private selAñoHasta As String
    Private selMesDesde As Integer
    Private selMesHasta As Integer
    Private selectDim As String = ""
    Private groupDim As String = ""

    Public tempAñoMes As Integer
    ''' <summary>
    ''' Each Fecha instance is created once, when the module is first used, and is then shared by
    ''' every caller.
    ''' </summary>
    Private FechaDesde As New NorraNix.Fecha
    Private FechaHasta As New NorraNix.Fecha
    Private tempAñoMesAcumulado As Integer

    Private strInicioActual As String = ""
    Private strFinActual As String = ""
    Private strInicioAnterior As String = ""
    Private strFinAnterior As String = ""
    Private strDia As String = ""

    Public sqlcubo As String
    Public SelectG As String
    Public SelectM As String
    Public SelectT As String
    Public SelectTmapas As String
    Public SelectEfectividad As String
    Public SelectGPob2 As String
    Public WhereGPob2 As String
    Public GroupGPob2 As String
    Public SelectGPob As String
    Public GroupGPob As String

    Public sqlMapas As String
    Public GroupG As String
    Public GroupM As String
    Public GroupEfectividad As String
    Public isPrevisiones As Boolean = False
    Public cuboPobConGeotipoNivel1 As Boolean = False


    Public Str_Acum As String

    'Funciones nuevas para Acumulados
    Public sqlcubo_acum As String
    Public SelectG_Acum As String



    Public Var_Borrar As String
    Public FromG As String
    Public WhereG As String

    Public Tema As String = ""

    Public diasTranscurridos As Integer
    Public diasFaltan As Integer
    ''' <summary>
    ''' Fecha is untyped, so any value IsDate accepts works. With Sunday as the first day, Weekday
    ''' returns 1 for Sunday and 7 for Saturday, which match vbSunday and vbSaturday. A non-date
    ''' never assigns the result, so the function returns False.
    ''' </summary>
    Public Function es_Fin_de_Semana(ByVal Fecha) As Boolean
        If IsDate(Fecha) Then
            If Weekday(CDate(Fecha), vbSunday) = vbSunday Or Weekday(CDate(Fecha), vbSunday) = vbSaturday Then

                es_Fin_de_Semana = True
            Else
                es_Fin_de_Semana = False
            End If

        End If

    End Function


    ''' <summary>
    ''' Finds the last day of the given month. It moves one month ahead, snaps to day 1, then steps
    ''' back one day. Snapping removes any day-of-month clamping from DateAdd, so a date on the 31st
    ''' still lands correctly. The result is an eight-character yyyyMMdd string.
    ''' </summary>
    Public Function FechaFinMes(ByVal Fecha As Date) As String
        Dim newFecha As Date = Fecha
        newFecha = DateAdd("m", 1, Fecha)
        newFecha = DateSerial(Year(newFecha), Month(newFecha), 1)
        newFecha = DateAdd("d", -1, newFecha)

        FechaFinMes = Format(CDate(newFecha), "yyyyMMdd")
    End Function

    ''' <summary>
    ''' Numbers outside 1 to 12 return an empty string.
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
    ''' Inverse of GetMesName: only the exact month names listed map to 1 to 12, and any other text
    ''' returns 0.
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
    ''' Looks up the brand logo for the current user, product and database by joining the two photo
    ''' tables on marca and product. Only the first row's IMAGE column is used, converted to text
    ''' and decoded as Base64. No row, a null column or undecodable text returns Nothing.
    ''' </summary>
    Public Function CargarLogo() As Image
        Dim imagen1 As Image = Nothing
        Dim sqlstr As String

        ' Each user value has its single quotes doubled so that the text stays inside its SQL
        ' string literal.
        sqlstr = "select administracionOnline.dbo.marcasFotosOnlineNEW.* " & _
                    "from administracionOnline.dbo.marcasFotosOnlineNEW," & _
                    "administracionOnline.dbo.usrfotosOnlineNEW " & _
                    "where idUser='" & Replace(UserInfo.IdUser, "'", "''") & "' " & _
                    "and Passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
                    "and usrfotosOnlineNEW.Product='" & Replace(UserInfo.Product, "'", "''") & "' " & _
                    "and bbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' " & _
                    "and marcasFotosOnlineNEW.marca=usrfotosOnlineNEW.marca " & _
                    "and marcasFotosOnlineNEW.product=usrfotosOnlineNEW.product"


        Dim dsfoto As New System.Data.DataSet
        dsfoto = PELRAVEL_Base.WebDs.MyReader(sqlstr, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        ' The table name "Table" must match the name passed to MyReader above.
        If dsfoto.Tables("Table").Rows.Count > 0 Then
            If dsfoto.Tables("Table").Rows(0)("IMAGE") IsNot DBNull.Value Then

                Dim imagen = Funciones.Bytes2Image(dsfoto.Tables("Table").Rows(0)("IMAGE").ToString)
                If Not imagen Is Nothing Then
                    imagen1 = imagen
                End If
            End If

        End If

        Return imagen1
    End Function


    Public Sub cargarFechaFinAñoMovil()
        Dim sql_str As String

        ' Takes the newest fecha in matrix_sm and returns its year and a two-digit month.
        ' replicate pads one zero when the month has one digit, so 7 becomes "07" while 11 stays
        ' "11".
        sql_str = "Select top 1 year(fecha)," & _
                    "replicate('0',2-LEN(cast( month(fecha) as varchar)))+CAST( month(fecha) as varchar) from matrix_sm order by fecha desc"


        Dim ds_data_fecha As New Data.DataSet
        ds_data_fecha = PELRAVEL_Base.WebDs.MyReader(sql_str, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        If ds_data_fecha.Tables("Table").Rows.Count > 0 Then
            ' The year and padded month are joined into a yyyyMM string. With no rows,
            ' fechaFinAñoMovil keeps its previous value.
            fechaFinAñoMovil = ds_data_fecha.Tables("Table").Rows(0)(0).ToString & ds_data_fecha.Tables("Table").Rows(0)(1).ToString
        End If
    End Sub
   
    ''' <summary>
    ''' Reads the user's stored TEMA values and sets UserInfo.TemaActual to the position of a
    ''' matching name in the array from [Enum].GetNames for ColorScheme. With several rows, the last
    ''' match wins. When no row or name matches, TemaActual is left unchanged.
    ''' </summary>
    Public Sub RecuperarTema()

        Dim Array_Temas As Array = [Enum].GetNames(GetType(NUI.ColorScheme))
        Dim sql_str As String


        sql_str = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline " & _
                    "WHERE  IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and  PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
                    "and  Product='" & Replace(UserInfo.Product, "'", "''") & "' and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' and  Tipo='TEMA'"

        Dim Ds_Tema As New System.Data.DataSet
        Ds_Tema = PELRAVEL_Base.WebDs.MyReader(sql_str, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        If Ds_Tema.Tables("Table").Rows.Count > 0 Then

            For i As Integer = 0 To Ds_Tema.Tables("Table").Rows.Count - 1


                For j As Integer = 0 To UBound(Array_Temas)
                    If Array_Temas(j).ToString = Ds_Tema.Tables("Table").Rows(i)(0).ToString Then
                        UserInfo.TemaActual = j
                    End If
                Next
            Next

        End If


    End Sub

    Public Sub CargarTema(ByRef frm As Form)
        ' Only the form's direct child controls are checked, so panels nested inside other
        ' containers keep their scheme. The type is matched by its full name, and Palette is
        ' reached through late binding.
        For Each Ctrl In frm.Controls
            If Ctrl.GetType.ToString = "Nevron.UI.WinForm.Controls.NUIPanel" Then
                Ctrl.Palette.Scheme = UserInfo.TemaActual
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps an application skin name to the closest Nevron colour scheme. Any name not listed,
    ''' including Nothing, falls back to UpperHouse.
    ''' </summary>
    Public Sub CargarTema(ByVal tema As String)
        Select Case tema
            Case "DevExpress Style"
                UserInfo.TemaActual = NUI.ColorScheme.UpperHouse 'style
            Case "DevExpress Dark Style"
                UserInfo.TemaActual = NUI.ColorScheme.Black  ' Dark
            Case "Sharp Plus"
                UserInfo.TemaActual = NUI.ColorScheme.Black  ' Dark
            Case "Visual Studio 2013 Dark"
                UserInfo.TemaActual = NUI.ColorScheme.Black
            Case "VS2010"
                UserInfo.TemaActual = NUI.ColorScheme.IceBlue 'VS2010
            Case "Seven Classic"
                UserInfo.TemaActual = NUI.ColorScheme.UpperHouse
            Case "Office 2010 Blue"
                UserInfo.TemaActual = NUI.ColorScheme.Obsidian ' office2010 azul
            Case "Visual Studio 2013 Blue"
                UserInfo.TemaActual = NUI.ColorScheme.IceBlue
            Case "Office 2010 Silver"
                UserInfo.TemaActual = NUI.ColorScheme.UpperHouse ' Clear
            Case Else
                UserInfo.TemaActual = NUI.ColorScheme.UpperHouse
        End Select

    End Sub

    ''' <summary>
    ''' Walks the control tree five levels deep, from the form's children down through four nested
    ''' Controls collections. Every NListBox found gets fontCalibri9 with ColumnOnLeft off, and
    ''' every Label gets fontCalibri9bold. Controls nested deeper are not visited. All members are
    ''' reached through late binding, matched on the full type name.
    ''' </summary>
    Public Sub SetTipoLetraToForm(ByRef frm As Form)
        For Each ctrl In frm.Controls
            For Each cont In ctrl.Controls
                For Each cont2 In cont.Controls
                    For Each Cont3 In cont2.Controls

                        For Each Ctrl1 In Cont3.Controls
                            If Ctrl1.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                                Ctrl1.Font = fontCalibri9
                                Ctrl1.ColumnOnLeft = False
                            End If
                            If Ctrl1.GetType.ToString = "System.Windows.Forms.Label" Then
                                Ctrl1.Font = fontCalibri9bold
                            End If
                        Next


                        If Cont3.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                            Cont3.Font = fontCalibri9
                            Cont3.ColumnOnLeft = False
                        End If
                        If Cont3.GetType.ToString = "System.Windows.Forms.Label" Then
                            Cont3.Font = fontCalibri9bold
                        End If
                    Next
                    If cont2.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                        cont2.Font = fontCalibri9
                        cont2.ColumnOnLeft = False
                    End If
                    If cont2.GetType.ToString = "System.Windows.Forms.Label" Then
                        cont2.Font = fontCalibri9bold
                    End If
                Next

                If cont.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then
                    cont.Font = fontCalibri9
                    cont.ColumnOnLeft = False
                End If

                If cont.GetType.ToString = "System.Windows.Forms.Label" Then
                    cont.Font = fontCalibri9bold
                End If


            Next
            If ctrl.GetType.ToString = "Nevron.UI.WinForm.Controls.NListBox" Then

                ctrl.Font = fontCalibri9
                ctrl.ColumnOnLeft = False
            End If
            If ctrl.GetType.ToString = "System.Windows.Forms.Label" Then
                ctrl.Font = fontCalibri9bold
            End If

        Next

    End Sub

    ''' <summary>
    ''' Clears the list, then selects every item whose text equals one of the user's stored 'TIPO
    ''' MATRICULA' values. Duplicate item texts are all selected. The control is used late-bound as
    ''' Object, so it must expose Items and SetSelected.
    ''' </summary>
    Public Sub seleccionarTipoMatriculaUsuario(ByRef Lst As Control)
        Dim lst1 As Object = Lst

        ' A failure here is swallowed, so a list without UnselectAll still gets the stored
        ' selections added to whatever was already selected.
        Try
            lst1.UnselectAll()
        Catch ex As Exception

        End Try
        Dim sql_str As String

        sql_str = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline " & _
                    "WHERE  IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and  PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
                    "and  Product='" & Replace(UserInfo.Product, "'", "''") & "' and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' and  Tipo='TIPO MATRICULA'"

        Dim Ds_Matricula As New System.Data.DataSet
        Ds_Matricula = PELRAVEL_Base.WebDs.MyReader(sql_str, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        If Ds_Matricula.Tables("Table").Rows.Count > 0 Then

            For i As Integer = 0 To Ds_Matricula.Tables("Table").Rows.Count - 1
                For k = 0 To lst1.Items.Count - 1
                    If lst1.Items(k).ToString = Ds_Matricula.Tables("Table").Rows(i)(0).ToString Then
                        lst1.SetSelected(k, True)
                    End If
                Next

            Next
        End If

    End Sub

    ''' <summary>
    ''' Same flow as seleccionarTipoMatriculaUsuario but for the 'CANALES' values, clearing the list
    ''' before applying them.
    ''' </summary>
    Public Sub seleccionarCanalesUsuario(ByRef Lst As Control)
        Dim lst1 As Object = Lst

        Try
            lst1.UnselectAll()
        Catch ex As Exception

        End Try
        Dim sql_str As String

        sql_str = "SELECT VALOR FROM administracionOnline.dbo.usrOpcionesOnline " & _
                    "WHERE  IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and  PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' " & _
                    "and  Product='" & Replace(UserInfo.Product, "'", "''") & "' and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' and  Tipo='CANALES'"

        Dim Ds_Canales As New System.Data.DataSet
        Ds_Canales = PELRAVEL_Base.WebDs.MyReader(sql_str, True, "YOUR_SERVICE_KEY", "Table", UserInfo.DataBase)

        If Ds_Canales.Tables("Table").Rows.Count > 0 Then

            For i As Integer = 0 To Ds_Canales.Tables("Table").Rows.Count - 1
                For k = 0 To lst1.Items.Count - 1
                    If lst1.Items(k).ToString = Ds_Canales.Tables("Table").Rows(i)(0).ToString Then
                        lst1.SetSelected(k, True)
                        ' Stops at the first matching item for each stored value, so if the list
                        ' repeats a text, only its first occurrence is selected.
                        Exit For
                    End If
                Next

            Next

        End If
    End Sub

End Module
