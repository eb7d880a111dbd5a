Namespace PELRAVEL_Base

    ''' <summary>The user's proxy settings (kept in the registry under app\PROXY) and the proxy built from them.</summary>
    Public Class ClassProxy
        Public Property UsarProxy As Boolean
        Public Property UsarProxyDefecto As Boolean
        Public Property url As String = ""
        Public Property port As String = ""
        Public Property dominio As String = ""
        Public Property user As String = ""
        Public Property password As String = ""

        ''' <summary>The proxy for web requests, built by AppServicioWebHelper.InicializarProxy.</summary>
        <JsonIgnore>
        Public Property IwebProxy As IWebProxy
    End Class

    ''' <summary>The proxy that the map layers' tile requests use.</summary>
    Public Class ConstProxy
        Public Shared PROXYOBJ As ClassProxy
    End Class

    Public Module Declaraciones
        ''' <summary>The proxy settings of the application.</summary>
        Public proxy As New ClassProxy
    End Module

    Public Class AppServicioWebHelper

        ''' <summary>
        ''' Prepares the proxy before any web call: with leerRegistro the settings saved under
        ''' app\PROXY are read into it; then its IwebProxy is built (the system's proxy when
        ''' UsarProxyDefecto, else url:port with user, password and domain) and it becomes the
        ''' proxy of the map requests (ConstProxy.PROXYOBJ).
        ''' </summary>
        Public Shared Sub InicializarProxy(ByVal proxy As ClassProxy, ByVal leerRegistro As Boolean, ByVal app As String, ByVal opciones As Object)
            If leerRegistro Then
                proxy.UsarProxy = GetSetting(app, "PROXY", "UsarProxy", "0") <> "0"
                proxy.UsarProxyDefecto = GetSetting(app, "PROXY", "UsarProxyDefecto", "0") <> "0"
                proxy.url = GetSetting(app, "PROXY", "url", "")
                proxy.port = GetSetting(app, "PROXY", "port", "")
                proxy.dominio = GetSetting(app, "PROXY", "dominio", "")
                proxy.user = GetSetting(app, "PROXY", "user", "")
                proxy.password = GetSetting(app, "PROXY", "password", "")
            End If
            If proxy.UsarProxyDefecto Then
                Dim sistema As IWebProxy = WebRequest.GetSystemWebProxy()
                sistema.Credentials = CredentialCache.DefaultCredentials
                proxy.IwebProxy = sistema
            ElseIf proxy.UsarProxy AndAlso proxy.url <> "" Then
                Dim direccion As String = If(proxy.port <> "", proxy.url & ":" & proxy.port, proxy.url)
                Dim wp As New WebProxy(direccion, True)
                If proxy.user <> "" Then wp.Credentials = New NetworkCredential(proxy.user, proxy.password, proxy.dominio)
                proxy.IwebProxy = wp
            Else
                proxy.IwebProxy = Nothing
            End If
            ConstProxy.PROXYOBJ = proxy
        End Sub

    End Class

End Namespace
