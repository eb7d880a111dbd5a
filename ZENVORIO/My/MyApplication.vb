' Sets up a single-instance Windows Forms application with frmPassCoberturas as its main form, and
' handles its lifecycle events. Startup fills two shared font fields. Shutdown removes the temp
' folder, deletes the user's map rows and stamps the disconnect time on the server. An unhandled
' exception is appended to a log file before the process ends.
Namespace My
    Partial Friend Class MyApplication

        <DebuggerStepThrough()>
        Public Sub New()
            MyBase.New(ApplicationServices.AuthenticationMode.Windows)
            ' A second launch does not start a new copy; the application model passes it to the
            ' instance already running.
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            ' The application exits once the main form closes, and the Shutdown handler below then
            ' runs.
            Me.ShutdownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <DebuggerStepThrough()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.frmPassCoberturas
        End Sub

        Private Sub MyApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
            If My.Computer.FileSystem.DirectoryExists(PathTemp) Then
                Try
                    ' Only IOException is caught here, so a locked file leaves the folder in place
                    ' without stopping shutdown.
                    My.Computer.FileSystem.DeleteDirectory(PathTemp, FileIO.DeleteDirectoryOption.DeleteAllContents)
                Catch ex As System.IO.IOException
                End Try
            End If

            ' The three statements run in order, and a SqlException in one skips the ones after
            ' it.
            Try
                ' Replace doubles each single quote, so a value such as O'Neil is sent as O''Neil
                ' inside the quoted literal.
                Call PELRAVEL_Base.WebDs.MyReader("delete from  administracionOnline.dbo.usrMapaMarca where idunico='" & Replace(UserInfo.IdUnico, "'", "''") & "' and producto='" & Replace(UserInfo.Product, "'", "''") & "'", False, "Pd37Gs5h", "Table", UserInfo.DataBase)
                Call PELRAVEL_Base.WebDs.MyReader("delete from  administracionOnline.dbo.usrMapaProvincia where idunico='" & Replace(UserInfo.IdUnico, "'", "''") & "' and producto='" & Replace(UserInfo.Product, "'", "''") & "'", False, "Pd37Gs5h", "Table", UserInfo.DataBase)
                ' The access row is matched on five fields, including the formatted access time as
                ' text, so only the row for this session is updated.
                Call PELRAVEL_Base.WebDs.MyReader("Update administracionOnline.dbo.accesosOnlineNew set disconnectdatetime=getdate() where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "' and bbdd='" & Replace(UserInfo.DataBase, "'", "''") & "' and KeySeed='" & Replace(UserInfo.KeySeed, "'", "''") & "' and IdUnico='" & Replace(UserInfo.IdUnico, "'", "''") & "' and AccessDateTime='" & Replace(CStr(UserInfo.AccessDateTimeFormat), "'", "''") & "'", False, "Pd37Gs5h", "Table", UserInfo.DataBase)
            Catch ex As SqlClient.SqlException
                MessageBox.Show("Error update acceso: " & vbNewLine + ex.Message, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub

        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Both branches assign the same Arial 8.25 pt fonts, so the shared fields are set
            ' whichever branch runs.
            Try
                '---> Deja las fuentes cargadas...                
                fontCalibri9 = New Font("Arial", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                fontCalibri9bold = New Font("Arial", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            Catch ex As Exception
                '---> Cargamos con la fuente de sistema
                fontCalibri9 = New Font("Arial", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                fontCalibri9bold = New Font("Arial", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            End Try
        End Sub

        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim fileName As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "badjuju.log")

            ' FileMode.Append creates the log if it is missing and writes each entry after the
            ' existing text.
            Using writer As New System.IO.StreamWriter(System.IO.File.Open(fileName, System.IO.FileMode.Append))
                writer.WriteLine(DateTime.Now)
                writer.WriteLine(e.Exception.Message)
            End Using

            ' After the message, End terminates the process at once.
            MessageBox.Show("An unexcpected error occured. Application will be terminated." & vbNewLine & e.Exception.Message)

            End
        End Sub
    End Class

End Namespace
