Imports _WM
Imports PELRAVEL_Base

''' <summary>
''' Products (versions) of galvalia_2012 by brand and model, read from its product table datos.
''' </summary>
Public Class ProductoDAO
    Inherits _WM.SqlBase

    Private Const SELECT_PRODUCTO_MARCA_MODELO As String = "SELECT * FROM [galvalia_2012].dbo.datos WHERE marca=@marca AND modelo=@modelo"

    Friend Function getproductoByMarcaAndModelo(marca As String, modelo As String) As List(Of Producto)
        Try
            Return dataTableToListOfCustomType(Of Producto)(getDataTable(SELECT_PRODUCTO_MARCA_MODELO, {"marca", "modelo"}, {marca, modelo}))
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
