' Edits the value ranges used to colour a map: nine slots, each with a from box, a to box, a
' record-count label and a colour picker, of which the first r are active. On load it fetches the
' user's palettes into a radio group and binds the slot controls into four arrays indexed 1 to 9.
' Picking a palette spreads its colours over the pickers, and the first pick also enables slot 1
' and the buttons. The add and remove buttons move r by one slot, and each change re-reads the
' values from the server and recomputes the ranges through TramosManager. Saving hands the arrays
' and r to frmMapas and closes EdTramosMapa.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraMap
Imports PELRAVEL.MapasCore
Imports PELRAVEL_Base
Imports ZENVORIO.Declaraciones
Imports ZENVORIO.SIMMIX_MAP

Partial Public Class UC_EdTramosMapa
    Inherits System.Windows.Forms.UserControl

    'Define looks
    Shared Sub New()
        ' Runs once for the type, before any instance is built, so the bonus skins are registered
        ' before any control is drawn.
        DevExpress.UserSkins.BonusSkins.Register()
        DevExpress.Skins.SkinManager.EnableFormSkins()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Declaracion Variables"
    ''' <summary>
    ''' Number of active slots, which is also the index of the last active slot; the add and remove
    ''' handlers keep it between 1 and 9.
    ''' </summary>
    Dim r As Integer = 1
    ''' <summary>
    ''' Upper bound 9 gives ten Object elements, but only indices 1 to 9 are filled, so index 0
    ''' stays Nothing; calls such as .enabled and .text on these elements are late-bound.
    ''' </summary>
    Dim colorArray(9), tramoDesde(9), tramoHasta(9), numReg(9)
    ''' <summary>
    ''' Set by Inicializar so that only the first palette selection enables slot 1 and the buttons.
    ''' </summary>
    Dim Inicializado As Boolean = False

#End Region


#Region "ccc"

    ''' <summary>
    ''' Palettes are loaded first, then the slot arrays are bound, and every handler that indexes
    ''' the arrays depends on that binding.
    ''' </summary>
    Private Sub EdTramos_Load(sender As Object, e As EventArgs) Handles Me.Load
        RellenarDatasetPaletas()
        RellenarInfo(tramoDesde, tramoHasta, colorArray, numReg)
    End Sub

    ''' <summary>
    ''' Sends the selection held by frmMapas.UC_SeleccionDR1 to the service and wraps the returned
    ''' table in a new DataSet; it is called again on every recalculation, so each add or remove
    ''' makes a server request.
    ''' </summary>
    Private Shared Function GetMatricul() As DataSet
        Dim Dts As DataSet
        Dim Dt As DataTable
        Dt = HttpManager.Instance.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", frmMapasHelper.CrearArrayObjetos(frmMapas.UC_SeleccionDR1), True)

        Dts = New DataSet()
        Dts.Tables.Add(Dt)
        Return Dts
    End Function

    Private Sub RellenarDatasetPaletas()
        Dim DtPaleta As DataTable
        ' Sends UserInfo to the service and passes the returned table straight to RellenarPaletas.
        DtPaleta = HttpManager.Instance.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getPaletasUser", UserInfo, True)
        RellenarPaletas(DtPaleta)
    End Sub

    'Funcion utilizada para convertir un color en su valor Hexadecimal
    Private Overloads Shared Function ToHex(ByVal color As Color) As String
        ' Writes alpha first, two hex digits per channel, so opaque red gives "#FFFF0000".
        Return String.Format("#{0:X2}{1:X2}{2:X2}{3:X2}", color.A, color.R, color.G, color.B)
    End Function

    ''' <summary>
    ''' Reads only the first row and its first four columns, pairing them by position with the four
    ''' display names, so the table needs at least one row and four columns.
    ''' </summary>
    Private Sub RellenarPaletas(DtPaleta As DataTable)

        Dim arrDt() As Object = {DtPaleta.Rows(0).Item(0), DtPaleta.Rows(0).Item(1), DtPaleta.Rows(0).Item(2), DtPaleta.Rows(0).Item(3)}
        Dim arrNombrePaletas() As String = {"Moon", "Bosque", "Mineral", "Personalizado"}
        Dim counter As Integer

        For counter = 0 To arrDt.Length - 1
            ' The item value is the palette's colour string that SepararColores later splits; the
            ' name is the caption the user sees.
            rgPaletas.Properties.Items.Add(New RadioGroupItem(arrDt(counter), arrNombrePaletas(counter)))
        Next
    End Sub


    ''' <summary>
    ''' Stores the designer controls into the arrays passed in, which are the form's own arrays, so
    ''' afterwards slot n is reached as tramoDesde(n), tramoHasta(n), colorArray(n) and numReg(n).
    ''' </summary>
    Private Sub RellenarInfo(ByVal tramoDesde As Object(), ByVal tramoHasta As Object(), ByVal colorArray As Object(), ByVal numReg As Object())
        tramoDesde(1) = tbD1
        tramoDesde(2) = tbD2
        tramoDesde(3) = tbD3
        tramoDesde(4) = tbD4
        tramoDesde(5) = tbD5
        tramoDesde(6) = tbD6
        tramoDesde(7) = tbD7
        tramoDesde(8) = tbD8
        tramoDesde(9) = tbD9

        tramoHasta(1) = tbH1
        tramoHasta(2) = tbH2
        tramoHasta(3) = tbH3
        tramoHasta(4) = tbH4
        tramoHasta(5) = tbH5
        tramoHasta(6) = tbH6
        tramoHasta(7) = tbH7
        tramoHasta(8) = tbH8
        tramoHasta(9) = tbH9

        colorArray(1) = cp1
        colorArray(2) = cp2
        colorArray(3) = cp3
        colorArray(4) = cp4
        colorArray(5) = cp5
        colorArray(6) = cp6
        colorArray(7) = cp7
        colorArray(8) = cp8
        colorArray(9) = cp9

        numReg(1) = LNreg1
        numReg(2) = LNreg2
        numReg(3) = LNreg3
        numReg(4) = LNreg4
        numReg(5) = LNreg5
        numReg(6) = LNreg6
        numReg(7) = LNreg7
        numReg(8) = LNreg8
        numReg(9) = LNreg9
    End Sub

    Private Sub Inicializar()
        ' Loop Until i > 1 ends after the first pass, so only slot 1 is enabled here; the other
        ' slots are opened by sbAdd.
        Dim i As Integer = 1
        Do
            'HABILITA EL PRIMER TRAMO
            tramoDesde(i).enabled = True
            tramoHasta(i).enabled = True
            colorArray(i).enabled = True
            i = i + 1
        Loop Until i > 1

        sbRemove.Enabled = True
        sbAdd.Enabled = True
        btnGuardar.Enabled = True
        Inicializado = True
        Ltramo1.Enabled = True
        Ltramo2.Enabled = True
        Ltramo3.Enabled = True
        ' r is still 1 at this point, so the first range calculation covers one slot.
        CalculoTramos(r)
    End Sub

    Private Sub rgPaletas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgPaletas.SelectedIndexChanged
        SepararColores()
        ' SepararColores has already recoloured the pickers, so a later palette change only
        ' repaints and does not recalculate.
        If Inicializado = False Then
            Inicializar()
        End If
        ColorUltimo(r)
    End Sub

    Private Function SepararColores()
        Dim separado As String() = {","}

        ' EditValue is the selected item's comma-separated colour list; empty entries are dropped,
        ' so "a,,b" yields two colours.
        Dim paletas As String() = rgPaletas.EditValue.Split(separado, StringSplitOptions.RemoveEmptyEntries)

        UsarPaleta(paletas)
        Return paletas
    End Function

    ''' <summary>
    ''' Reads colores(0) to colores(8) into pickers 1 to 9, so the palette string must hold at least
    ''' nine non-empty entries; entries past the ninth are ignored.
    ''' </summary>
    Private Sub UsarPaleta(colores As String())
        Dim i As Integer = 1
        Do
            colorArray(i).EditValue = colores(i - 1)
            i = i + 1
        Loop Until i > 9

    End Sub

    ''' <summary>
    ''' Marks the last active slot with the palette's ninth colour.
    ''' </summary>
    Private Sub ColorUltimo(r As Integer)
        ' This calls SepararColores with no argument and indexes its returned array at 8, and the
        ' call repaints every picker first; so with r going from 3 to 4, slot 3 gets back colour 3
        ' and slot 4 gets colour 9.
        colorArray(r).EditValue = SepararColores(8)
    End Sub

    ''' <summary>
    ''' The consumer reads the list by position: 0 from boxes, 1 to boxes, 2 count labels, 3 colour
    ''' pickers, 4 the slot count r; the arrays hold the controls themselves.
    ''' </summary>
    Private Function Rellenar_ArrTramos(ByRef ArrTramos As ArrayList) As ArrayList
        ArrTramos.Add(tramoDesde)
        ArrTramos.Add(tramoHasta)
        ArrTramos.Add(numReg)
        ArrTramos.Add(colorArray)
        ArrTramos.Add(r)
        Return ArrTramos
    End Function

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Rebinds the same controls into the arrays before they are handed over.
        RellenarInfo(tramoDesde, tramoHasta, colorArray, numReg)
        Dim mArrTramos As ArrayList = New ArrayList
        frmMapas.ArrTramos = Rellenar_ArrTramos(mArrTramos)
        EdTramosMapa.Close()
    End Sub

    ''' <summary>
    ''' Header and item fonts default to Lucida Sans, 10 point bold and 9 point regular; any
    ''' exception while building makes the function return Nothing, so callers must check for it.
    ''' </summary>
    Public Function crearLeyenda(ByVal Header As String, ByVal Description As String, _
                          Optional ByVal HeaderStyleFont As Font = Nothing, _
                          Optional ByVal ItemStyleFont As Font = Nothing) As ColorListLegend
        Try
            ' Creates a new ColorListLegend object.
            Dim legend As New ColorListLegend()

            legend.Header = Header
            legend.Description = Description

            With legend
                If HeaderStyleFont Is Nothing Then
                    .HeaderStyle.Font = New Font("Lucida Sans", 10, FontStyle.Bold)
                Else
                    .HeaderStyle.Font = HeaderStyleFont
                End If

                If ItemStyleFont Is Nothing Then
                    .ItemStyle.Font = New Font("Lucida Sans", 9, FontStyle.Regular)
                Else
                    .ItemStyle.Font = ItemStyleFont
                End If
            End With

            Return legend
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The parameter r hides the field r, and every caller passes the field's current value.
    ''' </summary>
    Private Sub CalculoTramos(r As Integer)
        'LEER ARRAY DE VALORES DE LA BBDD
        Dim dts As DataSet = GetMatricul()
        ' Looks up the table by the name "table1", so the service's table must carry that name.
        Dim cantRegistros As Integer = dts.Tables("table1").Rows.Count
        'PASARLOS A UN ARRAY UNIDIMENSIONAL
        Dim iListLectura As List(Of Decimal) = New List(Of Decimal)

        ' Only column 0 of each row is used, converted to Decimal.
        For index = 0 To cantRegistros - 1
            iListLectura.Add(dts.Tables("table1").Rows(index).Item(0))
        Next
        Dim tm As ListaToTramos.TramosManager = New ListaToTramos.TramosManager
        ' Returns one model per computed range from the value list and the slot count.
        Dim lcmd As List(Of ListaToTramos.TramosModel) = tm.calcularTramosIguales(iListLectura, r)

        ' Fills only the first lcmd.Count slots, so any slot beyond that keeps its earlier text.
        For i = 1 To lcmd.Count
            tramoDesde(i).text = lcmd.Item(i - 1).TramoInferior
            tramoHasta(i).text = lcmd.Item(i - 1).TramoSuperior
            numReg(i).text = lcmd.Item(i - 1).NReg
        Next
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        EdTramosMapa.Close()
    End Sub

    ''' <summary>
    ''' Opens the lowest disabled slot from 2 upward, so slots stay contiguous; once slot 9 is open,
    ''' a click does nothing.
    ''' </summary>
    Private Sub sbAdd_Click(sender As Object, e As EventArgs) Handles sbAdd.Click

        If tbD2.Enabled = False Then
            Ltramo2.Enabled = True
            tbD2.Enabled = True
            tbH2.Enabled = True
            cp2.Enabled = True
            r = 2
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD3.Enabled = False Then
            Ltramo3.Enabled = True
            tbD3.Enabled = True
            tbH3.Enabled = True
            cp3.Enabled = True
            r = 3
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD4.Enabled = False Then
            Ltramo4.Enabled = True
            tbD4.Enabled = True
            tbH4.Enabled = True
            cp4.Enabled = True
            r = 4
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD5.Enabled = False Then
            Ltramo5.Enabled = True
            tbD5.Enabled = True
            tbH5.Enabled = True
            cp5.Enabled = True
            r = 5
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD6.Enabled = False Then
            Ltramo6.Enabled = True
            tbD6.Enabled = True
            tbH6.Enabled = True
            cp6.Enabled = True
            r = 6
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD7.Enabled = False Then
            Ltramo7.Enabled = True
            tbD7.Enabled = True
            tbH7.Enabled = True
            cp7.Enabled = True
            r = 7
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD8.Enabled = False Then
            Ltramo8.Enabled = True
            tbD8.Enabled = True
            tbH8.Enabled = True
            cp8.Enabled = True
            r = 8
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD9.Enabled = False Then
            Ltramo9.Enabled = True
            tbD9.Enabled = True
            tbH9.Enabled = True
            cp9.Enabled = True
            r = 9
            ColorUltimo(r)
            CalculoTramos(r)
        End If
    End Sub

    ''' <summary>
    ''' Closes the highest enabled slot from 9 downward, clearing its bounds and setting its count
    ''' to "0"; slot 1 is never closed, so r stays at least 1.
    ''' </summary>
    Private Sub sbRemove_Click(sender As Object, e As EventArgs) Handles sbRemove.Click
        If tbD9.Enabled = True Then
            Ltramo9.Enabled = False
            tbD9.Enabled = False
            tbH9.Enabled = False
            tbD9.Text = Nothing
            tbH9.Text = Nothing
            cp9.Enabled = False
            LNreg9.Text = "0"
            r = 8
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD8.Enabled = True Then
            Ltramo8.Enabled = False
            tbD8.Enabled = False
            tbH8.Enabled = False
            tbD8.Text = Nothing
            tbH8.Text = Nothing
            cp8.Enabled = False
            LNreg8.Text = "0"
            r = 7
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD7.Enabled = True Then
            Ltramo7.Enabled = False
            tbD7.Enabled = False
            tbH7.Enabled = False
            tbD7.Text = Nothing
            tbH7.Text = Nothing
            cp7.Enabled = False
            LNreg7.Text = "0"
            r = 6
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD6.Enabled = True Then
            Ltramo6.Enabled = False
            tbD6.Enabled = False
            tbH6.Enabled = False
            tbD6.Text = Nothing
            tbH6.Text = Nothing
            cp6.Enabled = False
            LNreg6.Text = "0"
            r = 5
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD5.Enabled = True Then
            Ltramo5.Enabled = False
            tbD5.Enabled = False
            tbH5.Enabled = False
            tbD5.Text = Nothing
            tbH5.Text = Nothing
            cp5.Enabled = False
            LNreg5.Text = "0"
            r = 4
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD4.Enabled = True Then
            Ltramo4.Enabled = False
            tbD4.Enabled = False
            tbH4.Enabled = False
            tbD4.Text = Nothing
            tbH4.Text = Nothing
            cp4.Enabled = False
            LNreg4.Text = "0"
            r = 3
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD3.Enabled = True Then
            Ltramo3.Enabled = False
            tbD3.Enabled = False
            tbH3.Enabled = False
            tbD3.Text = Nothing
            tbH3.Text = Nothing
            cp3.Enabled = False
            LNreg3.Text = "0"
            r = 2
            ColorUltimo(r)
            CalculoTramos(r)

        ElseIf tbD2.Enabled = True Then
            Ltramo2.Enabled = False
            tbD2.Enabled = False
            tbH2.Enabled = False
            tbD2.Text = Nothing
            tbH2.Text = Nothing
            cp2.Enabled = False
            LNreg2.Text = "0"
            r = 1
            ColorUltimo(r)
            CalculoTramos(r)
        End If
    End Sub

#End Region

End Class
