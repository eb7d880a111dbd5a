Namespace PELRAVEL_Base

    Public Class Base

        ''' <summary>
        ''' Steps the progress dialog opened by MostrarProgressBar (the open form frmProgressDialog,
        ''' with its label lblProgress and bar pbrControl) and shows texto on it.
        ''' </summary>
        Public Shared Sub PerformStep(ByVal texto As String)
            Dim dialogo As Form = Nothing
            For Each f As Form In Application.OpenForms
                If f.Name = "frmProgressDialog" Then dialogo = f : Exit For
            Next
            If dialogo Is Nothing Then Return
            For Each etiqueta As Control In dialogo.Controls.Find("lblProgress", True)
                etiqueta.Text = texto
            Next
            For Each barra As Object In dialogo.Controls.Find("pbrControl", True)
                barra.PerformStep()
            Next
            Application.DoEvents()
        End Sub

    End Class

    Public Class DocManagerBase

        ''' <summary>
        ''' The control of the document whose caption is caption in a tabbed view (the DevExpress
        ''' TabbedView of the analysis forms), or Nothing when none has it. Callers reach their user
        ''' control's own members through it, so it comes back as Object.
        ''' </summary>
        Public Shared Function getUserControlFromTabbedView(ByVal tabbedView As Object, ByVal caption As String) As Object
            For Each documento As Object In tabbedView.Documents
                If CStr(documento.Caption) = caption Then Return documento.Control
            Next
            Return Nothing
        End Function

    End Class

    Public Class AnalysisServicesHelper

        ''' <summary>Processes (ProcessFull) the Analysis Services database catalogo on servidor.</summary>
        Public Shared Sub procesarDatabase(ByVal servidor As String, ByVal catalogo As String)
            Dim srv As New Microsoft.AnalysisServices.Server()
            srv.Connect(servidor)
            Try
                Dim db As Microsoft.AnalysisServices.Database = srv.Databases.FindByName(catalogo)
                If db Is Nothing Then Throw New ArgumentException("No Analysis Services database " & catalogo & " on " & servidor)
                db.Process(Microsoft.AnalysisServices.ProcessType.ProcessFull)
            Finally
                srv.Disconnect()
            End Try
        End Sub

    End Class

End Namespace

Namespace PELRAVEL_Base.Framework

    ''' <summary>The user's connection (006 declares a variable of it; nothing reads it).</summary>
    Public Class UserConnection
    End Class

End Namespace
