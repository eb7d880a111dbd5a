' Base for map managers that colour and label the areas of a DevExpress vector layer from a
' ColorizeModel's data table. Rows are matched to areas by a key. Derived classes supply the layer
' through CapaMapa and the reset through ReiniciarMapa. For SQL-geometry layers, the attribute
' table kept in Data stands in for the layer items: ActualizarDatosSQL writes Valor and Etiqueta
' into its rows, and the two Obtener functions join against it. Each lookup first sets the data
' table's primary key to the model's key column, because Rows.Find needs it.
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraMap

Public MustInherit Class MapaBaseManager

    Public MustOverride Property CapaMapa() As CapaBase

    Private WithEvents _CapaActual As CapaBase = Nothing

    ''' <summary>
    ''' Attribute table of a SQL-geometry layer, one row per territory. When the layer's Data is a
    ''' SqlGeometryItemStorage, the Obtener functions join against this table instead of the layer
    ''' items; when it is Nothing, ActualizarDatosSQL does nothing.
    ''' </summary>
    Public Property Data As DataTable

    ''' <summary>
    ''' Labels each SqlGeometryItem from the model's table and stores its measure in Valor, then
    ''' hands the colour ranges to a CustomColorizer instead of filling paths itself. Items are
    ''' matched on the itemName attribute.
    ''' </summary>
    Protected Sub ColorearPorTramosSQL(ByRef layer As VectorItemsLayerBase,
                                       adapter As SqlGeometryItemStorage,
                                       colorize As ColorizeModel,
                                       itemName As String,
                                       itemId As String)
        Dim source As DataTable = colorize.DataSource

        Dim sourceKeyColumnName = colorize.SourceKeyColumnName
        Dim lableColumnName = colorize.LabelColumnName
        Dim valueColumnName = colorize.ValueColumnName
        Dim percentColumnName = colorize.PercentColumnName
        Dim tramosColores = colorize.ColorSet

        Dim showNameOnLabel As Boolean = colorize.ShowNameOnLabel
        Dim showValueOnLabel = colorize.ShowValueOnLabel
        Dim showPercentOnLabel = colorize.ShowPercentOnLabel
        Dim showValueDecimals = colorize.ShowValueDecimals
        Dim showPercentDecimals = colorize.ShowPercentDecimals

        Dim sValorTexto As String = Nothing
        Dim sValorFormat As String = String.Empty
        ' Percent values are shown with no decimals unless ShowPercentDecimals is set; value
        ' figures get two fixed decimals (F2) only when ShowValueDecimals is set, otherwise their
        ' default ToString.
        Dim sPorcentajeFormat As String = ":P0"
        If colorize.ShowValueDecimals Then
            sValorFormat = ":F2"
        End If
        If colorize.ShowPercentDecimals Then
            sPorcentajeFormat = ":P2"
        End If

        Dim dataStorage As New SqlGeometryItemStorage
        Try
            ' This exit comes before the Using block, so an empty adapter leaves the data table
            ' undisposed and the layer's colorizer unchanged.
            If adapter.Items.Count = 0 Then
                Exit Sub
            End If
            ' The Using block disposes the table returned by colorize.DataSource when it ends,
            ' after its PrimaryKey has been replaced.
            Using source
                ' Setting the key throws if the key column holds duplicate values; Rows.Find below
                ' cannot work without it.
                source.PrimaryKey = New DataColumn() {source.Columns(sourceKeyColumnName)}

                For Each item As SqlGeometryItem In adapter.Items
                    ' Etiqueta defaults to the item's own name, so an item with no matching row
                    ' keeps that label.
                    item.Attributes("Etiqueta").Value = item.Attributes(itemName).Value
                    Dim row = source.Rows.Find(item.Attributes(itemName).Value.ToString)
                    If Not row Is Nothing Then
                        sValorTexto = String.Empty
                        If showNameOnLabel Then
                            ' With ShowNameOnLabel the label is the row's label column, but any
                            ' value or percent text built below replaces it entirely.
                            item.Attributes("Etiqueta").Value = row(lableColumnName)
                            If (showValueOnLabel OrElse showPercentOnLabel) Then
                                If showValueOnLabel And (Not String.IsNullOrEmpty(valueColumnName)) Then
                                    sValorTexto += String.Format("{0}:{1" & sValorFormat & "}", item.Attributes(itemName).Value, row(valueColumnName))
                                End If
                                If showPercentOnLabel And (Not String.IsNullOrEmpty(percentColumnName)) Then
                                    ' The stored percent is on a 0–100 scale while the P format
                                    ' multiplies by 100, hence the division: 45 becomes 0.45 and
                                    ' prints as 45 with the culture's percent sign under P0. Value
                                    ' and percent pieces are appended one after the other with no
                                    ' separator.
                                    sValorTexto += String.Format("{0}:{1" & sPorcentajeFormat & "}", item.Attributes(itemName).Value, row(percentColumnName) / 100)
                                End If
                                If Not String.IsNullOrEmpty(sValorTexto) Then
                                    item.Attributes("Etiqueta").Value = sValorTexto
                                End If
                            End If
                        End If
                        ' Valor is written for every matched item regardless of the label flags,
                        ' and the colorizer ranges are compared against it.
                        item.Attributes("Valor").Value = CSng(row(valueColumnName))
                    End If
                Next

                layer.Colorizer = New CustomColorizer(tramosColores)

            End Using

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies measure and label text from the model's table into the rows of Data, matching Data's
    ''' itemName column against the model's key column. Rows without a match keep their existing
    ''' Valor and Etiqueta.
    ''' </summary>
    Protected Sub ActualizarDatosSQL(colorize As ColorizeModel, itemName As String)
        Dim sourceKeyColumnName = colorize.SourceKeyColumnName
        Dim lableColumnName = colorize.LabelColumnName
        Dim valueColumnName = colorize.ValueColumnName
        Dim percentColumnName = colorize.PercentColumnName

        Dim showNameOnLabel As Boolean = colorize.ShowNameOnLabel
        Dim showValueOnLabel = colorize.ShowValueOnLabel
        Dim showPercentOnLabel = colorize.ShowPercentOnLabel

        Dim sValorTexto As String = Nothing
        Dim sValorFormat As String = String.Empty
        Dim sPorcentajeFormat As String = ":P0"
        If colorize.ShowValueDecimals Then
            sValorFormat = ":F2"
        End If
        If colorize.ShowPercentDecimals Then
            sPorcentajeFormat = ":P2"
        End If

        If Data IsNot Nothing Then

            Try
                Using source = colorize.DataSource
                    source.PrimaryKey = New DataColumn() {source.Columns(sourceKeyColumnName)}
                    For Each row As DataRow In Data.Rows
                        ' The key is read as a string from Data's itemName column; the same value
                        ' prefixes each value or percent piece of the label.
                        Dim key As String = row(itemName)
                        If key IsNot Nothing Then
                            Dim item = source.Rows.Find(key)
                            If Not item Is Nothing Then
                                sValorTexto = String.Empty
                                ' Valor is copied as the raw cell, before any label work, so it is
                                ' set even when ShowNameOnLabel is off. In that case Etiqueta is
                                ' left untouched.
                                row("Valor") = item(valueColumnName)
                                If showNameOnLabel Then
                                    row("Etiqueta") = item(lableColumnName)
                                    If (showValueOnLabel OrElse showPercentOnLabel) Then
                                        If showValueOnLabel And (Not String.IsNullOrEmpty(valueColumnName)) Then
                                            sValorTexto += String.Format("{0}:{1" & sValorFormat & "}", row(itemName), item(valueColumnName))
                                        End If
                                        If showPercentOnLabel And (Not String.IsNullOrEmpty(percentColumnName)) Then
                                            sValorTexto += String.Format("{0}:{1" & sPorcentajeFormat & "}", row(itemName), item(percentColumnName) / 100)
                                        End If
                                        If Not String.IsNullOrEmpty(sValorTexto) Then
                                            row("Etiqueta") = sValorTexto
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End Using

            Catch ex As Exception
                Throw
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Fills each MapPath of the layer by the colour range its measure falls in, and sets its label
    ''' and Valor. Rows are looked up by the itemKey attribute, while default labels come from the
    ''' itemName attribute.
    ''' </summary>
    Protected Sub ColorearPorTramos(ByRef layer As VectorItemsLayerBase,
                                    colorize As ColorizeModel,
                                    itemKey As String,
                                    itemName As String)

        Dim source As DataTable = colorize.DataSource

        Dim sourceKeyColumnName = colorize.SourceKeyColumnName
        Dim lableColumnName = colorize.LabelColumnName
        Dim valueColumnName = colorize.ValueColumnName
        Dim percentColumnName = colorize.PercentColumnName
        Dim tramosColores = colorize.ColorSet

        Dim showNameOnLabel As Boolean = colorize.ShowNameOnLabel
        Dim showValueOnLabel = colorize.ShowValueOnLabel
        Dim showPercentOnLabel = colorize.ShowPercentOnLabel
        Dim sValorFormat As String = String.Empty
        Dim sPorcentajeFormat As String = ":P0"
        If colorize.ShowValueDecimals Then
            sValorFormat = ":F2"
        End If
        If colorize.ShowPercentDecimals Then
            sPorcentajeFormat = ":P2"
        End If

        Dim color As Color
        Dim sValorTexto As String = Nothing
        Dim dValorMeasure As Single = 0
        Try
            Using source
                ' First pass: every item gets its name as label and every path is made
                ' transparent. Areas skipped or unmatched in the second pass therefore show no
                ' stale colour.
                For Each item In layer.Data.Items
                    item.Attributes("Etiqueta").Value = item.Attributes(itemName).Value
                    Dim path As MapPath = TryCast(item, MapPath)
                    If path IsNot Nothing Then
                        path.Fill = Color.Transparent
                    End If
                Next

                ' If Rows.Find raises MissingPrimaryKeyException it is caught silently below,
                ' leaving the first pass's transparent fills and default labels in place.
                source.PrimaryKey = New DataColumn() {source.Columns(sourceKeyColumnName)}
                For Each item In layer.Data.Items
                    item.Attributes("Etiqueta").Value = item.Attributes(itemName).Value
                    Dim row = source.Rows.Find(item.Attributes(itemKey).Value.ToString)
                    If Not row Is Nothing Then
                        Dim path As MapPath = TryCast(item, MapPath)
                        If path IsNot Nothing Then
                            sValorTexto = String.Empty
                            ' The measure used for the range is the value column when values are
                            ' shown, otherwise the percent column. A DBNull in the chosen column
                            ' skips the area, keeping it transparent with its default label.
                            If showValueOnLabel And Not String.IsNullOrEmpty(valueColumnName) Then
                                If IsDBNull(row(valueColumnName)) Then
                                    Continue For
                                Else
                                    dValorMeasure = CSng(row(valueColumnName))
                                End If
                            ElseIf showPercentOnLabel And Not String.IsNullOrEmpty(percentColumnName) Then
                                If IsDBNull(row(percentColumnName)) Then
                                    Continue For
                                Else
                                    dValorMeasure = CSng(row(percentColumnName))
                                End If
                            End If
                            If showNameOnLabel Then
                                item.Attributes("Etiqueta").Value = row(lableColumnName)

                                If (showValueOnLabel OrElse showPercentOnLabel) Then
                                    If showValueOnLabel And Not String.IsNullOrEmpty(valueColumnName) Then
                                        ' Here value and percent are exclusive and joined to the
                                        ' label column with " : ", e.g. label Norte and value
                                        ' 12.345 with decimals give "Norte : 12.35" (decimal sign
                                        ' by culture).
                                        sValorTexto += String.Format("{0} : {1" & sValorFormat & "}", row(lableColumnName), row(valueColumnName))
                                    ElseIf showPercentOnLabel And Not String.IsNullOrEmpty(percentColumnName) Then
                                        sValorTexto += String.Format("{0} : {1" & sPorcentajeFormat & "}", row(lableColumnName), row(percentColumnName) / 100)
                                    End If
                                    If Not String.IsNullOrEmpty(sValorTexto) Then
                                        item.Attributes("Etiqueta").Value = sValorTexto
                                    End If
                                End If
                            End If
                            ' Valor receives the raw value cell even when the measure came from
                            ' the percent column.
                            item.Attributes("Valor").Value = row(valueColumnName)

                            ' Ranges are inclusive at both ends and the first match wins. With
                            ' (0,10,Red) and (10,20,Blue), a measure of 10 gets Red and 15 gets
                            ' Blue.
                            color = tramosColores.Where(Function(c) dValorMeasure >= c.Item1 And dValorMeasure <= c.Item2).Select(Function(c) c.Item3).FirstOrDefault
                            ' When no range matches, FirstOrDefault gives Color.Empty and the area
                            ' is left unfilled; any range colour (Color.Red too) is applied.
                            If Not color.IsEmpty Then
                                path.Fill = color
                            End If
                        End If
                    End If
                Next

            End Using
        Catch ex As MissingPrimaryKeyException

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Asignamos un color a cada área según el valor del LIST
    Protected Sub ColorearPorTramos(ByRef layer As VectorItemsLayerBase,
                                    tramosColores As List(Of Tuple(Of Single, Single, Color)))
        ' Recolours an already labelled layer from a range list. Non-path items such as pins are
        ' skipped, since only paths carry a fill.
        Dim color As Color
        Try
            ' A Nothing layer or one with no items returns without touching any fill.
            If layer Is Nothing Then Exit Sub
            If layer.Data.Items.Count = 0 Then Exit Sub

            For Each item In layer.Data.Items
                Dim path As MapPath = TryCast(item, MapPath)
                If path IsNot Nothing Then
                    ' The ranges are compared against each area's Valor attribute, so it must
                    ' already be set, for example by the colouring overload above. The same
                    ' rule applies here: only an area without a matching range is left as it is.
                    color = tramosColores.Where(Function(c) item.Attributes("Valor").Value >= c.Item1 And item.Attributes("Valor").Value <= c.Item2).Select(Function(c) c.Item3).FirstOrDefault
                    If Not color.IsEmpty Then
                        path.Fill = color
                    End If
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Asignamos un color a cada área
    Protected Sub Colorear(ByRef layer As VectorItemsLayerBase,
                           listaColores As List(Of Color))
        ' Gives each path a colour from the list in turn, restarting at the first colour when the
        ' list runs out.
        Dim index As Integer
        Try
            If layer Is Nothing OrElse listaColores Is Nothing Then Exit Sub
            If layer.Data.Items.Count = 0 OrElse listaColores.Count = 0 Then Exit Sub

            index = 0
            For Each item In layer.Data.Items
                Dim path As MapPath = TryCast(item, MapPath)
                If path IsNot Nothing Then
                    ' Only paths advance the index, so with 3 colours and 5 paths the fills are
                    ' colours 0, 1, 2, 0, 1, whatever non-path items sit between them.
                    If index > listaColores.Count - 1 Then index = 0
                    path.Fill = listaColores(index)
                    index += 1
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Quitamos un color a cada área
    Protected Sub RemoverColores(ByVal layer As VectorItemsLayerBase)
        ' Clears the fill of every path. Nothing for the Color structure is Color.Empty, so paths
        ' return to no explicit fill.
        Try
            If layer Is Nothing Then Exit Sub

            For Each item In layer.Data.Items
                Dim path As MapPath = TryCast(item, MapPath)
                If path IsNot Nothing Then
                    path.Fill = Nothing
                End If
            Next

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ' Obtenemos la lista de claves de datos que no tienen territorio
    Protected Function ObtenerDatosSinTerritorio(ByRef layer As VectorItemsLayerBase,
                                                 claveTerr As String,
                                                 tablaDato As DataTable,
                                                 claveDato As String) As List(Of String)
        ' Returns the claveDato keys of tablaDato rows that match no territory. It is a left outer
        ' join keeping only rows whose group is empty. With territories A, B, C and data keys A,
        ' C, D, the result is D. Duplicate data keys appear once per row.
        Dim territoriosSinDato As New List(Of String)
        Try
            ' For SQL-geometry layers territory keys come from the claveTerr column of Data;
            ' otherwise from each item's claveTerr attribute as text. Field(Of String) requires
            ' both key columns to be string-typed.
            If TypeOf layer.Data Is SqlGeometryItemStorage Then
                '   Datos sin territorios
                Dim listaTerritSqlSinDato = From r In tablaDato.AsEnumerable Group Join td In Data.AsEnumerable On r.Field(Of String)(claveDato) Equals td.Field(Of String)(claveTerr) Into DatosSinTerr = Group
                                            From sinTerr In DatosSinTerr.DefaultIfEmpty()
                                            Where sinTerr Is Nothing
                                            Select r.Field(Of String)(claveDato)
                territoriosSinDato = listaTerritSqlSinDato.ToList
            Else
                Dim ListaTerritoriosSinDato = From r In tablaDato.AsEnumerable Group Join tp In layer.Data.Items On r.Field(Of String)(claveDato) Equals tp.Attributes(claveTerr).Value.ToString Into DatosSinTerr = Group
                                              From sinTerr In DatosSinTerr.DefaultIfEmpty()
                                              Where sinTerr Is Nothing
                                              Select r.Field(Of String)(claveDato)
                territoriosSinDato = ListaTerritoriosSinDato.ToList
            End If
        Catch ex As Exception
            Throw
        End Try

        Return territoriosSinDato
    End Function

    ' Obtenemos la lista de nombre de territorios que no tienen el dato inidicado
    Protected Function ObtenerTerritoriosSinDato(ByRef layer As VectorItemsLayerBase,
                                                 claveTerr As String,
                                                 tablaDato As DataTable,
                                                 claveDato As String) As List(Of String)
        ' Reverse of the function above: territory keys with no row in tablaDato. With territories
        ' A, B, C and data keys A, C, D, the result is B.
        Dim datosSinTerr As New List(Of String)
        Try
            If TypeOf layer.Data Is SqlGeometryItemStorage Then
                Dim listadatosSinTerrSql = (From td In Data.AsEnumerable Group Join r In tablaDato.AsEnumerable On td.Field(Of String)(claveTerr) Equals r.Field(Of String)(claveDato) Into TerritoriosSinDato = Group
                                            From sinDato In TerritoriosSinDato.DefaultIfEmpty()
                                            Where sinDato Is Nothing
                                            Select td.Field(Of String)(claveTerr)).ToList
                datosSinTerr.AddRange(listadatosSinTerrSql)
            Else
                ' Non-SQL layers are joined on each item's claveTerr attribute text. The selected
                ' attribute values are converted with ToString afterwards to build the string
                ' list.
                Dim listaDatosSinTerr = (From r In layer.Data.Items Group Join td In tablaDato.AsEnumerable On r.Attributes(claveTerr).Value.ToString Equals td.Field(Of String)(claveDato) Into TerritoriosSinDato = Group
                                         From sinDato In TerritoriosSinDato.DefaultIfEmpty()
                                         Where sinDato Is Nothing
                                         Select r.Attributes(claveTerr).Value).ToList
                For Each value In listaDatosSinTerr
                    datosSinTerr.Add(value.ToString)
                Next
            End If
        Catch ex As Exception
            Throw
        End Try

        Return datosSinTerr
    End Function

    ''' <summary>
    ''' Implemented by each derived manager to bring its map back to the initial state.
    ''' </summary>
    Public MustOverride Sub ReiniciarMapa()

End Class
