''' <summary>
''' Keeps a spreadsheet report of dealer territories in step with a selection. The constructor
''' writes the header on the worksheet of the first child control, and añadirBorrarLinea adds or
''' removes one row per territory. Two lists record what is on the sheet: listaTerritorio is the
''' membership test, and listaCps is handed out through getListaCps. inicializaPlantilla resets the
''' sheet and both lists together.
''' </summary>
Public Class UC_InforConc
    Private m_InforConcExcel As New InforConcExcel_Manager
    Private listaCps As List(Of String)
    Private listaTerritorio As List(Of String)

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        Try
            InitializeComponent()
            ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
            listaCps = New List(Of String)
            listaTerritorio = New List(Of String)

            m_InforConcExcel.crearCabecera((TryCast(Controls.Item(0), DevExpress.XtraSpreadsheet.SpreadsheetControl)).ActiveWorksheet)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    Sub añadirBorrarLinea(o_InfConc As InforConcExcel_Model, borrarCp As Boolean)
        Try
            ' The key joins dealer, province, municipality and postal code with '|', so one postal
            ' code under two dealers gives two distinct rows.
            Dim territorio As String = String.Format("{0}|{1}|{2}|{3}", o_InfConc.Concesionario, o_InfConc.Provincia, o_InfConc.Municipio, o_InfConc.Cpost)
            Dim spreadsheet As DevExpress.XtraSpreadsheet.SpreadsheetControl = TryCast(Controls.Item(0), DevExpress.XtraSpreadsheet.SpreadsheetControl)
            ' A row is added only when the key is absent and borrarCp is False, and removed only
            ' when present and borrarCp is True; the other two cases do nothing, so repeated calls
            ' never duplicate rows.
            If listaTerritorio.IndexOf(territorio) <> -1 Then
                If borrarCp Then
                    m_InforConcExcel.BorrarLinea(spreadsheet.ActiveWorksheet, o_InfConc)

                    'borramos tmb los cps del listado
                    listaCps.Remove(o_InfConc.Cpost)
                    listaTerritorio.Remove(territorio)

                End If
            Else
                If Not borrarCp Then
                    m_InforConcExcel.añadirLinea(spreadsheet.ActiveWorksheet, o_InfConc)

                    'Añadimos los datos a nuestro listado
                    listaCps.Add(o_InfConc.Cpost)
                    listaTerritorio.Add(territorio)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Function getListaCps() As List(Of String)
        Try
            ' Returns the live list, not a copy, so callers see later additions and removals.
            Return listaCps
        Catch ex As Exception
            Throw
        End Try
    End Function

    Sub inicializaPlantilla()
        Try
            m_InforConcExcel.inicializaPlantilla(Me)
            listaCps.Clear()
            listaTerritorio.Clear()
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
