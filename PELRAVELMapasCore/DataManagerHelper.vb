' Copies values and labels from a colorize model's source table into the rows of a map data table,
' matching each map row to a source row by key. The source table's primary key is set on the
' model's key column, and each map row's key is looked up with Rows.Find. The matched values go
' into the map row's Valor and Etiqueta columns, which the vector layers turn into shape
' attributes.
Imports DevExpress.Utils
Imports DevExpress.XtraMap

Public Class DataManagerHelper

    Public Shared Sub ActualizarDatosSQL(ByRef _MapaDT As DataTable, colorize As ColorizeModel, itemName As String)
        Dim SourceKeyColumnName As String = colorize.SourceKeyColumnName
        Dim LabelColumnName As String = colorize.LabelColumnName
        Dim ValueColumnName As String = colorize.ValueColumnName
        Dim PercentColumnName As String = colorize.PercentColumnName

        Dim ShowNameOnLabel As Boolean = colorize.ShowNameOnLabel
        Dim ShowValueOnLabel As Boolean = colorize.ShowValueOnLabel
        Dim ShowPercentOnLabel As Boolean = colorize.ShowPercentOnLabel

        Dim label As String = Nothing

        If _MapaDT IsNot Nothing Then
            Try
                Using dt As DataTable = colorize.DataSource
                    ' Setting the key fails if the key column holds duplicate or null values; Find
                    ' then matches the map row's key text against it.
                    dt.PrimaryKey = New DataColumn() {dt.Columns(SourceKeyColumnName)}
                    For Each itm As DataRow In _MapaDT.Rows

                        ' Valor is cleared first, so a row whose key is null or has no match ends
                        ' with no value rather than a stale one.
                        itm("Valor") = DBNull.Value
                        Dim key As String = If(itm.IsNull(itemName), Nothing, CStr(itm(itemName)))

                        If key IsNot Nothing Then

                            Dim rowFinded As DataRow = dt.Rows.Find(key)
                            If rowFinded IsNot Nothing Then

                                itm("Valor") = rowFinded(ValueColumnName)

                                If ShowNameOnLabel = True Then
                                    label = rowFinded(LabelColumnName)
                                    If ShowValueOnLabel = True And Not String.IsNullOrEmpty(ValueColumnName) Then
                                        label = String.Format("{0} : {1:0}", rowFinded(LabelColumnName), rowFinded(ValueColumnName))
                                    End If

                                    ' This is assigned after the value format, so when both flags
                                    ' are set the percent form wins; a source percent of 25
                                    ' becomes 0.25 and prints as 25.00 with the culture's percent
                                    ' sign.
                                    If ShowPercentOnLabel = True And Not String.IsNullOrEmpty(PercentColumnName) Then
                                        label = String.Format("{0} : {1:P2}", rowFinded(LabelColumnName), rowFinded(PercentColumnName) / 100)
                                    End If

                                    If Not String.IsNullOrEmpty(label) Then
                                        itm("Etiqueta") = label
                                    End If

                                End If
                            End If
                        End If


                    Next
                End Using

            Catch ex As Exception
                Throw
            End Try

        End If
    End Sub

End Class
