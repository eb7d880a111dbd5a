''' <summary>
''' Carries one query's date range and related options in one object. The range is held three ways:
''' as raw strings, as Date values and as a second string form, and nothing here keeps them in step.
''' Unset Date properties hold Date.MinValue, and unset strings hold Nothing.
''' </summary>
Public Class VariablesConsulta
    Public Property FechaDesde As String
    Public Property FechaHasta As String
    Public Property FechaDesdeFormat As Date
    Public Property FechaHastaFormat As Date
    Public Property FechaDesdeFormat2 As String
    Public Property FechaHastaFormat2 As String
    Public Property SelAñoDesde As String
    Public Property SelAñoHasta As String
    Public Property SelMesDesde As Integer
    Public Property SelMesHasta As Integer
    Public Property SenderName As String
    Public Property WhereT As String
    Public Property WhereM As String
    Public Property Saltar As Boolean
    Public Property Footer As String
End Class
