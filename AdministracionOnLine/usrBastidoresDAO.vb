''' <summary>
''' Reads brand and start-date settings from usrBastidores for one user, product and database.
''' getMarcasBastidor returns the raw marcas rows, and getDateBastidor turns the earliest start year
''' and month into a date string.
''' </summary>
Public Class usrBastidoresDAO
    Inherits SqlBase

    Const MARCASBASTIDORESDELUSUARIO As String = "
            SELECT marcas from administracionOnline.dbo.usrBastidores 
                 WHERE iduser=@idUser
                   AND Product=@product
                   AND BbDd=@dataBase "


    ''' <summary>
    ''' TOP 1 with ORDER BY 1,2 picks the earliest AnoDesde and then MesDesde. The month is
    ''' left-padded with replicate, so 3 becomes '03' and the two-digit strings sort correctly.
    ''' </summary>
    Const DATEBASTIDORUSUARIO As String = "
            SELECT top 1 AnoDesde,replicate('0',2-LEN(cast( MesDesde as varchar)))+CAST( MesDesde as varchar) AS MesDesde
                FROM administracionOnline.dbo.usrBastidores 
                WHERE iduser=@idUser and
                Product=@product and
                BbDd=@dataBase  order by 1,2"

    Friend Function getMarcasBastidor(idUser As String, product As String, dataBase As String) As DataTable
        Try
            Return getDataTable(MARCASBASTIDORESDELUSUARIO, {"idUser", "Product", "dataBase"}, New Object() {idUser, product, dataBase})
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getDateBastidor(idUser As String, product As String, dataBase As String) As String
        Dim date_bastidor As String

        Try
            Dim dt_bastidor As DataTable = getDataTable(DATEBASTIDORUSUARIO, {"idUser", "Product", "dataBase"}, New Object() {idUser, product, dataBase})

            If dt_bastidor.Rows.Count > 0 Then
                ' Column 1 is the padded month and column 0 the year, giving the form "01/MM/YYYY"
                ' with the day fixed at 01; no row gives "".
                date_bastidor = "01/" & dt_bastidor.Rows(0).Item(1).ToString & "/" & dt_bastidor.Rows(0).Item(0).ToString
            Else
                date_bastidor = ""
            End If

            Return date_bastidor
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
