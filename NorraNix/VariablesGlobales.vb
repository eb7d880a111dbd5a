' Holds shared, publicly writable application state in a module: a user connection object, an
' application string and a Boolean flag that starts as False.
Imports PELRAVEL_BASE.Framework
Imports PELRAVEL_BASE.MVC

Public Module VariablesGlobales
#Region "Las conexiones que vamos a necesitar a lo largo de la aplicacion"
    '________________________________________________________________________
    'Variable para la cadena de aplicaciones
    Public myUserConnection As PELRAVEL_BASE.Framework.UserConnection
    Public cadena_aplicacion As String
#End Region

    Public Cudis_PorSitimm As Boolean = False

End Module
