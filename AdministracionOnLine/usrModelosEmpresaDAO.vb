Public Class UsrModelosEmpresaDAO
    Inherits SqlBase

    Private Const MODELOS As String = " select * from administracionOnline.dbo.usrDefModelosEmpresa where empresa = @empresa "
    Public Function getModelosEmpresa(empresa As String) As DataTable
        Try
            Dim dt As DataTable = getDataTable(MODELOS, {"empresa"}, {empresa})
            Return dt
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
