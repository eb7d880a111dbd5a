''' <summary>
''' Carries a brand list together with a map brand, an identifier and an integer code. It is the
''' argument for the brand-saving call and the brand map queries in the managers.
''' </summary>
Public Class LiderProvincialMarcas_Model
    Public Sub New()
        ' Only this constructor creates a list. The other constructor keeps whatever list it
        ' receives, including Nothing.
        ListaMarcas = New List(Of String)
    End Sub


    Public Sub New(ByVal _idUnico As String, ByVal _marcaCuotaMapa As String, ByVal _listaMarcas As List(Of String), ByVal _idRed As Integer)
        Me._idUnico = _idUnico
        Me._marcaCuotaMapa = _marcaCuotaMapa
        Me._listaMarcas = _listaMarcas
        Me._idRed = _idRed

    End Sub

    Public Property MarcaCuotaMapa As String
    Public Property ListaMarcas As List(Of String)
    Public Property IdUnico As String
    Public Property IdRed As Integer
End Class
