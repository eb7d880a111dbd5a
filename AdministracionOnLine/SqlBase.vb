''' <summary>
''' Holds the shared connection settings for the DAO classes shown. Its constructor gives the
''' inherited base an application name plus a development and a production connection string. Those
''' DAO classes run their queries through the base's getDataTable.
''' </summary>
Public Class SqlBase
    Inherits PELRAVEL_Base.SqlBase

#Region "CONSTANTES"
    Private Const APP_CONFIG_NAME As String = "AdministracionOnLine"
    Private Const APP_PRD_CONNECTION_STRING As String = "Data Source=192.168.2.195,5033;Initial Catalog=master;Persist Security Info=True;User ID=sa;Password=<PASSWORD>; Connection Timeout=0"
    Private Const APP_DEV_CONNECTION_STRING As String = "Data Source=192.168.2.196,5033;Initial Catalog=master;Persist Security Info=True;User ID=sa;Password=<PASSWORD>; Connection Timeout=0"
#End Region

    Public Sub New()
        MyBase.New(APP_CONFIG_NAME, APP_DEV_CONNECTION_STRING, APP_PRD_CONNECTION_STRING)
    End Sub
End Class
