''' <summary>
''' Offers territory lookups (provinces, municipalities, postal codes, distances) by passing them to
''' TerritorioDAO, and adds two pieces of logic of its own: name lookup through a dictionary with a
''' fallback, and checking a province/municipality/postal-code triple against the full list. Each
''' instance owns its DAO, and Instance returns a lazily created shared one.
''' </summary>
Public Class TerritorioManager

#Region "Attributes"

    ''' <summary>
    ''' Created when the object is built, before the constructor body runs, so every instance, not
    ''' only the shared one, gets its own DAO.
    ''' </summary>
    Private territorioDAO As New TerritorioDAO
    Private Shared FInstance As TerritorioManager = Nothing

#End Region

#Region "Constructors"

    Public Sub New()

    End Sub

#End Region

#Region "Properties"

    Public Shared ReadOnly Property Instance
        Get
            If (FInstance Is Nothing) Then
                FInstance = New TerritorioManager()
            End If
            Return FInstance
        End Get
    End Property

#End Region

#Region "Methods"

    Public Function getTeritorioByProvinciaAndMunicipio(ByVal provincia As String, ByVal municipio As String) As List(Of Territorio)

        Return territorioDAO.getTeritorioByProvinciaAndMunicipio(provincia, municipio)

    End Function

    Public Function getProvincias() As List(Of Provincia)

        Return territorioDAO.getprovincias()

    End Function

    Public Function getProvinciasDT() As DataTable

        Return territorioDAO.getProvinciasDT()

    End Function

    Public Function getMunicipiosDTByProvincia(ByVal provincia As String) As DataTable

        Return territorioDAO.getMunicipiosDTByProvincia(provincia)

    End Function

    Public Function getMunicipiosDT() As DataTable

        Return territorioDAO.getMunicipiosDT()

    End Function


    Public Function getCpsDT() As DataTable

        Return territorioDAO.getCpsDT()

    End Function

    Public Function getCPsDTByProvinciaAndMunicipio(ByVal provincia As String, ByVal municipio As String) As DataTable

        Return territorioDAO.getCPsDTByProvinciaAndMunicipio(provincia, municipio)

    End Function

    Public Function getInfoCP(ByVal cp As String) As DataTable

        Return territorioDAO.getInfoCP(cp)

    End Function

    Public Function getCpsFromIdProv(ByVal strCps As String) As DataTable

        Return territorioDAO.getCpsFromIdProv(strCps)

    End Function

    Public Function getDistanciaLinealFromGeoLocation(ByVal lat1 As Double,
                                                      ByVal lon1 As Double,
                                                      ByVal lat2 As Double,
                                                      ByVal lon2 As Double) As DataTable

        Return territorioDAO.getDistanciaLinealFromGeoLocation(lat1, lon1, lat2, lon2)

    End Function

    Public Function getDriveTimeDistanciaFromMuniCp(ByVal muni1 As String, ByVal cp1 As String,
                                                    ByVal muni2 As String, ByVal cp2 As String) As DataTable

        Return territorioDAO.getDriveTimeDistanciaFromMuniCp(muni1, cp1, muni2, cp2)

    End Function
    ''' <summary>
    ''' Uses the answer from existProvincia unless that answer is the text "error"; in that case the
    ''' dictionary lookup getDiccionarioProvincia supplies the result instead.
    ''' </summary>
    Public Function getDiccionarioProvincia(ByVal provincia As String) _
                                        As String
        Dim respuesta As String
        Dim respuesta2 = territorioDAO.existProvincia(provincia)
        If respuesta2 <> "error" Then
            respuesta = respuesta2
        Else
            respuesta = territorioDAO.getDiccionarioProvincia(provincia)

        End If
        Return respuesta

    End Function

    ''' <summary>
    ''' Same two-step lookup for municipalities, falling back to getDiccionarioMunicipio when
    ''' existMunicipio answers "error".
    ''' </summary>
    Public Function getDiccionarioMunicipio(ByVal municipio As String) _
                                           As String
        Dim respuesta As String
        Dim respuesta2 = territorioDAO.existMunicipio(municipio)
        If respuesta2 <> "error" Then
            respuesta = respuesta2
        Else
            respuesta = territorioDAO.getDiccionarioMunicipio(municipio)

        End If
        Return respuesta

    End Function

    Public Sub insertProvinciaDiccionario(ByVal oldProvincia As String, ByVal provincia As String)
        territorioDAO.insertProvinciaDiccionario(oldProvincia, provincia)
    End Sub

    Public Sub insertMunicipioDiccionario(ByVal oldMunicipio As String, ByVal municipio As String)
        territorioDAO.insertMunicipioDiccionario(oldMunicipio, municipio)
    End Sub

    ''' <summary>
    ''' The full list is fetched on every call; any exception is swallowed and Nothing is returned.
    ''' </summary>
    Public Function getProvMuniCpost(provincia As String, municipio As String, cpost As String) As DataTable
        Try
            Return territorioDAO.getProvMuniCpost()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row that matches all three values, or Nothing when no row matches or when
    ''' anything fails, including a Nothing table from getProvMuniCpost or a Nothing provincia or
    ''' municipio.
    ''' </summary>
    Public Function esTerritorioValido(provincia As String, municipio As String, cpost As String) As DataRow
        Try
            Dim dt = Me.getProvMuniCpost(provincia, municipio, cpost)
            ' Single quotes are doubled so each value stays one literal in the DataTable.Select
            ' filter, and a Nothing cpost is matched as an empty string; the table needs
            ' provincia, nmuni and cpost columns.
            Dim dr() As DataRow = dt.Select("provincia = '" + provincia.Replace("'", "''") + "' and nmuni = '" + municipio.Replace("'", "''") + "' and cpost = '" + If(cpost, String.Empty).Replace("'", "''") + "'")
            If dr.Count > 0 Then
                Return dr(0)
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


#End Region

End Class
