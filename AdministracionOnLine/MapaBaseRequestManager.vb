' Fills a SQL text template for map queries. One method picks the base query and puts the database
' name in place of @BBDD; the others replace a filter placeholder (@IN_ARMA, @IN_ZONA,
' @IN_CONCESION, @IN_PUNTODEVENTA, @IN_REGION) with a condition built from a list of chosen
' values. The query is passed ByRef and changed in place, so updateQueryStringBBDD must run first:
' it overwrites the text, and any filters applied before it would be lost. The class holds no
' state, so an object from Instance behaves the same as one from New.
Imports PELRAVEL_Base

Public Class MapaBaseRequestManager

#Region "Attributes"


    Private Shared FInstance As MapaBaseRequestManager = Nothing

#End Region

#Region "Constructors"

    Public Sub New()

    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Instance() As MapaBaseRequestManager
        Get

            If (FInstance Is Nothing) Then

                FInstance = New MapaBaseRequestManager()

            End If

            Return FInstance

        End Get

    End Property

#End Region

#Region "Methods"


    ''' <summary>
    ''' A nonzero idArma counts as True and is added, converted to text, to areasManager; zero adds
    ''' nothing.
    ''' </summary>
    Public Sub updateAreaManagerList(ByVal idArma As Integer, ByVal areasManager As List(Of String))

        If idArma Then

            If (areasManager Is Nothing) Then

                areasManager = New List(Of String)()

            End If

            areasManager.Add(idArma)

        End If

    End Sub


    Public Sub updateQueryStringBBDD(ByRef queryString As String, ByVal idUnico As String, ByVal idRed As Integer?, ByVal bbdd As String, ByVal SQL As String, ByVal SQLRedes As String)

        If Not String.IsNullOrEmpty(idUnico) AndAlso
         (idRed Is Nothing OrElse
          idRed = 0) Then

            queryString = SQL.Replace("@BBDD", bbdd)

        ElseIf Not (idRed Is Nothing OrElse
          idRed = 0) AndAlso
         String.IsNullOrEmpty(idUnico) Then

            queryString = SQLRedes.Replace("@BBDD", bbdd)

        End If

    End Sub

    ''' <summary>
    ''' An empty list is no choice made: its condition keeps every row of the network (IS NOT NULL),
    ''' as in the other lists below.
    ''' </summary>
    Public Sub updateQueryStringByAM(ByRef queryString As String, ByVal idUnico As String, ByVal idRed As Integer?,
                              ByVal areasManager As List(Of String), ByVal SQL As String, ByVal SQLRedes As String)

        ' A Nothing list skips the replacement and leaves @IN_ARMA in the query text.
        If areasManager IsNot Nothing Then

            If areasManager.Count = 1 Then

                ' A single value becomes an equality, with single quotes doubled so the value
                ' stays one SQL literal: A'B gives ='A''B' , and a Nothing entry gives ='' .
                queryString = queryString.Replace("@IN_ARMA", String.Format("='{0}' ", If(areasManager(0), String.Empty).Replace("'", "''")))

            Else

                ' Two or more values are passed to SqlBase.Crea_IN, which builds the condition.
                queryString = queryString.Replace("@IN_ARMA", If(areasManager.Count = 0, "IS NOT NULL ", SqlBase.Crea_IN(areasManager)))

            End If

        End If

    End Sub

    Public Sub updateQueryStringByZO(ByRef queryString As String, ByVal idUnico As String, ByVal idRed As Integer?,
                              ByVal zonas As List(Of String), ByVal SQL As String, ByVal SQLRedes As String)

        If zonas IsNot Nothing Then

            If zonas.Count = 1 Then

                queryString = queryString.Replace("@IN_ZONA", String.Format("='{0}' ", If(zonas(0), String.Empty).Replace("'", "''")))

            Else

                queryString = queryString.Replace("@IN_ZONA", If(zonas.Count = 0, "IS NOT NULL ", SqlBase.Crea_IN(zonas)))

            End If

        End If

    End Sub

    Public Sub updateQueryStringByCO(ByRef queryString As String, ByVal idUnico As String, ByVal idRed As Integer?,
                              ByVal concesiones As List(Of String), ByVal SQL As String, ByVal SQLRedes As String)

        If concesiones IsNot Nothing Then

            If concesiones.Count = 1 Then

                queryString = queryString.Replace("@IN_CONCESION", String.Format("='{0}' ", If(concesiones(0), String.Empty).Replace("'", "''")))

            Else

                queryString = queryString.Replace("@IN_CONCESION", If(concesiones.Count = 0, "IS NOT NULL ", SqlBase.Crea_IN(concesiones)))

            End If

        End If

    End Sub

    Public Sub updateQueryStringByPV(ByRef queryString As String, ByVal idUnico As String, ByVal idRed As Integer?,
                          ByVal puntosDeVenta As List(Of String), ByVal SQL As String, ByVal SQLRedes As String)

        If puntosDeVenta IsNot Nothing Then

            If puntosDeVenta.Count = 1 Then

                queryString = queryString.Replace("@IN_PUNTODEVENTA", String.Format("='{0}' ", If(puntosDeVenta(0), String.Empty).Replace("'", "''")))

            Else

                queryString = queryString.Replace("@IN_PUNTODEVENTA", If(puntosDeVenta.Count = 0, "IS NOT NULL ", SqlBase.Crea_IN(puntosDeVenta)))

            End If

        End If

    End Sub

    Public Sub updateQueryStringByRE(ByRef queryString As String, ByVal idUnico As String, ByVal idRed As Integer?,
                          ByVal regiones As List(Of String), ByVal SQL As String, ByVal SQLRedes As String)

        If regiones IsNot Nothing Then

            If regiones.Count = 1 Then

                queryString = queryString.Replace("@IN_REGION", String.Format("='{0}' ", If(regiones(0), String.Empty).Replace("'", "''")))

            Else

                queryString = queryString.Replace("@IN_REGION", If(regiones.Count = 0, "IS NOT NULL ", SqlBase.Crea_IN(regiones)))

            End If

        End If

    End Sub

#End Region

End Class
