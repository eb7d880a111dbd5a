''' <summary>
''' Binds the given table to the grid, pointing the tile column at the chosen field, and turns on
''' tile arrival animation.
''' </summary>
Public Class UC_TileMenu

    Public Sub cargaTileMenu(ByVal dt As DataTable, ByVal fieldName As String)
        Try
            Me.colDATA.FieldName = fieldName
            With Grd
                .BeginUpdate()
                .DataSource = dt
                .EndUpdate()
            End With
            TileView.AnimateArrival = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
