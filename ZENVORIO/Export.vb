' Provides file dialogs that return a chosen path, an export of a pivot grid to an XLS file, and
' helpers that pace the UI during long work. The two dialog functions share one set of filter
' codes in vartemp and return an empty string when nothing usable is picked. ExportCube places the
' grid in a hidden form, sets its print options, wraps it in a printing-system link, renders the
' link and writes it to FileName. PerformStep drives the shared progress dialog and repaints it
' between steps.
Imports DevExpress.XtraPrinting

Public Module Export
    Public Const xlUnderlineStyleNone = -4142
    Public Const xlValues = -4163
    Public Const xlPart = 2
    Public Const xlByRows = 1
    Public Const xlNext = 1
    Public Const xlJustify = -4130
    Public Const xlContext = -5002
    Public Const xlNormal = -4143
    Private Tab As FarsiLibrary.Win.FATabStripItem

    ''' <summary>
    ''' Returns the full path of the picked file, or "" when the dialog is cancelled or the file
    ''' cannot be opened. The start folder is read from a stored setting, and a successful pick
    ''' writes its folder back, so the next dialog opens where the last one ended.
    ''' </summary>
    Public Function OpenCommDlg(Optional Ruta As String = "", Optional vartemp As Integer = 0) As String


        Dim myStream As System.IO.Stream = Nothing
        Dim smyOpenFileDialog As New OpenFileDialog()
        smyOpenFileDialog.InitialDirectory = GetSetting("Simmix", "USUARIO", "DirInformes", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Dim mytemp As String = ""
        ' vartemp selects exactly one filter: 6, for example, shows only PDF files, and 0 or any
        ' value outside 1 to 6 leaves the filter empty.
        If vartemp = 1 Then
            mytemp = "Excel files (*.xls)|*.xls"
        End If
        If vartemp = 2 Then
            mytemp = "Word files (*.doc)|*.doc"
        End If
        If vartemp = 3 Then
            mytemp = "Html files (*.html)|*.html"
        End If
        If vartemp = 4 Then
            mytemp = "Cube files (*.cube)|*.cube"
        End If
        If vartemp = 5 Then
            mytemp = "Format Cube files (*.cmtd)|*.cmtd"
        End If
        If vartemp = 6 Then
            mytemp = "PDF files (*.pdf)|*.pdf"
        End If
        smyOpenFileDialog.Filter = mytemp
        smyOpenFileDialog.FilterIndex = 2
        smyOpenFileDialog.RestoreDirectory = True

        OpenCommDlg = ""

        If smyOpenFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ' Opening the stream proves the file is readable before its name is returned; the
                ' Finally block closes it, so only the path leaves the function.
                myStream = smyOpenFileDialog.OpenFile()
                If (myStream IsNot Nothing) Then
                    OpenCommDlg = smyOpenFileDialog.FileName
                    SaveSetting("Simmix", "USUARIO", "DirInformes", System.IO.Path.GetDirectoryName(smyOpenFileDialog.FileName))
                End If
            Catch Ex As Exception
                Dim msg As String
                msg = "Cannot read file from disk. Original error: " & Ex.Message
                DevExpress.XtraEditors.XtraMessageBox.Show(msg)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If (myStream IsNot Nothing) Then
                    myStream.Close()
                End If
            End Try
        End If

    End Function

    ''' <summary>
    ''' Uses the same vartemp filter codes as OpenCommDlg, starts in Ruta, and returns the chosen
    ''' path or "".
    ''' </summary>
    Public Function SaveCommDlg(Optional Ruta As String = "", Optional vartemp As Integer = 0) As String

        Dim myStream As System.IO.Stream
        Dim smySaveFileDialog As New SaveFileDialog()

        Dim mytemp As Object = ""
        If vartemp = 1 Then
            mytemp = "Excel files (*.xls)|*.xls"
        End If
        If vartemp = 2 Then
            mytemp = "Word files (*.doc)|*.doc"
        End If
        If vartemp = 3 Then
            mytemp = "Html files (*.html)|*.html"
        End If
        If vartemp = 4 Then
            mytemp = "Cube files (*.cube)|*.cube"
        End If
        If vartemp = 5 Then
            mytemp = "Format Cube files (*.cmtd)|*.cmtd"
        End If
        If vartemp = 6 Then
            mytemp = "PDF files (*.pdf)|*.pdf"
        End If
        smySaveFileDialog.Filter = mytemp
        smySaveFileDialog.FilterIndex = 2
        smySaveFileDialog.RestoreDirectory = True
        smySaveFileDialog.InitialDirectory = Ruta

        SaveCommDlg = ""

        If smySaveFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            ' Opening the stream creates the chosen file, or empties an existing one, before its
            ' name is returned. Nothing here catches a failure, so an exception reaches the
            ' caller.
            myStream = smySaveFileDialog.OpenFile()
            If (myStream IsNot Nothing) Then
                SaveCommDlg = smySaveFileDialog.FileName
                myStream.Close()
            End If

        End If

    End Function

    ''' <summary>
    ''' The grid becomes a child of the temporary form for the export, and every print option set
    ''' below stays on the grid after the call returns.
    ''' </summary>
    Public Sub ExportCube(ByVal Grid As DevExpress.XtraPivotGrid.PivotGridControl, ByVal FileName As String)

        Dim frmshow As New Form
        Try
            'tema forma
            ' Showing the form and then hiding it gives the grid a window handle without
            ' displaying it.
            frmshow.Controls.Add(Grid)
            frmshow.Show()
            frmshow.Visible = False
            'extrayendo opciones
            Dim xlsOptions As New XlsExportOptions()
            ' Value mode writes the underlying cell values rather than their formatted text, so
            ' numbers stay numbers in the sheet.
            xlsOptions.TextExportMode = TextExportMode.Value

            ' Filter and data headers are switched off for every export, whatever the values-only
            ' setting.
            Grid.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.False
            Grid.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.False

            'export
            Dim printingSystem1 As New PrintingSystem()
            Dim printaleComponentLink = New PrintableComponentLink()
            ' The link is registered with the printing system and bound to it before the grid is
            ' attached as its component; CreateDocument renders the grid through this link.
            printingSystem1.Links.AddRange(New Object() {printaleComponentLink})

            printaleComponentLink.PrintingSystem = printingSystem1
            printaleComponentLink.PrintingSystemBase = printingSystem1
            printaleComponentLink.Component = Grid

            ' In values-only mode, headers, totals and merged field values are all removed, which
            ' leaves a plain block of values in the sheet.
            If exportConsulta.SoloValores Then
                Grid.OptionsPrint.PrintFilterHeaders = DevExpress.Utils.DefaultBoolean.False
                Grid.OptionsPrint.PrintDataHeaders = DevExpress.Utils.DefaultBoolean.False
                Grid.OptionsPrint.PrintColumnHeaders = DevExpress.Utils.DefaultBoolean.False
                Grid.OptionsPrint.PrintRowHeaders = DevExpress.Utils.DefaultBoolean.False
                Grid.OptionsPrint.PrintUnusedFilterFields = False
                Grid.OptionsPrint.PrintHeadersOnEveryPage = False
                Grid.OptionsView.HideAllTotals()
                Grid.OptionsPrint.MergeRowFieldValues = False
                Grid.OptionsPrint.MergeColumnFieldValues = False

            Else

                If UserInfo.ExportInformacionCubo Then
                    ' The footer handler is attached only outside values-only mode and only when
                    ' the user's flag is set, so it adds a footer area when the document is
                    ' created.
                    AddHandler printaleComponentLink.CreateReportFooterArea, AddressOf frmInformesDev.printaleComponentLink_CreateReportFooterArea

                End If


            End If

            Try
                ' The document has to be created after all the options above are set, and before
                ' ExportToXls, because the export writes what was rendered.
                printaleComponentLink.CreateDocument()
                printaleComponentLink.ExportToXls(FileName, xlsOptions)
            Catch ex As Exception
                Throw
            Finally
                ' The link and the printing system are disposed whether or not the export
                ' succeeds, and any error is rethrown to the caller.
                printaleComponentLink.Dispose()
                printingSystem1.Dispose()
            End Try


            frmshow.Close()
            frmshow.Dispose()

            Dim myCulture As System.Globalization.CultureInfo

            myCulture = System.Threading.Thread.CurrentThread.CurrentCulture

            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            System.Threading.Thread.CurrentThread.CurrentCulture = myCulture

        Catch ex As Exception
            Throw
        Finally
            ' Disposing here covers the path where an exception skipped the Close and Dispose
            ' above.
            frmshow.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Waits Segundos seconds while pumping messages, so the UI keeps repainting. With 0 or a
    ''' negative value, the first check already passes and it returns without pumping any messages.
    ''' </summary>
    Public Sub Espera(ByVal Segundos As Single)
        Dim t As New Stopwatch
        t.Start()
        Do Until t.Elapsed.TotalSeconds >= Segundos
            System.Windows.Forms.Application.DoEvents()
        Loop
        t.Stop()
    End Sub
    ''' <summary>
    ''' Sets the label, advances the bar by its step amount, and pumps messages so the change is
    ''' painted even when the caller is busy on the UI thread.
    ''' </summary>
    Public Sub PerformStep(ByVal MyText As String)
        frmProgressDialog.lblProgress.Text = MyText
        frmProgressDialog.pbrControl.PerformStep()
        Application.DoEvents()
    End Sub
End Module
