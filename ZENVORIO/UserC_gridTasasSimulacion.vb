' Formats the grvGeotipos grid's display text for chosen columns, with the same rules as the rates
' grid but with the reference columns named "Ventas España" and "Pob.España".
' CustomColumnDisplayText runs for each cell, and only the field name decides which format
' applies, while the stored values stay unchanged.
Imports DevExpress.XtraGrid.Views.Grid

Public Class UserC_gridTasasSimulacion

#Region "'Variables y Propiedades'"


#End Region

#Region "'Métodos y Funciones'"


#End Region

#Region "'Eventos'"

    Private Sub UserC_gridTasas_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    Private Sub grvGeotipos_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles grvGeotipos.CustomColumnDisplayText
        ' Sales and population columns drop decimals with n0 rounding: 987654.5 displays as
        ' "987,654" under an English culture, since the midpoint rounds to even.
        If e.Column.FieldName = "Ventas España" OrElse e.Column.FieldName = "Ventas Selec." OrElse e.Column.FieldName = "Pob.España" OrElse e.Column.FieldName = "Pob.Selec.Text" Then
            If Not e.ListSourceRowIndex = Integer.MinValue Then
                ' Nothing and DBNull convert to "", which leaves empty cells with their default
                ' text.
                If Convert.ToString(e.Value) <> "" Then
                    Dim num As Decimal = Convert.ToDecimal(e.Value)
                    e.DisplayText = String.Format("{0,0:n0}", num)
                End If
            End If
        ElseIf e.Column.FieldName = "Tasa Selec." Then
            If Not e.ListSourceRowIndex = Integer.MinValue Then
                If Convert.ToString(e.Value) <> "" Then
                    Dim num As Decimal = Convert.ToDecimal(e.Value)
                    ' Two decimals for the rate: 0.456 shows as "0.46".
                    e.DisplayText = String.Format("{0,0:n2}", num)
                End If
            End If
        ElseIf e.Column.FieldName = "Diferencia" Then
            If Not e.ListSourceRowIndex = Integer.MinValue Then
                If Convert.ToString(e.Value) <> "" Then

                    ' The value's own ToString is used unformatted, so 7 shows as "7%" and 7.125
                    ' as "7.125%".
                    e.DisplayText = e.Value.ToString() & "%"
                End If
            End If

        End If


    End Sub
#End Region

End Class
