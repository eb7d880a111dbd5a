' Exposes a lazily created shared ProductoManager that forwards brand-and-model product lookups to
' a ProductoDAO built in the constructor.
Imports _WM

Public Class ProductoManager
    Private productoDAO As ProductoDAO
    Private Shared FInstance As ProductoManager = Nothing

    ''' <summary>
    ''' Declared without a type, so it returns Object and callers must cast it.
    ''' </summary>
    Public Shared ReadOnly Property Instance
        Get
            If FInstance Is Nothing Then
                FInstance = New ProductoManager
            End If
            Return FInstance
        End Get
    End Property

    Sub New()
        productoDAO = New ProductoDAO
    End Sub

    Public Function getproductoByMarcaAndModelo(marca As String, modelo As String) As List(Of Producto)
        Return productoDAO.getproductoByMarcaAndModelo(marca, modelo)
    End Function

End Class
