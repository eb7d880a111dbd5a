' One shared manager binds data sources to DevExpress vector layers and builds map helpers.
' SetShapeDataAdapter turns a file path into a file: URI and attaches a ShapefileDataAdapter to
' the layer, logging failures instead of throwing them. Private helpers build adapters from
' in-memory shp/dbf bytes, or item storage from DataTable rows whose geom text is first cleared of
' exponent notation. Provider_WebRequest applies the shared proxy settings to map requests.
Imports DevExpress.XtraMap
Imports PELRAVEL_Base
Imports System.Drawing
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Globalization

Public Class VectorItemsLayerManager
    Private Shared _Instance As VectorItemsLayerManager = Nothing
    'Enumerate shapes
    Public Enum ShapeTypes
        Provincias_Shape
        CPs_Simplificado_3_Shape
        Municipios_Shape
        ''' <summary>
        ''' The explicit 4 leaves value 3 unassigned after the shape members (0 to 2); later members
        ''' count on from it, so PuntosVenta_DT is 9 and Regiones_DT = 10 follows without a gap.
        ''' </summary>
        Provincias_DT = 4
        Municipios_DT
        CodigosPostales_DT
        Zonas_DT
        Concesiones_DT
        PuntosVenta_DT
        Regiones_DT = 10
    End Enum

    ''' <summary>
    ''' Creates the manager on the first read and returns that same object on every later read.
    ''' </summary>
    Public Shared ReadOnly Property Instance As VectorItemsLayerManager
        Get
            If _Instance Is Nothing Then
                _Instance = New VectorItemsLayerManager()
            End If

            Return _Instance

        End Get
    End Property

    ''' <summary>
    ''' False comes only from an exception while building or assigning the adapter; it is logged,
    ''' not rethrown, so callers must test the result.
    ''' </summary>
    Public Function SetShapeDataAdapter(ByVal filePath As String, ByVal vectorItemsLayer As DevExpress.XtraMap.VectorItemsLayer) As Boolean
        Dim shapeCorrecto As Boolean = True
        Dim adapter As DevExpress.XtraMap.ShapefileDataAdapter = Nothing
        Try
            ' Example: C:\datos\prov.shp becomes file:C:\datos\prov.shp before it is turned into a
            ' Uri.
            adapter = GetShapeFileDataAdapterFromFile(String.Format("file:{0}", filePath))

            If adapter IsNot Nothing Then
                vectorItemsLayer.Data = adapter
            End If
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            shapeCorrecto = False
        End Try

        Return shapeCorrecto
    End Function

    Public Function SetItemStorage(ByVal shapeType As ShapeTypes, ByVal vectorItemsLayer As DevExpress.XtraMap.VectorItemsLayer, Optional ByVal dt As DataTable = Nothing) As Boolean
        Dim shapeCorrecto As Boolean = True
        Dim itemStorage As DevExpress.XtraMap.SqlGeometryItemStorage = Nothing

        Try
            If itemStorage IsNot Nothing Then
                vectorItemsLayer.Data = itemStorage
            End If
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            shapeCorrecto = False
        End Try

        Return shapeCorrecto
    End Function

#Region "Event Handler"
    ''' <summary>
    ''' AndAlso keeps UsarProxy from being read when PROXYOBJ is Nothing; every other case leaves
    ''' the request with no proxy.
    ''' </summary>
    Public Sub Provider_WebRequest(ByVal sender As Object, ByVal e As MapWebRequestEventArgs)
        Try
            If ConstProxy.PROXYOBJ IsNot Nothing AndAlso ConstProxy.PROXYOBJ.UsarProxy Then
                e.Proxy = ConstProxy.PROXYOBJ.IwebProxy
            Else
                e.Proxy = Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Colorizer"
    ''' <summary>
    ''' Builds a fresh colorizer on each call, so callers never share one; each shape is coloured by
    ''' its NAME_2 attribute value.
    ''' </summary>
    Public Function createColorizer() As MapColorizer
        Try


            ' Create a choropleth colorizer.
            Dim choroplethColorizer As New ChoroplethColorizer()
            choroplethColorizer.ColorItems.AddRange(New ColorizerColorItem() {
                                                    New ColorizerColorItem(Color.FromArgb(100, 95, 139, 149)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 121, 150, 137)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 162, 168, 117)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 206, 187, 95)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 242, 203, 78)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 241, 193, 73)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 229, 168, 77)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 214, 134, 78)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 197, 100, 80)),
                                                    New ColorizerColorItem(Color.FromArgb(100, 186, 77, 81))})
            choroplethColorizer.RangeStops.AddRange(New Double() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10})

            'Setear value provider
            choroplethColorizer.ValueProvider = New ShapeAttributeValueProvider() With {.AttributeName = "NAME_2"}
            Return choroplethColorizer
        Catch ex As Exception

            Throw
        End Try
    End Function

#End Region


#Region "Private"


    'Crear ShapeFileDataAdapter
    Private Function GetShapeFileDataAdapterFromResources(ByVal _shpResource As Byte(), ByVal _dbfResource As Byte()) As ShapefileDataAdapter
        ' LoadFromStream receives geometry first, then attributes.
        Dim shpStream, dbfStream As MemoryStream
        shpStream = Nothing
        dbfStream = Nothing
        Try
            Dim adapter As New ShapefileDataAdapter

            ' A Nothing byte array makes the MemoryStream constructor throw; the Catch rethrows it
            ' unchanged.
            shpStream = New MemoryStream(_shpResource)
            dbfStream = New MemoryStream(_dbfResource)

            adapter.LoadFromStream(shpStream, dbfStream)
            Return adapter
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Crear ShapeFileDataAdapter
    Private Function GetShapeFileDataAdapterFromFile(ByVal filePath As String) As ShapefileDataAdapter
        Try
            Dim shapeFile As New ShapefileDataAdapter()

            ' RelativeOrAbsolute accepts the file: string from SetShapeDataAdapter as well as a
            ' bare relative path; other text makes the Uri constructor throw.
            shapeFile.FileUri = New Uri(filePath, UriKind.RelativeOrAbsolute)

            Return shapeFile
        Catch ex As Exception
            Throw
        End Try
    End Function

    'Crear SqlGeometryItemStorage
    Private Function GetShapeFileDataAdapterFromDataTable(ByRef dt As DataTable, name As String, value As String) As SqlGeometryItemStorage
        Try
            Dim itemStorage As New SqlGeometryItemStorage
            Dim item As SqlGeometryItem

            ' Each row yields one item with a single attribute, named by name, taken from the
            ' value column; an empty table gives empty storage, and a missing column throws.
            For Each row In dt.Rows
                ' The geom text is cleared of exponent notation before parsing, e.g. 1.5E-05
                ' becomes 0.000015.
                item = New SqlGeometryItem(SciNotationToDecimal(row("geom").ToString), 4236)
                item.Attributes.Add(New MapItemAttribute() With {.Name = name, .Value = row(value), .Type = GetType(String)})
                itemStorage.Items.Add(item)
            Next

            Return itemStorage

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rewrites scientific-notation tokens in space-separated text as plain decimals with a dot,
    ''' leaving other text untouched.
    ''' </summary>
    Private Function SciNotationToDecimal(ByVal stringToReplace As String) As String
        ' Anchored to a whole token, such as 1.5E-05 or -3e2.
        Dim sciPattern = "^[+|-]?\d\.?\d{0,}[E|e|X|x](10)?[\^\*]?[+|-]?\d+$"
        Dim resultado = stringToReplace

        ' This check is case-sensitive: text whose exponents all use lowercase e is returned as
        ' given, although the token match ignores case.
        If stringToReplace.Contains("E") Then
            ' Only single spaces split tokens, so a number glued to a bracket or comma, as in
            ' (1.5E-05, fails the anchored pattern and is kept.
            For Each match As String In stringToReplace.Split(CChar(" ")).Where(Function(v) Regex.IsMatch(v, sciPattern, RegexOptions.IgnoreCase))
                ' ToString follows the current culture, so a comma separator is turned back into a
                ' dot; Replace changes every occurrence of the token.
                resultado = resultado.Replace(match, Decimal.Parse(match, NumberStyles.Float, CultureInfo.InvariantCulture).ToString().Replace(",", "."))
            Next
        End If

        Return resultado
    End Function

#End Region

End Class
