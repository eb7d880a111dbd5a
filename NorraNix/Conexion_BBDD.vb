''' <summary>
''' The clients' connection holder (Declaraciones.MyConexion); the clients reach the databases through
''' PELRAVEL_Base.WebDs, so it carries no member of its own.
''' </summary>
Public Class Conexion_BBDD
End Class
