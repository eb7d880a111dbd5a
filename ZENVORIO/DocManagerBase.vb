Imports DevExpress.XtraBars.Docking2010.Views.Tabbed

''' <summary>
''' Búsqueda de los controles de usuario alojados en las pestañas de un TabbedView
''' (formularios frmAnalisisRed*, menús de impresión).
''' </summary>
Public Module DocManagerBase

    ''' <summary>
    ''' Devuelve el control de la pestaña cuyo título es caption, o Nothing si no hay ninguna.
    ''' </summary>
    Public Function getUserControlFromTabbedView(view As TabbedView, caption As String) As Object
        For Each doc As DevExpress.XtraBars.Docking2010.Views.BaseDocument In view.Documents
            If doc.Caption = caption Then Return doc.Control
        Next
        Return Nothing
    End Function

End Module
