''' <summary>
''' Carries a territory selection as fourteen strings. Region, area manager, zone, concession, sales
''' point and province each come with a _Consulta counterpart, while Municipio and Cp stand alone.
''' The full constructor copies each argument to the property of the same name.
''' </summary>
Public Class ModelTerritorio
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Values go in pairs in the order plain then _Consulta. Getting a pair backwards still
    ''' compiles because every slot is a String.
    ''' </summary>
    Public Sub New(Region As String, Region_Consulta As String, AManager As String, AManager_Consulta As String, Zona As String, Zona_Consulta As String, Concesion As String, Concesion_Consulta As String, PtosVenta As String, PtosVenta_Consulta As String, Provincia As String, Provincia_Consulta As String, Municipio As String, Cp As String)
        ' Me. is needed because each parameter has the same name as its property.
        Me.Region = Region
        Me.Region_Consulta = Region_Consulta
        Me.AManager = AManager
        Me.AManager_Consulta = AManager_Consulta
        Me.Zona = Zona
        Me.Zona_Consulta = Zona_Consulta
        Me.Concesion = Concesion
        Me.Concesion_Consulta = Concesion_Consulta
        Me.PtosVenta = PtosVenta
        Me.PtosVenta_Consulta = PtosVenta_Consulta
        Me.Provincia = Provincia
        Me.Provincia_Consulta = Provincia_Consulta
        Me.Municipio = Municipio
        Me.Cp = Cp
    End Sub

    Public Property Region As String
    Public Property Region_Consulta As String
    Public Property AManager As String
    Public Property AManager_Consulta As String
    Public Property Zona As String
    Public Property Zona_Consulta As String
    Public Property Concesion As String
    Public Property Concesion_Consulta As String
    Public Property PtosVenta As String
    Public Property PtosVenta_Consulta As String
    Public Property Provincia As String
    Public Property Provincia_Consulta As String
    ''' <summary>
    ''' Unlike the fields above, these two have no _Consulta companion.
    ''' </summary>
    Public Property Municipio As String
    Public Property Cp As String
End Class
