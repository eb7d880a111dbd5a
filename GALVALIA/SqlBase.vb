''' <summary>
''' Passes the GALVALIA configuration name and a development and a production connection string to
''' the PELRAVEL_Base.SqlBase constructor. Data-access classes such as RedesDAO inherit it and reach
''' the database through that base.
''' </summary>
Public Class SqlBase
    Inherits PELRAVEL_Base.SqlBase
    Private Const APP_CONFIG_NAME As String = "GALVALIA"
    Private Const APP_PRD_CONNECTION_STRING As String = "Data Source=192.168.2.195,5033;Initial Catalog=master;Persist Security Info=True;User ID=sa;Password=<password>; Connection Timeout=0"
    Private Const APP_DEV_CONNECTION_STRING As String = "Data Source=192.168.2.196,5033;Initial Catalog=master;Persist Security Info=True;User ID=sa;Password=<password>; Connection Timeout=0"
    Public Sub New()
        MyBase.New(APP_CONFIG_NAME, APP_DEV_CONNECTION_STRING, APP_PRD_CONNECTION_STRING)
    End Sub

End Class
