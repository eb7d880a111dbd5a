' Fills the form's filter list boxes from database queries and clears their selections or contents
' in a chain order. Each loader builds a SQL string scoped to the current user's id, password,
' product and database, runs it through WebDs.MyReader, and copies the first column of the
' returned "Table" into one list box. ClearLst and VaciarListas both work from the comma-separated
' control names in lstList, matching them against list boxes placed directly on Dev_TabProducto.
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports SIMMIX_COBERTURAS.ModuloMapa
Imports DevExpress
Imports NorraNix
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraMap
Imports DalroVan
Imports PELRAVEL_Base

Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Cargar Listas"

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal; for example
    ''' O'Brien becomes O''Brien.
    ''' </summary>
    Private Shared Function SqlTexto(valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Lists distinct bodytype values from the datos table, limited to cars whose pricarid belongs
    ''' to the current segmentation (idSeg) and to markets the user is registered for. Results are
    ''' sorted by that column.
    ''' </summary>
    Private Sub CargarLicencias()
        Dim strSQL As String
        Dim dsLicencia As New DataSet
        Dim ind As Integer
        Dim ctlLic As ListBoxControl

        strSQL = "Select distinct bodytype as licencias " &
        "from [" & UserInfo.DataBase & "].dbo.datos d,administracionOnline.dbo.usrMercadosOnline m,[" & UserInfo.DataBase & "].dbo.SEG_ID_SEGMENTACIONES s  " &
        "where m.iduser='" & SqlTexto(UserInfo.IdUser) & "' " &
        "and m.passuser='" & SqlTexto(UserInfo.PassUser) & "' " &
        "and m.Product='" & SqlTexto(UserInfo.Product) & "' " &
        "and m.BbDd='" & SqlTexto(UserInfo.DataBase) & "'  " &
        "and s.id_seg=" & UserInfo.idSeg & "  " &
        "AND S.MERCADO=M.MERCADO " &
        "and s.pricarid=d.pricarid " &
        "order by 1"

        dsLicencia = WebDs.MyReader(strSQL, True, "YOUR_WEB_KEY", "Table", UserInfo.DataBase)

        ctlLic = Dev_LstLicencias
        With ctlLic
            .Items.Clear()
            ' With no rows the list box stays empty, but its selection is still cleared below.
            If dsLicencia.Tables("Table").Rows.Count > 0 Then
                For ind = 0 To dsLicencia.Tables("Table").Rows.Count - 1
                    ctlLic.Items.Add(dsLicencia.Tables("Table").Rows(ind).Item(0).ToString)
                Next
            End If
            .UnSelectAll()
        End With


    End Sub

    ''' <summary>
    ''' Loads the markets of segmentation idSeg that the user is also registered for, ordered by
    ''' posmercado rather than by name.
    ''' </summary>
    Private Sub CargarMercados()
        Dim strSQL As String
        Dim ind As Integer
        Dim ctlLic As ListBoxControl
        Dim dsMercado As New DataSet


        strSQL =
        "SELECT sis.MERCADO FROM " _
        & "(select distinct mercado from [" & UserInfo.DataBase & "].dbo.Seg_Id_Segmentaciones WHERE ID_SEG = " & UserInfo.idSeg & ") sis," _
        & "administracionOnline.dbo.usrMercadosOnline umo " _
        & "WHERE sis.MERCADO=umo.Mercado and umo.IdUser = '" & SqlTexto(UserInfo.IdUser) & "' " _
        & "and umo.passuser='" & SqlTexto(UserInfo.PassUser) & "' " _
        & "and umo.Product='" & SqlTexto(UserInfo.Product) & "' " _
        & "and umo.BbDd='" & SqlTexto(UserInfo.DataBase) & "' " _
        & "order by posmercado"

        dsMercado = WebDs.MyReader(strSQL, True, "YOUR_WEB_KEY", "Table", UserInfo.DataBase)

        ctlLic = Dev_LstMercado
        With ctlLic
            .Items.Clear()
            If dsMercado.Tables("Table").Rows.Count > 0 Then
                For ind = 0 To dsMercado.Tables("Table").Rows.Count - 1
                    ctlLic.Items.Add(dsMercado.Tables("Table").Rows(ind).Item(0).ToString)
                Next
            End If
        End With
        Me.Dev_LstMercado.UnSelectAll()


    End Sub

    ''' <summary>
    ''' Loads the SEGCC section ids registered for the user, sorted by id. Unlike the other loaders,
    ''' it does not clear the list box's selection.
    ''' </summary>
    Private Sub CargarSegCC()

        Dim strSQL As String
        Dim ind As Integer
        Dim ctlLic As ListBoxControl
        Dim dsSegCC As New DataSet

        strSQL =
            "Select id from administracionOnline.dbo.usrTramosOnline " _
            & "where iduser='" & SqlTexto(UserInfo.IdUser) & "' " _
            & " and passuser='" & SqlTexto(UserInfo.PassUser) & "' " _
            & " and product='" & SqlTexto(UserInfo.Product) & "' and bbdd='" & SqlTexto(UserInfo.DataBase) & "' and tipo='SEGCC' order by id"


        dsSegCC = WebDs.MyReader(strSQL, True, "YOUR_WEB_KEY", "Table", UserInfo.DataBase)

        ctlLic = Dev_LstSegCC
        With ctlLic
            .Items.Clear()
            If dsSegCC.Tables("Table").Rows.Count > 0 Then
                For ind = 0 To dsSegCC.Tables("Table").Rows.Count - 1
                    ctlLic.Items.Add(dsSegCC.Tables("Table").Rows(ind).Item(0).ToString)
                Next
            End If
        End With

    End Sub

#End Region

#Region "reset TODOS"

    ''' <summary>
    ''' Clears ultimaConsulta and unselects every list box named in lstList, leaving items in place.
    ''' For products 2wm and 2wm_2012, licences and markets keep their selection; for every other
    ''' product, only markets do.
    ''' </summary>
    Private Sub ClearLst()
        ultimaConsulta = ""
        Dim lst() As String = Nothing

        If UserInfo.Product = "2wm" Or UserInfo.Product = "2wm_2012" Then

            ' Replace is case-sensitive and needs the exact text with its trailing commas. For
            ' example, "Dev_LstLicencias,Dev_LstMercado,Dev_LstX" reduces to "Dev_LstX".
            lst = Split(Replace(lstList, "Dev_LstLicencias,Dev_LstMercado,", "", 1, -1, CompareMethod.Binary), ",") 'se cambio para q el lst x default ya traiga las segmentaciones en 2wm 
        Else
            lst = Split(Replace(lstList, "Dev_LstMercado,", "", 1, -1, CompareMethod.Binary), ",")
        End If

        For Each item In lst
            For Each ctlList In Me.Dev_TabProducto.Controls
                If ctlList.GetType().ToString = "DevExpress.XtraEditors.ListBoxControl" Then
                    ' Dev_LstSegCC keeps its selection even when lstList names it.
                    If ctlList.name = item AndAlso ctlList.name <> "Dev_LstSegCC" Then
                        ctlList.UnSelectAll()
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Empties the items of every list box from a start position to the end of lstList, so lists
    ''' after the one the user changed are reloaded. By default, clearing starts at the name after
    ''' senderName. With beginInIt, it starts at senderName itself.
    ''' </summary>
    Private Sub VaciarListas(senderName As String, Optional beginInIt As Boolean = False)
        Dim lst() As String
        Dim itemKeyStart As Boolean = False
        lst = Split(lstList, ",")
        Dim itemNameLimpiar As String = ""
        For ind As Integer = 0 To UBound(lst)
            If senderName = lst(ind) Then

                If beginInIt = True Then
                    itemNameLimpiar = lst(ind)
                    Exit For
                Else
                    itemNameLimpiar = lst(ind + 1)
                    Exit For
                End If
            End If
        Next


        For Each item In lst
            ' Once the start name is seen, the flag stays set, so every later name in lstList is
            ' cleared as well.
            If item = itemNameLimpiar Then itemKeyStart = True
            If itemKeyStart Then
                For Each ctlList In Me.Dev_TabProducto.Controls
                    If ctlList.GetType().ToString = "DevExpress.XtraEditors.ListBoxControl" Then
                        If ctlList.name = item Then
                            ctlList.items.clear()
                        End If
                    End If
                Next
            End If
        Next

    End Sub

#End Region

#Region "Developers"


#End Region

#Region "Agregados"

#End Region

End Class
