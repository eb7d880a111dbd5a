Imports PELRAVEL_Base

Public Class frmProxy

    ''' <summary>
    ''' Snapshot of the shared proxy settings taken on load, so that Cancel can undo the live
    ''' changes that the checkbox handler and the Test button write straight into proxy.
    ''' </summary>
    Private proxyInicial As ClassProxy = New ClassProxy

    Private Sub frmProxy_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each field is copied one by one, so the snapshot keeps the old values even after later
        ' handlers assign new values or a new IwebProxy object to proxy.
        proxyInicial.UsarProxy = proxy.UsarProxy
        proxyInicial.UsarProxyDefecto = proxy.UsarProxyDefecto
        proxyInicial.url = proxy.url
        proxyInicial.port = proxy.port
        proxyInicial.dominio = proxy.dominio
        proxyInicial.user = proxy.user
        proxyInicial.password = proxy.password
        proxyInicial.IwebProxy = proxy.IwebProxy

        ChkProxy.Checked = proxy.UsarProxy
        chkProxyDefecto.Checked = proxy.UsarProxyDefecto
        txtUrl.Text = proxy.url
        txtPort.Text = proxy.port
        txtDominio.Text = proxy.dominio
        TxtUser.Text = proxy.user
        txtPassword.Text = proxy.password

        ' CheckState 0 is Unchecked, so the access group is enabled for both Checked and
        ' Indeterminate.
        GrAcceso.Enabled = If(CInt(ChkProxy.CheckState) = 0, False, True)
    End Sub

    ''' <summary>
    ''' The shared proxy is updated at once, not only on Save, which is why Cancel has to restore
    ''' it.
    ''' </summary>
    Private Sub ChkProxy_CheckedChanged(sender As Object, e As EventArgs) Handles ChkProxy.CheckedChanged

        If ChkProxy.Checked = True Then

            proxy.UsarProxy = True
        Else

            proxy.UsarProxy = False

            ' Both statements after the colon belong to the single-line If, so UsarProxyDefecto is
            ' cleared only when the box was ticked. Unticking it also raises
            ' chkProxyDefecto_CheckedChanged, which re-enables the manual group.
            If chkProxyDefecto.Checked = True Then chkProxyDefecto.Checked = False : proxy.UsarProxyDefecto = False

        End If

        GrAcceso.Enabled = If(CInt(ChkProxy.CheckState) = 0, False, True)
    End Sub

    ''' <summary>
    ''' Builds an IwebProxy from the current text boxes onto the shared proxy, then runs a one-row
    ''' query through WebDs.MyReader. The success message appears only if a row comes back. An empty
    ''' result shows nothing, and any exception is shown with its message.
    ''' </summary>
    Private Sub btnProbar_Click(sender As Object, e As EventArgs) Handles btnProbar.Click

        Dim ds As New DataSet
        Dim port As Integer = 0

        Try

            With proxy

                If proxy IsNot Nothing AndAlso .UsarProxy Then

                    ' UsarProxyDefecto is read from proxy, not from the checkbox, so ticking the
                    ' default option takes effect here only after Save.
                    If .UsarProxyDefecto Then

                        .IwebProxy = Net.WebRequest.GetSystemWebProxy

                        .IwebProxy.Credentials = Net.CredentialCache.DefaultNetworkCredentials

                    Else

                        ' Text that is not numeric leaves port at 0. For example "8080" gives
                        ' 8080, "abc" gives 0. A number beyond the Integer range throws, and the
                        ' Catch reports it.
                        If IsNumeric(txtPort.Text) Then port = CInt(txtPort.Text)

                        ' With no domain the credential is built from user and password only;
                        ' otherwise the domain is passed as the third argument.
                        If txtDominio.Text = "" Then

                            .IwebProxy = New Net.WebProxy(txtUrl.Text, port)

                            .IwebProxy.Credentials = New Net.NetworkCredential(TxtUser.Text, txtPassword.Text)

                        Else

                            .IwebProxy = New Net.WebProxy(txtUrl.Text, port)

                            .IwebProxy.Credentials = New Net.NetworkCredential(TxtUser.Text, txtPassword.Text, txtDominio.Text)

                        End If

                    End If

                End If

            End With
            ds = WebDs.MyReader("Select top 1 PRICARID from matrix d", True, "YOUR_SERVICE_KEY", "Table", "galvalia")

            If ds.Tables("Table").Rows.Count > 0 Then

                MessageBox.Show("Ok.                                        ", "Testing connection.")
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, Me.Text)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the form into proxy, rebuilds IwebProxy the same way as the Test button, refreshes
    ''' the snapshot and persists every field with SaveSetting.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        Dim port As Integer = 0

        Try

            With proxy

                ' As on load, Checked and Indeterminate both count as on.
                .UsarProxy = If(CInt(ChkProxy.CheckState) = 0, False, True)
                .UsarProxyDefecto = If(CInt(chkProxyDefecto.CheckState) = 0, False, True)
                .url = txtUrl.Text
                .port = txtPort.Text
                .dominio = txtDominio.Text
                .user = TxtUser.Text
                .password = txtPassword.Text

                If proxy IsNot Nothing AndAlso .UsarProxy Then

                    If .UsarProxyDefecto Then

                        .IwebProxy = Net.WebRequest.GetSystemWebProxy

                        .IwebProxy.Credentials = Net.CredentialCache.DefaultNetworkCredentials

                    Else

                        If IsNumeric(txtPort.Text) Then port = CInt(txtPort.Text)

                        If .dominio = "" Then

                            .IwebProxy = New Net.WebProxy(txtUrl.Text, port)

                            .IwebProxy.Credentials = New Net.NetworkCredential(TxtUser.Text, txtPassword.Text)

                        Else

                            .IwebProxy = New Net.WebProxy(txtUrl.Text, port)

                            .IwebProxy.Credentials = New Net.NetworkCredential(TxtUser.Text, txtPassword.Text, txtDominio.Text)

                        End If

                    End If

                End If

            End With

            ' The snapshot is refreshed before the settings are written, so if a SaveSetting call
            ' fails and the user then cancels, the new values stay in proxy.
            proxyInicial.UsarProxy = proxy.UsarProxy
            proxyInicial.UsarProxyDefecto = proxy.UsarProxyDefecto
            proxyInicial.url = proxy.url
            proxyInicial.port = proxy.port
            proxyInicial.dominio = proxy.dominio
            proxyInicial.user = proxy.user
            proxyInicial.password = proxy.password
            proxyInicial.IwebProxy = proxy.IwebProxy

            ' Check states are stored as their numeric text, 0, 1 or 2.
            SaveSetting("SIMMIX", "PROXY", "UsarProxy", CStr(CInt(ChkProxy.CheckState)))

            SaveSetting("SIMMIX", "PROXY", "UsarProxyDefecto", CStr(CInt(chkProxyDefecto.CheckState)))

            SaveSetting("SIMMIX", "PROXY", "url", txtUrl.Text)
            SaveSetting("SIMMIX", "PROXY", "port", txtPort.Text)
            SaveSetting("SIMMIX", "PROXY", "dominio", txtDominio.Text)
            SaveSetting("SIMMIX", "PROXY", "user", TxtUser.Text)
            SaveSetting("SIMMIX", "PROXY", "password", txtPassword.Text)

        Catch ex As Exception

            MessageBox.Show(ex.Message, Me.Text)
            Return

        End Try

        ' Reached only on success, because the Catch returns first.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Restores every field, including the IwebProxy object, discarding the edits made by the
    ''' checkbox handler and the Test button.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        proxy.UsarProxy = proxyInicial.UsarProxy
        proxy.UsarProxyDefecto = proxyInicial.UsarProxyDefecto
        proxy.url = proxyInicial.url
        proxy.port = proxyInicial.port
        proxy.dominio = proxyInicial.dominio
        proxy.user = proxyInicial.user
        proxy.password = proxyInicial.password
        proxy.IwebProxy = proxyInicial.IwebProxy

        Me.Close()

    End Sub

    Private Sub chkProxyDefecto_CheckedChanged(sender As Object, e As EventArgs) Handles chkProxyDefecto.CheckedChanged

        ' Choosing the system default proxy disables manual entry. This handler does not write to
        ' proxy.
        grpConfManual.Enabled = If(chkProxyDefecto.Checked, False, True)

    End Sub

End Class
