' Wraps two calls to a remote HTTP service behind one lazily created shared instance. The first
' sends a report model's option and date range as a positional parameter list, and the second
' forwards a single typed value. Both return the response string as received and rethrow any
' failure to the caller.
Imports PELRAVEL_Base

Public Class InformeRedModifValviviaManager
    Private httpManager As HttpManager = New HttpManager()

    Private Shared EInstance As InformeRedModifValviviaManager = Nothing

    ''' <summary>
    ''' The property is typed as Object, so callers must cast it to reach the methods.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As Object
        Get
            If (EInstance Is Nothing) Then
                EInstance = New InformeRedModifValviviaManager()
            End If

            Return EInstance
        End Get
    End Property
    Public Function getRedModificada_Valvivia(o_redesModel As InformeRedModifValviviaModel) As String
        Try
            Dim alParameters As System.Collections.ArrayList
            alParameters = New System.Collections.ArrayList
            ' The service receives the values by position: option first, then start date, then end
            ' date.
            alParameters.Add(o_redesModel.opcion)
            alParameters.Add(o_redesModel.fechaDesde)
            alParameters.Add(o_redesModel.fechaHasta)
            Return (httpManager.GetString("GALVALIA/galvaliaDesarrolloRed/getRedModificada_Valvivia", alParameters, Nothing))
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function get_VarCubo_RedModificada_Valvivia(o_tipo As StringModel) As String
        Try
            Return (httpManager.GetString("GALVALIA/galvaliaDesarrolloRed/get_VarCubo_RedModificada_Valvivia", o_tipo, Nothing))
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
