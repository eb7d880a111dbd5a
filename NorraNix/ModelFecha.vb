''' <summary>
''' Holds a date string together with separate year, month and day strings and one extra string. No
''' splitting or validation happens here.
''' </summary>
Public Class ModelFecha
    Public Sub New()

    End Sub

    Public Sub New(strDate As String, strAnio As String, strMes As String, strDia As String, strString As String)
        Me.StrDate = strDate
        Me.StrAnio = strAnio
        Me.StrMes = strMes
        Me.StrDia = strDia
        Me.StrString = strString
    End Sub

    ''' <summary>
    ''' Not checked against StrAnio, StrMes or StrDia.
    ''' </summary>
    Public Property StrDate As String
    Public Property StrAnio As String
    Public Property StrMes As String
    Public Property StrDia As String
    Public Property StrString As String

End Class
