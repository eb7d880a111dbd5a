''' <summary>
''' Describes one query window: the start and end dates kept as raw strings, as Date values and as
''' second string forms, along with year and month selections, a sender name, two where-strings, a
''' skip flag and a footer. Nothing keeps these forms consistent with each other.
''' </summary>
Public Class ModelConsulta
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fifteen positional arguments of mixed types. Date and Integer parameters reject values that
    ''' cannot convert, while the many String slots accept any order.
    ''' </summary>
    Public Sub New(FechaDesde As String, FechaHasta As String, FechaDesdeFormat As Date, FechaHastaFormat As Date, FechaDesdeFormat2 As String, FechaHastaFormat2 As String, SelAñoDesde As String, SelAñoHasta As String, SelMesDesde As Integer, SelMesHasta As Integer, SenderName As String, WhereT As String, WhereM As String, Saltar As Boolean, Footer As String)
        Me.FechaDesde = FechaDesde
        Me.FechaHasta = FechaHasta
        Me.FechaDesdeFormat = FechaDesdeFormat
        Me.FechaHastaFormat = FechaHastaFormat
        Me.FechaDesdeFormat2 = FechaDesdeFormat2
        Me.FechaHastaFormat2 = FechaHastaFormat2
        Me.SelAñoDesde = SelAñoDesde
        Me.SelAñoHasta = SelAñoHasta
        Me.SelMesDesde = SelMesDesde
        Me.SelMesHasta = SelMesHasta
        Me.SenderName = SenderName
        Me.WhereT = WhereT
        Me.WhereM = WhereM
        Me.Saltar = Saltar
        Me.Footer = Footer
    End Sub

    Public Property FechaDesde As String
    Public Property FechaHasta As String
    ''' <summary>
    ''' Date is a value type, so the empty constructor leaves these at the Date default rather than
    ''' Nothing.
    ''' </summary>
    Public Property FechaDesdeFormat As Date
    Public Property FechaHastaFormat As Date
    Public Property FechaDesdeFormat2 As String
    Public Property FechaHastaFormat2 As String
    Public Property SelAñoDesde As String
    Public Property SelAñoHasta As String
    ''' <summary>
    ''' Integers default to 0 when unset. A 0 month is not a real calendar month, so callers should
    ''' set these.
    ''' </summary>
    Public Property SelMesDesde As Integer
    Public Property SelMesHasta As Integer
    Public Property SenderName As String
    Public Property WhereT As String
    Public Property WhereM As String
    Public Property Saltar As Boolean
    Public Property Footer As String
End Class
