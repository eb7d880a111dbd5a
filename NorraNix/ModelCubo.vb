''' <summary>
''' Four string properties set together by the full constructor, or all left Nothing by the empty
''' one.
''' </summary>
Public Class ModelCubo
    Public Sub New()

    End Sub

    Public Sub New(cuboH As String, cuboV As String, cuboF As String, cuboM As String)
        Me.CuboH = cuboH
        Me.CuboV = cuboV
        Me.CuboF = cuboF
        Me.CuboM = cuboM
    End Sub

    Public Property CuboH As String

    Public Property CuboV As String

    Public Property CuboF As String

    Public Property CuboM As String

End Class
