Imports PELRAVEL_Base
Public Class CanalSubcanalManager
    Inherits LoggerHelper

        Private dcDAO As CanalSubcanalDAO

        Private Sub New()
            Me.dcDAO = New CanalSubcanalDAO()
        End Sub
        Private Shared FInstance As CanalSubcanalManager = Nothing
        Public Shared ReadOnly Property Instance()
            Get
                If FInstance Is Nothing Then
                    FInstance = New CanalSubcanalManager
                End If
                Return FInstance
            End Get
        End Property
        Public Function getCanalesSubcanales() As DataTable
            Return dcDAO.getCanalesSubcanales()
        End Function
        Public Function getDistinctCanalesDesgsubcanalByProduct(product As String) As DataTable
            Try
                ' Loads the full table on each call and filters it in memory by the PRODUCT
                ' column.
                Dim source As DataTable = getCanalesSubcanales()
                Dim query = From dat In source
                                 Where dat.Field(Of String)("PRODUCT") = product
                ' CopyToDataTable throws on an empty sequence, so with no match an empty clone
                ' keeps the columns and the removals below still succeed.
                Dim dataRows As DataTable = If(query.Any(), query.CopyToDataTable, source.Clone())
                dataRows.Columns.Remove("PRODUCT")
                dataRows.Columns.Remove("SUBCANAL")
                dataRows.Columns.Remove("RENTING")
                ' ToTable(True) drops duplicate rows over the remaining columns, giving each
                ' distinct combination once.
                Return dataRows.DefaultView.ToTable(True)
            Catch ex As Exception
                ' Any failure, such as a missing column, is logged and reported as Nothing instead
                ' of thrown.
                LoggerHelper.Error(ex.Message)
                Return Nothing
            End Try
        End Function
    End Class
