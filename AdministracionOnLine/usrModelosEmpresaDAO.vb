''' <summary>
''' Returns every usrDefModelosEmpresa row for one company, filtered through a parameter, and
''' rethrows any query failure.
''' </summary>
Public Class UsrModelosEmpresaDAO
    Inherits SqlBase

    Private Const MODELOS As String = " select * from administracionOnline.dbo.usrDefModelosEmpresa where empresa = @empresa "
    Public Function getModelosEmpresa(empresa As String) As DataTable
        Try
            Return getDataTable(MODELOS, {"empresa"}, {empresa})
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
