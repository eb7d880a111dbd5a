''' <summary>
''' Looks up an application's VERSION and ACT_OBLIGATORIA from VERSIONES by its name, taken from the
''' StringModel's Str, logging the message before rethrowing any failure.
''' </summary>
Friend Class VersionesDao
    Inherits SqlBase

    Private Const SELECT_VERSION As String = "SELECT VERSION, ACT_OBLIGATORIA
                                              FROM [administracionOnline].[dbo].[VERSIONES]
                                              WHERE APP=@App"
    Public Function getVersion(o_aplicacion As PELRAVEL_Base.StringModel) As DataRow
        Try
            Return Me.getDataRow(SELECT_VERSION, {"APP"}, {o_aplicacion.Str})
        Catch ex As Exception
            PELRAVEL_Base.LoggerHelper.Error(ex.Message)
            Throw
        End Try
    End Function

End Class
