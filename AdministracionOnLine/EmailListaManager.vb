''' <summary>
''' Returns, as a DataTable, the email list the DAO stores for a report id. A lazily created shared
''' instance owns the DAO, and the private constructor leaves Instance as the only way to get one.
''' </summary>
Public Class EmailListaManager

#Region "Attributes"

    Private emailListaDAO As EmailListaDAO

    Private Shared FInstance As EmailListaManager = Nothing

#End Region

#Region "Constructors"

    Private Sub New()

        emailListaDAO = New EmailListaDAO

    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Instance()
        Get
            If (FInstance Is Nothing) Then
                FInstance = New EmailListaManager()
            End If
            Return FInstance
        End Get
    End Property

#End Region

#Region "Methods"

    Public Function GetListaCorreo(ByVal idReport As Integer) As DataTable

        Return emailListaDAO.GetListaCorreo(idReport)

    End Function

#End Region

End Class
