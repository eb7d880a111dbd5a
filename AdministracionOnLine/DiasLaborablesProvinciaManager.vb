' Wraps a per-province working-day DAO behind a lazily created single instance, which is the only
' way to get an object because the constructor is private. Only the count of working days already
' passed in the month is offered.
Imports PELRAVEL_Base

Public Class DiasLaborablesProvinciaManager
    Inherits LoggerHelper

#Region "Attributes"

    Private diaslaborablesDAO As DiasLaborablesProvinciaDAO

    Public Const LABORABLE_CONST As String = "1"
    Public Const FESTIVO_CONST As String = "0"

    Private Shared FInstance As DiasLaborablesProvinciaManager = Nothing

#End Region

#Region "Constructors"

    Private Sub New()

        diaslaborablesDAO = New DiasLaborablesProvinciaDAO

    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Instance()
        Get
            If (FInstance Is Nothing) Then
                FInstance = New DiasLaborablesProvinciaManager()
            End If
            Return FInstance
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The province must be given, since there is no default; incluirDia decides whether fecha
    ''' itself is counted.
    ''' </summary>
    Public Function getDiasPasadosLaborablesEnMes(ByVal fecha As String, incluirDia As Boolean, ByVal provincia As String) As Integer

        Return diaslaborablesDAO.selectDiasPasadosLaborablesEnMes(fecha, incluirDia, provincia)

    End Function

#End Region

End Class
