' Builds map vector layers from three sources: a shapefile path, shapefile and dBase bytes held in
' memory, or a DataTable of geometry text. Each constructor assigns the resulting adapter or item
' storage to the layer's Data, and the items carry a Valor attribute that createColorizer reads to
' shade shapes. Subclasses choose the source and the attribute and column names, and a proxy
' handler reading ConstProxy is also exposed.
Imports DevExpress.Utils
Imports DevExpress.XtraMap
Imports PELRAVEL_Base.Declaraciones
Imports PELRAVEL_Base

Imports System
Imports System.Collections.Generic
Imports System.Text
Imports System.Globalization

Public MustInherit Class VectorItemsLayerBase
    Inherits VectorItemsLayer

    ''' <summary>
    ''' Prefixes the path with file: to form a URI; any failure is logged and swallowed, leaving
    ''' Data unset.
    ''' </summary>
    Protected Sub New(ByVal filePath As String)
        Dim adapter As ShapefileDataAdapter = Nothing
        Try
            adapter = GetShapeFileDataAdapterFromFile(String.Format("file:{0}", filePath))
            If adapter IsNot Nothing Then
                Me.Data = adapter
            End If
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the path constructor, a load failure here is logged and rethrown.
    ''' </summary>
    Protected Sub New(ByVal _shpResource As Byte(), ByVal _dbfResource As Byte())
        Dim adapter As ShapefileDataAdapter = Nothing
        Try
            adapter = GetShapeFileDataAdapterFromResources(_shpResource, _dbfResource)
            If adapter IsNot Nothing Then
                Me.Data = adapter
            End If
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Throw
        End Try
    End Sub

#Region "Proveedor de vectores (To Build)"
    ''' <summary>
    ''' Clears Valor on each loaded shape, so colouring starts from no value until data is supplied.
    ''' </summary>
    Protected Sub shapefileDataAdapterItemsLoaded(sender As Object, e As ItemsLoadedEventArgs)
        For Each item As MapItem In e.Items
            item.Attributes("Valor").Value = Nothing
        Next
    End Sub

    ''' <summary>
    ''' The name argument is the attribute that holds each item's identifying text, value is the
    ''' column it is read from, and colorColName is an optional column copied to a Color attribute.
    ''' </summary>
    Protected Sub New(ByVal dt As DataTable, ByVal name As String, ByVal value As String, Optional colorColName As String = Nothing)
        Try

            Dim storage As SqlGeometryItemStorage = GetShapeFileDataAdapterFromDataTable(dt, name, value, colorColName)

            If storage IsNot Nothing Then
                Me.Data = storage
            End If

        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Throw
        End Try
    End Sub
#End Region

#Region "Proxy"
    Public Sub Provider_WebRequest(ByVal sender As Object, ByVal e As MapWebRequestEventArgs)
        Try
            If (Not (ConstProxy.PROXYOBJ) Is Nothing) AndAlso ConstProxy.PROXYOBJ.UsarProxy Then
                e.Proxy = ConstProxy.PROXYOBJ.IwebProxy
            Else
                e.Proxy = Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns a new choropleth colorizer on each call: ten translucent colours (alpha 100) paired
    ''' with ten range stops from 1 to 10, with the shade picked from each shape's Valor attribute.
    ''' </summary>
    Public Function createColorizer() As MapColorizer
        Try

            Dim chColorize As ChoroplethColorizer = New ChoroplethColorizer

            ' Set colorization range 
            chColorize.ColorItems.AddRange(
                New ColorizerColorItem() {New ColorizerColorItem(Color.FromArgb(100, 95, 139, 149)), New ColorizerColorItem(Color.FromArgb(100, 121, 150, 137)),
                                          New ColorizerColorItem(Color.FromArgb(100, 162, 168, 117)), New ColorizerColorItem(Color.FromArgb(100, 206, 187, 95)),
                                          New ColorizerColorItem(Color.FromArgb(100, 242, 203, 78)), New ColorizerColorItem(Color.FromArgb(100, 241, 193, 73)),
                                          New ColorizerColorItem(Color.FromArgb(100, 229, 168, 77)), New ColorizerColorItem(Color.FromArgb(100, 214, 134, 78)),
                                          New ColorizerColorItem(Color.FromArgb(100, 197, 100, 80)), New ColorizerColorItem(Color.FromArgb(100, 186, 77, 81))})

            chColorize.RangeStops.AddRange(New Double() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10})

            ' Set what values will be used for colorization 
            Dim colorizeValueProvider As ShapeAttributeValueProvider = New ShapeAttributeValueProvider
            ' Colour is read from each shape's Valor attribute.
            colorizeValueProvider.AttributeName = "Valor"
            chColorize.ValueProvider = colorizeValueProvider
            Return chColorize

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GetShapeFileDataAdapterFromResources(ByVal _shpResource As Byte(), ByVal _dbfResource As Byte()) As ShapefileDataAdapter
        Dim shpStream As IO.MemoryStream = Nothing
        Dim dbfStream As IO.MemoryStream = Nothing
        Try

            Dim adapter As ShapefileDataAdapter = New ShapefileDataAdapter()
            ' The handler is attached before LoadFromStream, so it is in place when items load.
            AddHandler adapter.ItemsLoaded, AddressOf Me.shapefileDataAdapterItemsLoaded
            shpStream = New IO.MemoryStream(_shpResource)
            dbfStream = New IO.MemoryStream(_dbfResource)
            adapter.LoadFromStream(shpStream, dbfStream)
            Return adapter
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GetShapeFileDataAdapterFromFile(ByVal filePath As String) As ShapefileDataAdapter
        Try

            Return New ShapefileDataAdapter() With {
               .FileUri = New Uri(filePath, UriKind.RelativeOrAbsolute)
           }
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function GetShapeFileDataAdapterFromDataTable(ByRef dt As DataTable, ByVal name As String, ByVal value As String, Optional colorColName As String = Nothing) As SqlGeometryItemStorage

        Try
            ' A null table yields an empty storage rather than Nothing.
            Dim storage As SqlGeometryItemStorage = New SqlGeometryItemStorage

            'Asociamos la propiedad codigo postal con el valor de la propiedad

            If Not dt Is Nothing Then
                For Each item In dt.Rows
                    ' The geom text is rewritten so that numbers in E notation become plain
                    ' decimals before the geometry is built.
                    Dim geometrytItem As SqlGeometryItem = New SqlGeometryItem(SciNotationToDecimal(item("geom").ToString()), 4236)
                    ' If the table has a column named NOMBRE in any case, that column replaces the
                    ' value column; for the Concesiones layer, the Nombre attribute then takes the
                    ' Nombre text instead of IdConcesion, and the replacement holds for all later
                    ' rows.
                    For Each dc As DataColumn In dt.Columns
                        If dc.ToString().ToUpper() = "NOMBRE" Then
                            value = dc.ToString()
                            Exit For
                        End If
                    Next
                    ' Each row must provide Etiqueta and Valor columns, plus Color when
                    ' colorColName is given, or the column lookup throws.
                    geometrytItem.Attributes.Add(New MapItemAttribute() With {.Name = name, .Value = item(value), .Type = GetType(String)})
                    geometrytItem.Attributes.Add(New MapItemAttribute() With {.Name = "Etiqueta", .Value = item("Etiqueta"), .Type = GetType(String)})
                    geometrytItem.Attributes.Add(New MapItemAttribute() With {.Name = "Valor", .Value = item("Valor"), .Type = GetType(Double)})
                    If (Not String.IsNullOrEmpty(colorColName)) Then
                        geometrytItem.Attributes.Add(New MapItemAttribute() With {.Name = "Color", .Value = item(colorColName), .Type = GetType(String)})
                    End If
                    storage.Items.Add(geometrytItem)
                Next
            End If
            Return storage
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rewrites only when the text holds an uppercase E. Tokens are split on spaces, and each whole
    ''' token matching the pattern in any case is parsed as an invariant-culture decimal; for
    ''' example, 1.5E-3 becomes 0.0015, while a token joined to a bracket or comma does not match
    ''' and is left as is.
    ''' </summary>
    Private Function SciNotationToDecimal(ByVal stringToReplace As String) As String

        Dim sciPattern As String = "^[+|-]?\d\.?\d{0,}[E|e|X|x](10)?[\^\*]?[+|-]?\d+$"
        Dim res As String = stringToReplace

        If (stringToReplace.Contains("E")) Then
            Dim listNumericStrings() As String = stringToReplace.Split(New Char() {" "c})
            For Each str As String In listNumericStrings.Where(Function(w) System.Text.RegularExpressions.Regex.IsMatch(w, sciPattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                ' Decimal.ToString follows the current culture, so a comma separator is turned
                ' back into a dot, and Replace swaps every occurrence of the token in the whole
                ' text.
                res = res.Replace(str, Decimal.Parse(str, NumberStyles.Float, CultureInfo.InvariantCulture).ToString().Replace(",", "."))
            Next

        End If
        Return res

    End Function
End Class
