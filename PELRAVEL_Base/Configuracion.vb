Namespace PELRAVEL_Base

    ''' <summary>
    ''' The shared settings (PELRAVEL_Base.settings in the program's folder): SQL Server, web API host,
    ''' server files folder. Read once, on first use.
    ''' </summary>
    Public Module Configuracion

        Public Const NOMBRE_FICHERO As String = "PELRAVEL_Base.settings"

        Private _valores As Dictionary(Of String, String)

        ''' <summary>Folder of the program: where the settings file and relative paths are.</summary>
        Public ReadOnly Property Carpeta As String
            Get
                Dim carpetaBase As String = AppDomain.CurrentDomain.BaseDirectory
                If File.Exists(Path.Combine(carpetaBase, NOMBRE_FICHERO)) Then Return carpetaBase
                ' Shadow-copied assemblies (test runners) are read from the folder they were copied from.
                Dim codeBase As String = New Uri(GetType(Configuracion).Assembly.CodeBase).LocalPath
                Return Path.GetDirectoryName(codeBase)
            End Get
        End Property

        ''' <summary>Value of a setting, or valorDefecto when the file does not name it.</summary>
        Public Function Valor(nombre As String, Optional valorDefecto As String = "") As String
            If _valores Is Nothing Then
                Dim valores As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Dim fichero As String = Path.Combine(Carpeta, NOMBRE_FICHERO)
                If Not File.Exists(fichero) Then Throw New FileNotFoundException("No settings file " & fichero, fichero)
                For Each linea As String In File.ReadAllLines(fichero)
                    linea = linea.Trim()
                    If linea = "" OrElse linea.StartsWith("#") OrElse Not linea.Contains("=") Then Continue For
                    Dim i As Integer = linea.IndexOf("="c)
                    valores(linea.Substring(0, i).Trim()) = linea.Substring(i + 1).Trim()
                Next
                _valores = valores
            End If
            Dim v As String = Nothing
            If _valores.TryGetValue(nombre, v) Then Return v
            Return valorDefecto
        End Function

        ''' <summary>Path of a setting that names a file or folder: relative ones from the program's folder.</summary>
        Public Function Ruta(nombre As String) As String
            Return Path.GetFullPath(Path.Combine(Carpeta, Valor(nombre)))
        End Function

        ''' <summary>Base URL of the web API host, ending with "/".</summary>
        Public ReadOnly Property UrlWebApi As String
            Get
                Dim url As String = Valor("WebApi")
                If Not url.EndsWith("/") Then url &= "/"
                Return url
            End Get
        End Property

        ''' <summary>
        ''' The connection string pointed at the configured SQL Server: its Data Source is replaced,
        ''' the rest (user, password, catalog, timeouts) stays.
        ''' </summary>
        Public Function ConexionLocal(connectionString As String) As String
            Dim csb As New SqlConnectionStringBuilder(connectionString)
            csb.DataSource = Valor("SqlServer")
            Return csb.ConnectionString
        End Function

        ''' <summary>Connection to the configured SQL Server with the configured user, on database bd (or the one its BaseDatos.bd setting names).</summary>
        Public Function Conexion(Optional bd As String = "") As String
            Dim csb As New SqlConnectionStringBuilder()
            csb.DataSource = Valor("SqlServer")
            csb.UserID = Valor("SqlUser")
            csb.Password = Valor("SqlPassword")
            csb.InitialCatalog = If(String.IsNullOrEmpty(bd), "master", Valor("BaseDatos." & bd, bd))
            Return csb.ConnectionString
        End Function

    End Module

End Namespace
