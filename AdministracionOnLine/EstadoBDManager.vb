' Reports whether a product's data is being updated, either by asking EstadoBDDAO for a status
' text and reading an exact "SI" as True, or by asking an HTTP endpoint. A single lazily created
' instance holds the DAO.
Imports PELRAVEL_Base

Public Class EstadoBDManager
    Inherits LoggerHelper

#Region "Attributes"

    Private dcDAO As EstadoBDDAO

    Private Shared FInstance As EstadoBDManager = Nothing

#End Region

#Region "Constructors"

    Private Sub New()

        dcDAO = New EstadoBDDAO()

    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Instance
        Get
            If (FInstance Is Nothing) Then
                FInstance = New EstadoBDManager()
            End If
            Return FInstance
        End Get
    End Property

#End Region

#Region "Methods"

    Public Function estaActualizandoProducto(ByVal producto As String) As Boolean

        ' CompareTo must return 0 against "SI" for a True result; "si", "NO" or any other answer
        ' gives False.
        If dcDAO.estaActualizandoProducto(producto).CompareTo("SI") = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function estaActualizandoProductoPrev(ByVal producto As String) As Boolean

        If dcDAO.estaActualizandoProductoPrev(producto).CompareTo("SI") = 0 Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Same check, with the product key fixed to "galvalia_2012".
    ''' </summary>
    Public Function estaActualizandoProducto4wm_2012() As Boolean

        If dcDAO.estaActualizandoProducto("galvalia_2012").CompareTo("SI") = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function estaActualizandoProducto4wm_2012API() As Boolean

        Dim valReturn As Boolean

        Try

            ' The endpoint's reply is deserialized to Boolean. Any failure in the request or the
            ' conversion gives False, so an unreachable service reads as not updating.
            valReturn = JsonHelper.JsonConvertDeserializeObject(
                            HttpManager.Instance.GetBoolean(
                                        "AdministracionOnLine/EstadoBD/estaActualizandoProducto4wm_2012", Nothing, Nothing),
                            GetType(Boolean))

        Catch ex As Exception

            valReturn = False

        End Try

        Return valReturn

    End Function

#End Region

End Class
