' Shows a point of sale or a concession on a Bing map, lets the user place or drag its single
' pushpin, and writes the pin's coordinates back to the database. The caller fills the public
' fields before showing the form, and tipo picks the tables, the header and the pin text. On Load
' the stored coordinates are used when valid. Otherwise the address is geocoded, and if that
' fails, a territory table lookup gives a fallback position. The pin lives in a layer named
' "PushpinLayer" and carries tipo as its Text, which is how the button handlers find it again.
' Dragging works only while ToggleSwitch is on: mouse down grabs the pin into _item, mouse move
' follows the cursor, and mouse up drops it.
Imports DevExpress.XtraMap
Imports PELRAVEL.MapasCore

Namespace SIMMIX_RED
Public NotInheritable Class frmMapaConcesion

    Dim lat As Double
    Dim lon As Double

    ''' <summary>
    ''' "PUNTOVENTA" selects the point-of-sale tables and captions; any other value, including the
    ''' empty default, selects the concession ones. It is also the Text given to the pin and
    ''' searched for later.
    ''' </summary>
    Public tipo As String = ""
    Public nomCon As String = ""
    Public nomPv As String = ""
    ''' <summary>
    ''' Key values that are escaped with TextoSql and placed in the WHERE clauses of both the load
    ''' query and the save statements.
    ''' </summary>
    Public IdArma As String = ""
    Public IdZona As String = ""
    Public IdCon As String = ""
    Public IdPV As String = ""
    Public dirCon As String = ""
    Public localidad As String = ""
    Public provincia As String = ""
    Public cp As String = ""

    ''' <summary>
    ''' When True, Load ignores coordinates already stored in the row and geocodes the address
    ''' instead.
    ''' </summary>
    Public hayCambioDireccion As Boolean = False

    ''' <summary>
    ''' The pin grabbed on mouse down; a non-Nothing value means a drag is in progress, and mouse up
    ''' clears it.
    ''' </summary>
    Private _item As MapPushpin

    Private ReadOnly _MapaManager As New MapaManager

    ''' <summary>
    ''' Adds the Bing map in cargarMapa and removes it in FormClosing, which runs before FormClosed
    ''' disposes the form.
    ''' </summary>
    Private ReadOnly _MapControlManager As New MapControlManager()

    Private Sub frmMapaConcesion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        dispose()
    End Sub
    Private Sub frmMapaConcesion_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _MapControlManager.QuitarMapaBing(MapCtrl)
    End Sub

    ''
    '' Carga el mapa(Map Control)
    ''
    Private Sub cargarMapa()
        ' A failure is only shown as a message with the full exception text, so Load carries on
        ' with whatever map state was reached.
        Try
            'Se define la coordenada para la posición central del mapa
            MapCtrl.CenterPoint = New GeoPoint(40.5, -3.5)
            'Activamos el panel con los botones de zoom IN, OUT y la bola de desplazamiento
            MapCtrl.NavigationPanelOptions.Visible = True
            MapCtrl.ZoomLevel = 6 'Se define el nivel de zoom
            'Se añade el mapa
            _MapControlManager.AñadirMapaBing(MapCtrl, True)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''
    '' Para mover los pushpins
    ''
    Private Sub MapCtrl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MapCtrl.MouseDown
        '' Solo si el toggle switch está activado se permite mover un pushpin 
        If ToggleSwitch.IsOn Then
            ' Hit-tests the cursor so that a press on empty map space leaves _item unset and
            ' panning works as usual.
            Dim hitInfo As MapHitInfo = MapCtrl.CalcHitInfo(e.Location)
            If hitInfo.InMapPushpin Then
                ' Scrolling is turned off so the drag moves the pin instead of panning the map;
                ' MouseUp turns it back on.
                MapCtrl.EnableScrolling = False
                ' HitObjects is cast to an object array and its first element is taken as the
                ' pushpin under the cursor.
                _item = CType(CType(hitInfo.HitObjects, Object())(0), MapPushpin)
            End If
        End If
    End Sub
    Private Sub MapCtrl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MapCtrl.MouseMove
        '' Solo si el toggle switch está activado se permite mover un pushpin 
        If ToggleSwitch.IsOn AndAlso _item IsNot Nothing Then
            ' GetY is the latitude and GetX the longitude, so the text boxes track the pin live
            ' during the drag.
            Dim location As DevExpress.Map.CoordPoint = MapCtrl.ScreenPointToCoordPoint(New MapPoint(e.X, e.Y))
            _item.Location = location
            Me.txtlat.Text = _item.Location.GetY.ToString
            Me.txtlon.Text = _item.Location.GetX.ToString
        End If
    End Sub
    Private Sub MapCtrl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MapCtrl.MouseUp
        '' Solo si el toggle switch está activado se permite mover un pushpin
        If ToggleSwitch.IsOn AndAlso _item IsNot Nothing Then
            Dim location As DevExpress.Map.CoordPoint = MapCtrl.ScreenPointToCoordPoint(New MapPoint(e.X, e.Y))
            MapCtrl.EnableScrolling = True
            ' The final point goes to the first pin of PushpinLayer rather than to _item; these
            ' are the same object when that layer holds a single pin.
            Dim myPrimerPushPin As MapPushpin = Me.obtenerPrimerPushPin("PushpinLayer")
            If Not myPrimerPushPin Is Nothing Then
                myPrimerPushPin.Location = location
            End If
            ' Clearing _item ends the drag, so later MouseMove events no longer move the pin.
            _item = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Returns the first pin in the named layer whose Text matches exactly, or Nothing if the layer
    ''' is missing, is not a VectorItemsLayer, has no MapItemStorage, or has no match. Every item is
    ''' cast to MapPushpin before filtering.
    ''' </summary>
    Private Function obtenerPushPinPorText(layerName As String, pushPinText As String) As MapPushpin

        Dim myPushPinObject As MapPushpin = Nothing
        Dim layer = TryCast(MapCtrl.Layers(layerName), VectorItemsLayer)
        If layer IsNot Nothing Then

            Dim storage = TryCast(layer.Data, MapItemStorage)
            If storage IsNot Nothing Then
                Dim items As MapItemCollection = storage.Items
                Dim myPushPins As IEnumerable(Of MapPushpin) = (From mypp As MapPushpin In (From mypp As MapItem In items Select CType(mypp, MapPushpin))
                                                                Where mypp.Text = pushPinText)
                myPushPinObject = (From mypp As MapPushpin In myPushPins Select mypp).FirstOrDefault
            End If
        End If

        Return myPushPinObject


    End Function

    ''' <summary>
    ''' Same lookup as obtenerPushPinPorText but without the Text filter, so an empty layer yields
    ''' Nothing.
    ''' </summary>
    Private Function obtenerPrimerPushPin(layerName As String) As MapPushpin

        Dim myPushPinObject As MapPushpin = Nothing
        Dim layer = TryCast(MapCtrl.Layers(layerName), VectorItemsLayer)
        If layer IsNot Nothing Then

            Dim storage = TryCast(layer.Data, MapItemStorage)
            If storage IsNot Nothing Then
                Dim items As MapItemCollection = storage.Items
                Dim myPushPins As IEnumerable(Of MapPushpin) = From mypp As MapItem In items Select CType(mypp, MapPushpin)
                myPushPinObject = (From mypp As MapPushpin In myPushPins Select mypp).FirstOrDefault
            End If
        End If

        Return myPushPinObject


    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, for example d'Or
    ''' becomes d''Or.
    ''' </summary>
    Private Shared Function TextoSql(valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''
    '' Actualizar la posición
    ''
    Private Sub btnActPos_Click(sender As Object, e As EventArgs) Handles btnActPos.Click

        ' The new pin is replaced at once by the lookup; if no pin has Text equal to tipo, nothing
        ' is saved and the form stays open.
        Dim myPushPinObject As New MapPushpin()
        myPushPinObject = Me.obtenerPushPinPorText("PushpinLayer", tipo)
        If myPushPinObject Is Nothing Then Return
        Dim Instruccion As String = ""

        If tipo = "PUNTOVENTA" Then
            ' The Double is turned into text with the current culture, and commas are then
            ' replaced by dots so a value such as -3,7 reaches SQL as -3.7.
            Instruccion = "UPDATE puntosventa_7 SET LONGITUD=" & Replace(myPushPinObject.Location.GetX, ",", ".") & ",LATITUD=" & Replace(myPushPinObject.Location.GetY, ",", ".") &
                " WHERE " &
                "IDARMA='" & TextoSql(IdArma) & "' " &
                " AND IDPV = '" & TextoSql(IdPV) & "' " &
                " AND IDCONCESION = '" & TextoSql(IdCon) & "' " &
                " AND IDZONA='" & TextoSql(IdZona) & "' " &
                " AND EMPRESA='" & TextoSql(Declaraciones.UserInfo.Red) & "' " &
                " AND IDUNICO='" & TextoSql(Declaraciones.UserInfo.IdUnico) & "' "
            ' The DELETE is appended to the UPDATE string, so both go to the server as one batch
            ' that also removes the matching pending row.
            Instruccion = Instruccion & "Delete puntosventa_Ptes_7 where " &
                " IDUNICO='" & TextoSql(Declaraciones.UserInfo.IdUnico) & "' AND " &
                " EMPRESA='" & TextoSql(Declaraciones.UserInfo.Red) & "' AND " &
                " IDARMA='" & TextoSql(IdArma) & "' AND " &
                " IDPV='" & TextoSql(IdPV) & "' AND " &
                " IDZONA='" & TextoSql(IdZona) & "' AND " &
                " IDCONCESION='" & TextoSql(IdCon) & "' "
        Else
            Instruccion = "UPDATE concesion_7 SET LONGITUD=" & Replace(myPushPinObject.Location.GetX, ",", ".") & ",LATITUD=" & Replace(myPushPinObject.Location.GetY, ",", ".") &
               " WHERE " &
               "IDARMA='" & TextoSql(IdArma) & "' AND " &
               "IDCONCESION = '" & TextoSql(IdCon) & "' " &
               " AND IDZONA='" & TextoSql(IdZona) & "' " &
               " AND EMPRESA='" & TextoSql(Declaraciones.UserInfo.Red) & "' " &
               " AND IDUNICO='" & TextoSql(Declaraciones.UserInfo.IdUnico) & "' "
            Instruccion = Instruccion & "Delete concesiones_Ptes_7 where " &
                " IDUNICO='" & TextoSql(Declaraciones.UserInfo.IdUnico) & "' AND " &
               " EMPRESA='" & TextoSql(Declaraciones.UserInfo.Red) & "' AND " &
                " IDZONA='" & TextoSql(IdZona) & "' AND " &
                " IDCONCESION='" & TextoSql(IdCon) & "' " & " AND " &
                " IDARMA='" & TextoSql(IdArma) & "'"
        End If

        ' The second argument is False here, unlike the True used for the SELECT queries in Load,
        ' and the result is not used.
        PELRAVEL_Base.WebDs.MyReader(Instruccion, False, "WEBDS_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

        ' Reloads the pending-items form only when it is open, since its rows for this item were
        ' just deleted.
        If Declaraciones.FormsOpen.ConcesionesPtes Then
            My.Forms.frmPtes2.CargarTodoPtes()
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Moves the pin to the typed coordinates, or creates the layer and pin if none carries tipo as
    ''' Text, then recenters on that point. Double.Parse throws on text that is not a number, such
    ''' as an empty box.
    ''' </summary>
    Private Sub btnPingLATLON_Click(sender As Object, e As EventArgs) Handles btnPingLATLON.Click
        Dim central As New GeoPoint
        Dim myPushPinObject As New MapPushpin()
        myPushPinObject = Me.obtenerPushPinPorText("PushpinLayer", tipo)
        If myPushPinObject IsNot Nothing Then
            ' The typed text is converted to Double using the invariant culture. Commas become dots
            ' so that "40,4168" and "40.4168" both read as the same value.
            central = New GeoPoint(Double.Parse(Me.txtlat.Text.ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture), Double.Parse(Me.txtlon.Text.ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
            myPushPinObject.Location = central
        Else

            Dim mystorage As New MapItemStorage
            Dim myLayer As New VectorItemsLayer
            myLayer.Data = mystorage
            ' The name is what obtenerPushPinPorText and obtenerPrimerPushPin use to find this
            ' layer again.
            myLayer.ZIndex = -1
            myLayer.Name = "PushpinLayer"
            central = New GeoPoint(Double.Parse(Me.txtlat.Text.ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture), Double.Parse(Me.txtlon.Text.ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture))
            Dim myCollection = mystorage.Items
            Dim myPushPin As New MapPushpin
            myPushPin.Location = central
            ' Setting Text to tipo lets the save button and later clicks find this pin.
            myPushPin.Text = tipo
            myCollection.Add(myPushPin)
            MapCtrl.Layers.Add(myLayer)

        End If

        MapCtrl.CenterPoint = central
        ' Zoom 12 is one step closer than the 11 that Load uses.
        MapCtrl.ZoomLevel = 12

    End Sub

    ''
    '' Carga la info
    ''
    Private Async Sub frmMapaConcesion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ''
        ''carga el mapa 
        ''
        cargarMapa()
        ''
        '' Cabecera
        ''
        If tipo = "PUNTOVENTA" Then
            Me.Text = "Posición del punto de venta"
            Me.grpControl.Text = nomPv
        Else
            Me.Text = "Posición de la concesión"
            Me.grpControl.Text = nomCon
        End If
        ''
        '' Datos de la dirección que recibimos 
        ''
        Me.lblProvincia.Text = provincia
        Me.lblLocalidad.Text = localidad
        Me.lblDireccion.Text = dirCon
        Me.lblCP.Text = cp

        ' Wait cursor for the database reads and the geocoding call; it is reset at the end of
        ' Load.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor ''Ponemos cursor de reloj de arena
        Dim ds As New DataSet
        If tipo = "PUNTOVENTA" Then
            ds = PELRAVEL_Base.WebDs.MyReader("select * from puntosventa_7 where IdArma='" & TextoSql(IdArma) & "' and IdZona='" & TextoSql(IdZona) & "' and IdPV='" & TextoSql(IdPV) & "' and IdConcesion='" & TextoSql(IdCon) & "' AND IDUNICO='" & TextoSql(Declaraciones.UserInfo.IdUnico) & "'", True, "WEBDS_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
        Else
            ds = PELRAVEL_Base.WebDs.MyReader("select * from concesion_7 where IdArma='" & TextoSql(IdArma) & "' and IdZona='" & TextoSql(IdZona) & "' and IdConcesion='" & TextoSql(IdCon) & "' AND IDUNICO='" & TextoSql(Declaraciones.UserInfo.IdUnico) & "'", True, "WEBDS_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
        End If

        Dim mystorage As New MapItemStorage
        Dim myLayer As New VectorItemsLayer
        Dim myCoordenadas As New GeoPoint

        ' With no matching row, no pin is added and the map centers on the default GeoPoint
        ' created above.
        If ds.Tables("Table").Rows.Count > 0 Then
            ' Stored values are used only when both are non-empty, neither is "0", and
            ' hayCambioDireccion is False. For example, latitud "0" with a valid longitud falls
            ' through to geocoding.
            If ds.Tables("Table").Rows(0)("longitud").ToString <> "0" And ds.Tables("Table").Rows(0)("latitud").ToString <> "0" And ds.Tables("Table").Rows(0)("longitud").ToString <> "" And ds.Tables("Table").Rows(0)("latitud").ToString <> "" And Not Me.hayCambioDireccion Then
                myLayer.Data = mystorage
                myLayer.ZIndex = -1
                myLayer.Name = "PushpinLayer"
                ' The strings are converted to Double by implicit conversion using the current
                ' culture.
                myCoordenadas = New GeoPoint(ds.Tables("Table").Rows(0)("latitud").ToString, ds.Tables("Table").Rows(0)("longitud").ToString)
                Dim myCollection = mystorage.Items
                Dim myPushPin As New MapPushpin
                myPushPin.Location = myCoordenadas
                myPushPin.Text = tipo
                myCollection.Add(myPushPin)
                MapCtrl.Layers.Add(myLayer)

            Else

                ' The address parts are joined with spaces and " ESPAÑA" is appended. Await frees
                ' the UI thread during the request.
                Dim myCoordenadasListObject As Coordinates_Model =
                            Await PELRAVEL.MapasCore.BingHelper.getCoordenadasFromAddressAsync(lblDireccion.Text & " " & lblCP.Text & " " & lblLocalidad.Text & " " & lblProvincia.Text & " ESPAÑA", 1, PELRAVEL_Base.Declaraciones.proxy)

                Dim haCargado As Boolean = False
                If Not myCoordenadasListObject Is Nothing Then
                    myLayer.Data = mystorage
                    myLayer.ZIndex = -1
                    myLayer.Name = "PushpinLayer"
                    myCoordenadas = New GeoPoint(myCoordenadasListObject.Latitude, myCoordenadasListObject.Longitude)

                    Dim myCollection = mystorage.Items
                    Dim myPushPin As New MapPushpin
                    myPushPin.Location = myCoordenadas
                    myPushPin.Text = tipo
                    myCollection.Add(myPushPin)
                    MapCtrl.Layers.Add(myLayer)
                    haCargado = True
                End If

                ' This fallback runs only when geocoding returned Nothing, and it matches on
                ' province, municipality and postal code.
                If Not haCargado Then
                    Dim mysqlstring = "select top 1 latitud,longitud from administracionOnline.dbo.territorio_7 where " &
                    " PROVINCIA='" & TextoSql(provincia) & "' AND " &
                    " NMUNI='" & localidad.Replace("'", "''") & "' AND " &
                    " CPOST='" & TextoSql(cp) & "'"
                    ds.Tables.Clear()

                    ds = PELRAVEL_Base.WebDs.MyReader(mysqlstring, True, "WEBDS_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
                    If ds.Tables("Table").Rows.Count > 0 Then

                        myLayer.Data = mystorage
                        myLayer.ZIndex = -1
                        myLayer.Name = "PushpinLayer"
                        ' Columns 0 and 1 are latitud and longitud, in the order of the SELECT
                        ' above.
                        myCoordenadas = New GeoPoint(ds.Tables("Table").Rows(0)(0), ds.Tables("Table").Rows(0)(1))

                        Dim myCollection = mystorage.Items
                        Dim myPushPin As New MapPushpin
                        myPushPin.Location = myCoordenadas
                        myPushPin.Text = tipo
                        myCollection.Add(myPushPin)
                        MapCtrl.Layers.Add(myLayer)
                    End If
                End If

            End If
        End If
        ' Runs whichever branch supplied the point; if every lookup failed, the map centers on the
        ' default GeoPoint and no pin exists.
        MapCtrl.CenterPoint = myCoordenadas
        MapCtrl.ZoomLevel = 11

        ' Seeds the text boxes so btnPingLATLON_Click starts from the loaded position.
        Me.txtlat.Text = myCoordenadas.Latitude.ToString
        Me.txtlon.Text = myCoordenadas.Longitude.ToString


        Cursor.Current = System.Windows.Forms.Cursors.Default ''Recuperamos cursor normal


    End Sub


End Class
End Namespace
