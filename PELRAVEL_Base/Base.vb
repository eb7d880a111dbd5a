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

End Namespace

Namespace PELRAVEL_Base.Framework

    ''' <summary>The user's connection (NorraNix declares a variable of it; nothing reads it).</summary>
    Public Class UserConnection
    End Class

End Namespace
