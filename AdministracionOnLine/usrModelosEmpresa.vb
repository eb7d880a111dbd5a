''' <summary>
''' Turns a company's model rows from UsrModelosEmpresaDAO into a batch of SQL UPDATE statements
''' that set modelo to MODELONEW in the #DatosD table. Instance hands out a shared DAO, not this
''' class.
''' </summary>
Public Class UsrModelosEmpresa
    Private d_usrModelosEmpresa As UsrModelosEmpresaDAO

    Sub New()
        Me.d_usrModelosEmpresa = New UsrModelosEmpresaDAO
    End Sub

    Private Shared _Instance As UsrModelosEmpresaDAO
    Public Shared ReadOnly Property Instance() As UsrModelosEmpresaDAO
        Get
            If _Instance Is Nothing Then
                _Instance = New UsrModelosEmpresaDAO
            End If
            Return _Instance
        End Get
    End Property

    Public Function getModelosEmpresa(ByVal empresa As String) As String
        Try
            Dim dModelosEmpresa As New DataTable
            Dim query As String = Nothing

            dModelosEmpresa = d_usrModelosEmpresa.getModelosEmpresa(empresa)

            If dModelosEmpresa.Rows.Count > 0 Then
                For i As Integer = 0 To dModelosEmpresa.Rows.Count - 1
                    ' Single quotes in each value are doubled so they stay inside the SQL
                    ' literals. Example: MARCA X, MODELO A and MODELONEW B'C produce UPDATE
                    ' #DatosD set modelo='B''C' WHERE MARCA='X' and modelo='A'.
                    query &= String.Format(" UPDATE #DatosD set modelo='{0}' WHERE MARCA='{1}' and modelo='{2}' ",
                                                   dModelosEmpresa.Rows(i)("MODELONEW").ToString().Replace("'", "''"), dModelosEmpresa.Rows(i)("MARCA").ToString().Replace("'", "''"), dModelosEmpresa.Rows(i)("MODELO").ToString().Replace("'", "''"))
                Next
            End If

            ' With no rows, query is still Nothing, so the caller gets Nothing rather than an
            ' empty string.
            getModelosEmpresa = query
        Catch ex As System.Exception
            Throw
        End Try

    End Function
End Class
