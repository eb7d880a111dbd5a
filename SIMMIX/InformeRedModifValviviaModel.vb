''' <summary>
''' Holds a report request as three strings: an option, a start date and an end date. Each starts
''' empty rather than null. The manager reads them in that order to build the request. Clone copies
''' the three values into a new instance, so later changes to the copy leave the original alone.
''' </summary>
Public Class InformeRedModifValviviaModel
    Private _opcion As String = String.Empty
    Public Property opcion() As String
        Get
            Return Me._opcion
        End Get
        Set(ByVal value As String)
            Me._opcion = value
        End Set
    End Property

    Private _fechaDesde As String = String.Empty
    Public Property fechaDesde() As String
        Get
            Return Me._fechaDesde
        End Get
        Set(ByVal value As String)
            Me._fechaDesde = value
        End Set
    End Property

    Private _fechaHasta As String = String.Empty
    Public Property fechaHasta() As String
        Get
            Return Me._fechaHasta
        End Get
        Set(ByVal value As String)
            Me._fechaHasta = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves all three values empty.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal opcion As String, ByVal fechaDesde As String, ByVal fechaHasta As String)
        Me.opcion = opcion
        Me.fechaDesde = fechaDesde
        Me.fechaHasta = fechaHasta
    End Sub
    Public Function Clone() As InformeRedModifValviviaModel
        Return (New InformeRedModifValviviaModel(Me.opcion, Me.fechaDesde, Me.fechaHasta))
    End Function
End Class
