' Shared UI helpers. Two functions show a standard open or save file dialog, filtered to one file
' type picked by a numeric code, and return the chosen path. They return a blank name when nothing
' usable was chosen. Two subs keep the interface responsive during long work: one waits while
' pumping Windows messages, and one advances the shared progress dialog.
Imports System.IO
Imports FarsiLibrary.Win

Namespace SIMMIX_MAP
Public Module Export

    Public Const xlUnderlineStyleNone As Integer = -4142
    Public Const xlValues As Integer = -4163
    Public Const xlPart As Integer = 2
    Public Const xlByRows As Integer = 1
    Public Const xlNext As Integer = 1
    Public Const xlJustify As Integer = -4130
    Public Const xlContext As Integer = -5002
    Public Const xlNormal As Integer = -4143

    Private Tab As FATabStripItem

    'Para salvar a disco---------------------------------------------------------------------------------------------
    Public Function OpenCommDlg(Optional ByVal Ruta As String = "", Optional ByVal vartemp As Integer = 0) As String

        Dim MyStream As Stream = Nothing

        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Dim var As String = ""
        ' Codes 1 to 6 each select exactly one filter; any other code keeps the initial value of
        ' var.
        If vartemp = 1 Then
            var = "Excel files (*.xls)|*.xls"
        End If
        If vartemp = 2 Then
            var = "Word files (*.doc)|*.doc"
        End If
        If vartemp = 3 Then
            var = "Html files (*.html)|*.html"
        End If
        If vartemp = 4 Then
            var = "Cube files (*.cube)|*.cube"
        End If
        If vartemp = 5 Then
            var = "Format Cube files (*.cmtd)|*.cmtd"
        End If
        If vartemp = 6 Then
            var = "PDF files (*.pdf)|*.pdf"
        End If

        openFileDialog1.Filter = var
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        Dim NombreSaveAs As String = ""

        If openFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ' The file is opened only to prove it can be read; the name is kept only when that
                ' works, and Finally closes the stream whether or not opening failed.
                MyStream = openFileDialog1.OpenFile()
                If MyStream IsNot Nothing Then
                    NombreSaveAs = openFileDialog1.FileName
                End If

            Catch Ex As Exception
                ' After this message the function still returns normally, giving the blank initial
                ' name, just as when the dialog is cancelled.
                MessageBox.Show("Cannot read file from disk. Original error: " & Ex.Message)
            Finally
                ' Check this again, since we need to make sure we didn't throw an exception on open.
                If (MyStream IsNot Nothing) Then
                    MyStream.Close()
                End If
            End Try
        End If

        Return NombreSaveAs

    End Function

    Public Function SaveCommDlg(Optional ByVal Ruta As String = "", Optional ByVal vartemp As Integer = 0) As String

        Dim MyStream As Stream

        Dim saveFileDialog1 As New SaveFileDialog()

        Dim var As Object = ""

        If vartemp = 1 Then
            var = "Excel files (*.xls)|*.xls"
        End If
        If vartemp = 2 Then
            var = "Word files (*.doc)|*.doc"
        End If
        If vartemp = 3 Then
            var = "Html files (*.html)|*.html"
        End If
        If vartemp = 4 Then
            var = "Cube files (*.cube)|*.cube"
        End If
        If vartemp = 5 Then
            var = "Format Cube files (*.cmtd)|*.cmtd"
        End If
        If vartemp = 6 Then
            var = "PDF files (*.pdf)|*.pdf"
        End If

        ' var is declared As Object, so this assignment relies on converting it to String at run
        ' time.
        saveFileDialog1.Filter = var
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True
        ' The starting folder comes from Ruta here, whereas OpenCommDlg always starts in My
        ' Documents.
        saveFileDialog1.InitialDirectory = Ruta

        Dim NombreSaveAs As String = ""

        If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' SaveFileDialog.OpenFile creates the chosen file, emptying an existing one, before
            ' the name is returned; errors here are not caught and reach the caller.
            MyStream = saveFileDialog1.OpenFile()
            If MyStream IsNot Nothing Then
                NombreSaveAs = saveFileDialog1.FileName
                MyStream.Close()
            End If
        End If

        Return NombreSaveAs

    End Function

#Region "PasoBarra"

    ''' <summary>
    ''' Loops until Segundos seconds have passed, calling DoEvents on each pass so windows repaint
    ''' and take input. For example, 0.5 keeps looping until the stopwatch passes half a second, and
    ''' zero or a negative value returns at once. Other event handlers can run during the wait.
    ''' </summary>
    Public Sub Espera(ByVal Segundos As Single)
        Dim mySwt As Stopwatch = New Stopwatch()
        mySwt.Start()
        While mySwt.Elapsed.TotalSeconds < Segundos
            System.Windows.Forms.Application.DoEvents()
        End While
        mySwt.Stop()
    End Sub

    ''' <summary>
    ''' Shows MyText on the progress dialog and advances its bar by the bar's own Step. My.Forms
    ''' supplies the default frmProgressDialog instance, so all callers update one dialog, and
    ''' DoEvents lets it repaint mid-work.
    ''' </summary>
    Public Sub PerformStep(ByVal MyText As String)
        My.Forms.frmProgressDialog.lblProgress.Text = MyText
        My.Forms.frmProgressDialog.pbrControl.PerformStep()
        System.Windows.Forms.Application.DoEvents()

    End Sub

#End Region

End Module
End Namespace
