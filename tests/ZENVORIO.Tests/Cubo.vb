''' <summary>
''' Answers the file dialogs a screen shows while a test drives it, with the file name the user would give
''' (Mono's dialog: its file name box and its Open/Save button), and builds the tab of a cube the way frmInvasiones
''' hands a generated cube to frmInformesDev.
''' </summary>
Friend Class Ficheros
    Implements IDisposable

    Private WithEvents reloj As New Timer With {.Interval = 200}
    Private ReadOnly rutas As New Queue(Of String)

    Friend Sub New(ParamArray rutas() As String)
        For Each r As String In rutas
            Me.rutas.Enqueue(r)
        Next
        reloj.Start()
    End Sub

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim cuadro As ComboBox = Todos(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            Dim boton As Button = Todos(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Save" OrElse b.Text.Replace("&", "") = "Open")
            If cuadro Is Nothing OrElse boton Is Nothing OrElse rutas.Count = 0 Then Continue For
            cuadro.Text = rutas.Dequeue()
            boton.PerformClick()
        Next
    End Sub

    Private Shared Iterator Function Todos(c As Control) As IEnumerable(Of Control)
        For Each h As Control In c.Controls
            Yield h
            For Each n As Control In Todos(h)
                Yield n
            Next
        Next
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Stop()
        reloj.Dispose()
    End Sub
End Class

Friend Module Cubo

    ''' <summary>A cube of the given sales (seller, units) on a new tab of the viewer, as frmInvasiones adds a generated one.</summary>
    Friend Function EnPestaña(f As frmInformesDev, ventas As IEnumerable(Of KeyValuePair(Of String, Integer))) As DevExpress.XtraPivotGrid.PivotGridControl
        Dim t As New DataTable()
        t.Columns.Add("nombre_venta", GetType(String))
        t.Columns.Add("mmes", GetType(Integer))
        For Each v In ventas
            t.Rows.Add(v.Key, v.Value)
        Next
        Dim p As New DevExpress.XtraPivotGrid.PivotGridControl()
        p.Fields.Add(New DevExpress.XtraPivotGrid.PivotGridField("nombre_venta", DevExpress.XtraPivotGrid.PivotArea.RowArea) With {.Name = "nombre_venta"})
        p.Fields.Add(New DevExpress.XtraPivotGrid.PivotGridField("mmes", DevExpress.XtraPivotGrid.PivotArea.DataArea) With {.Name = "mmes"})
        p.DataSource = t
        p.Dock = DockStyle.Fill
        Dim tab As New DevExpress.XtraTab.XtraTabPage With {.Text = "Ventas 1"}
        f.XtraTab.TabPages.Add(tab)
        tab.Controls.Add(p)
        f.XtraTab.SelectedTabPage = tab
        Return p
    End Function

    ''' <summary>The units a seller's row of a cube shows.</summary>
    Friend Function Unidades(p As DevExpress.XtraPivotGrid.PivotGridControl, vendedor As String) As Object
        Dim dato = p.Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField)().Single(Function(c) c.FieldName = "mmes")
        Return p.GetCellValue(New Object() {}, New Object() {vendedor}, dato)
    End Function

    ''' <summary>The form's default instance (My.Forms), the one the program opens and its other forms read.</summary>
    Friend Function Predeterminado(Of T As Form)() As T
        Dim formularios As Object = GetType(frmInvasiones).Assembly.GetType("ZENVORIO.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Nothing)
        Return CType(formularios.GetType().GetProperty(GetType(T).Name).GetValue(formularios), T)
    End Function

    ''' <summary>Runs a private handler of the viewer, as its menu item does.</summary>
    Friend Sub Pulsar(f As frmInformesDev, manejador As String)
        GetType(frmInformesDev).GetMethod(manejador, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(f, {Nothing, Nothing})
    End Sub

End Module
