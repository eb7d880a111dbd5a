' Sets up DevExpress grid views: the popup edit form, binding a DataTable with display options and
' column widths, and group and total summaries. cargarDataGridDesdeDataTable binds the data first,
' so the columns exist before widths are set by name. The summary helpers look columns up by name
' and expect them to be already bound.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports PELRAVEL_Base

Module GridBase

    ''' <summary>
    ''' Configures the edit form to open on Enter or F2, with the given caption format, column count
    ''' and popup width. MasterDetail switches master view mode on or off.
    ''' </summary>
    Public Sub configurarEditForm(Gridv As GridView, FormCaption As String, EditFormColumnCount As Integer,
                           EditFormWidth As Integer, Optional MasterDetail As Boolean = False)
        Try

            With Gridv
                With Gridv.OptionsEditForm
                    .ActionOnModifiedRowChange = EditFormModifiedAction.Edit
                    .FormCaptionFormat = FormCaption ' "CreandoItem:"
                    .EditFormColumnCount = EditFormColumnCount
                    .PopupEditFormWidth = EditFormWidth
                    .ShowOnEnterKey = DevExpress.Utils.DefaultBoolean.True
                    .ShowOnF2Key = DevExpress.Utils.DefaultBoolean.True
                End With
                .OptionsDetail.EnableMasterViewMode = MasterDetail
            End With
        Catch ex As Exception
            Throw ex

        End Try
    End Sub


    ''' <summary>
    ''' Binds dt and sets the view so it blocks adding and deleting rows. Cell editing is not
    ''' changed here.
    ''' </summary>
    Public Sub cargarDataGridDesdeDataTable(dt As DataTable, Gridc As GridControl, Gridv As GridView, Optional ShowGroupPanel As Boolean = True,
                                            Optional ListColumnWidth As List(Of ColumnWidth) = Nothing)
        Try


            With Gridv ' Dev Express lo nombra con su def , con la Otra hay qu cerarlo

                .OptionsView.ShowViewCaption = False
                .ViewCaption = Nothing
                ' The data source has to be set before the width loop, because the view's columns
                ' come from dt's columns.
                Gridc.DataSource = dt
                With Gridv
                    ' With auto width off, the widths set below are kept, and the horizontal
                    ' scrollbar appears when their sum exceeds the view.
                    .OptionsView.ColumnAutoWidth = False
                    .OptionsView.ShowGroupPanel = ShowGroupPanel
                    .OptionsView.ShowFooter = True
                    .OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
                    .OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
                    .HorzScrollVisibility = ScrollVisibility.Auto
                    ' With a width list, only the listed columns are sized, and each name must
                    ' match a bound column. Without a list, BestFitColumns sizes every column to
                    ' its content.
                    If ListColumnWidth IsNot Nothing Then
                        For Each item As ColumnWidth In ListColumnWidth
                            .Columns(item.NombreColumna).Width = item.ColumnaWidth
                        Next

                    Else
                        .BestFitColumns()
                    End If
                End With
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Adds a group summary of the given type for the column and shows it under that column in
    ''' every group footer. Each call adds one more item, so calling twice shows two summaries.
    ''' </summary>
    Public Sub aplicarGroupSummary(ByRef gv As GridView, ByVal type As DevExpress.Data.SummaryItemType, nombreColumna As String)
        gv.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways
        ' create group summary
        Dim groupCountItem As New GridGroupSummaryItem()
        groupCountItem.FieldName = nombreColumna
        groupCountItem.SummaryType = type
        groupCountItem.ShowInGroupColumnFooter = gv.Columns(nombreColumna)
        ' c2 formats currency with two decimals in the current culture: 1234.5 gives "Total
        ' $1,234.50" under en-US.
        groupCountItem.DisplayFormat = "Total {0:c2}"

        gv.GroupSummary.Add(groupCountItem)
        gv.GridControl.Refresh()
    End Sub

    ''' <summary>
    ''' Sets the column's footer total. It shows only when the view's footer is on, which
    ''' cargarDataGridDesdeDataTable turns on. The column name is stored in Tag.
    ''' </summary>
    Public Sub singleTotalSummary(ByRef gv As GridView, ByVal type As DevExpress.Data.SummaryItemType, nombreColumna As String,
                                  ByVal displayFormat As String)
        Dim column As DevExpress.XtraGrid.Columns.GridColumn = gv.Columns(nombreColumna)
        column.SummaryItem.SummaryType = type
        column.SummaryItem.DisplayFormat = displayFormat
        column.SummaryItem.Tag = nombreColumna
    End Sub

End Module
