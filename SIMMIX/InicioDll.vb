''' <summary>
''' Plug-in entry point reported to the host as SIMMIX. usaDll ignores its argument, shows
''' frmPass_new, and turns any error into a message box.
''' </summary>
Public Class InicioDll
    Implements PlugIn_Interfaces.IPlugIn

    Public ReadOnly Property Name As String Implements PlugIn_Interfaces.IPlugIn.Name
        Get
            Return "SIMMIX"
        End Get
    End Property

    Public Sub usaDll(obj As Object) Implements PlugIn_Interfaces.IPlugIn.usaDll
        Try
            frmPass_new.Show()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al abrir Simmix", "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
