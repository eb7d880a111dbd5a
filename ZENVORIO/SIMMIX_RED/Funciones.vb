' Shared helpers for the SIMMIX_RED forms. They drive a progress dialog (MostrarProgressBar once,
' then PerformStep repeatedly), show bottom-right alert toasts, export a SQL query to a
' tab-separated file, build popup submenus and parse an asterisk-separated id string into four
' levels. The progress and alert helpers work through the default instances of frmProgressDialog
' and frmRed5, which hold the shared state.
Imports ZENVORIO.Declaraciones
Imports PELRAVEL_Base

Namespace SIMMIX_RED
Module Funciones

    ''' <summary>
    ''' Holds the four level ids filled by RecogerIdsAsign; any level missing from the string stays
    ''' 0.
    ''' </summary>
    Public Class IdsAsignClass

        Public IdNivel1 As Integer = 0
        Public IdNivel2 As Integer = 0
        Public IdNivel3 As Integer = 0
        Public IdNivel4 As Integer = 0

    End Class

    ''' <summary>
    ''' Sets Maximum to NAgrup with a step of 1, so the bar fills after NAgrup calls to PerformStep.
    ''' The dialog is pinned 10 pixels inside frm's bottom-right corner: frm.Left 100, Width 800 and
    ''' a 300-wide dialog give Left = 100 + 800 - 300 - 10 = 590.
    ''' </summary>
    Public Sub MostrarProgressBar(MyTittle As String, MyText As String, NAgrup As Integer, frm As Form, Optional NumeroImagen As Integer = 0, Optional ByVal AlFrente As Boolean = False)

        Try
            With frmProgressDialog
                .GrpProgress.Left = 0
                .GrpProgress.Text = MyTittle
                .lblProgress.Text = MyText
                .lblProgress.Width = .Width - .lblImage.Width - 30
                .lblProgress.Height = 20
                .pbrControl.Properties.Maximum = NAgrup
                .pbrControl.RightToLeft = Windows.Forms.RightToLeft.No
                .pbrControl.Properties.Step = 1

                .StartPosition = FormStartPosition.Manual

                .Left = frm.Left + frm.Width - frmProgressDialog.Width - 10
                .Top = frm.Top + frm.Height - frmProgressDialog.Height - 10
                .TopMost = AlFrente

                .Show()
                .Opacity = 1

                ' Lets the dialog paint before the caller's work continues on the same thread.
                My.Application.DoEvents()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Atención")
            If frmProgressDialog IsNot Nothing Then
                frmProgressDialog.Close()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Needs MostrarProgressBar first; each call advances one step and pumps messages so the change
    ''' shows.
    ''' </summary>
    Public Sub PerformStep(MyText As String)
        frmProgressDialog.lblProgress.Text = MyText
        frmProgressDialog.pbrControl.PerformStep()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Scans the list in order and stops at the first equal entry; an empty list gives False.
    ''' </summary>
    Public Function ExisteId(id As String, lista As List(Of String)) As Boolean

        Dim bEsta As Boolean = False

        For i As Integer = 0 To lista.Count - 1
            If id = lista(i) Then
                bEsta = True
                Exit For
            End If
        Next

        ExisteId = bEsta

    End Function

    ''' <summary>
    ''' The leading line break pushes the text below the title, and the toast closes after 3000 ms;
    ''' the overload below takes this delay as retardo.
    ''' </summary>
    Public Sub MostrarInfo(TituloMensaje As String, Mensaje As String, Formulario As Form)
        Mensaje = vbCrLf & Mensaje
        Dim aInfo As New DevExpress.XtraBars.Alerter.AlertInfo(TituloMensaje, Mensaje, frmRed5.Imagenes32.Images("InfoBox-32x32.png"))

        With frmRed5.MyAlert
            .FormLocation = DevExpress.XtraBars.Alerter.AlertFormLocation.BottomRight
            .AutoFormDelay = 3000
            .Show(Formulario, aInfo)
        End With


    End Sub

    Public Sub MostrarInfo(TituloMensaje As String, Mensaje As String, Formulario As Form, retardo As Integer)
        Mensaje = vbCrLf & Mensaje
        Dim aInfo As New DevExpress.XtraBars.Alerter.AlertInfo(TituloMensaje, Mensaje, frmRed5.Imagenes32.Images("InfoBox-32x32.png"))

        With frmRed5.MyAlert
            .FormLocation = DevExpress.XtraBars.Alerter.AlertFormLocation.BottomRight
            .AutoFormDelay = retardo
            .Show(Formulario, aInfo)
        End With


    End Sub

    ''' <summary>
    ''' Writes the column names quoted, then one line per row, with each value followed by a tab and
    ''' each line ended by vbLf then vbCr. When rows exist it sets numRecords and returns True. With
    ''' no rows the file is still created empty, False is returned and numRecords is left untouched.
    ''' </summary>
    Public Function CrearFicheroFromSQL(sql As String, FileName As String, Optional ByVal idiomaIngles As Boolean = False, Optional ByRef numRecords As Integer = 0) As Boolean
        Dim MyReader As Object

        Dim i As Integer
        Dim f As Integer
        Dim LinCompleta As String

        MyReader = FreeFile()
        LinCompleta = ""

        Dim dstemporal As New DataSet
        dstemporal = WebDs.MyReader(sql, True, "CHANGE_ME", "table", UserInfo.DataBase)

        If dstemporal.Tables("table").Rows.Count > 0 Then
            FileOpen(MyReader, FileName, OpenMode.Output, OpenAccess.Write)
            'poner la fila de los titulos
            With dstemporal.Tables("table")

                For i = 0 To .Columns.Count - 1
                    LinCompleta = LinCompleta & Chr(34) & .Columns(i).ColumnName & Chr(34) & vbTab
                Next i
                ' UCase turns the whole heading line to upper case before the names are replaced,
                ' so English headings come out in capitals.
                If idiomaIngles Then
                    LinCompleta = Replace(UCase(LinCompleta), "LONGITUD", "LONGITUDE")
                    LinCompleta = Replace(UCase(LinCompleta), "LATITUD", "LATITUDE")
                    LinCompleta = Replace(UCase(LinCompleta), "TERRITORIO", "TERRITORY")
                End If
                Print(MyReader, LinCompleta & vbLf & vbCr)
                LinCompleta = ""

                Try
                    'rellenar cada fila con sus datos
                    For f = 0 To .Rows.Count - 1

                        '-- 23/08/2018
                        For c As Integer = 0 To .Columns.Count - 1
                            ' Only String columns are quoted; every other type is written with its
                            ' ToString text.
                            Dim value = .Columns(c).DataType.ToString
                            If value = "System.String" Then
                                LinCompleta = LinCompleta & Chr(34) & .Rows(f).Item(c).ToString & Chr(34) & vbTab
                            Else
                                LinCompleta = LinCompleta & .Rows(f).Item(c).ToString & vbTab
                            End If
                        Next c

                        Print(MyReader, LinCompleta & vbLf & vbCr)
                        LinCompleta = ""
                    Next f
                Catch ex As Exception
                    ' On a row failure the message is shown, the partly written file is closed and
                    ' False is returned.
                    MsgBox(ex.Message)
                    FileClose(MyReader)
                    Return False
                End Try
            End With
            FileClose(MyReader)
            numRecords = dstemporal.Tables("table").Rows.Count
            Return True
        Else
            ' Opening for Output creates or empties the file, so no earlier export remains.
            FileOpen(MyReader, FileName, OpenMode.Output, OpenAccess.Write)
            FileClose(MyReader)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the new submenu so the caller can fill it.
    ''' </summary>
    Public Function CargarSubMenu(ByRef PopUp As DevExpress.XtraBars.PopupMenu, MyTag As String, MyCaption As String, MyName As String) As DevExpress.XtraBars.BarSubItem

        Dim NewSubMenu As DevExpress.XtraBars.BarSubItem = New DevExpress.XtraBars.BarSubItem()

        NewSubMenu.Tag = MyTag
        NewSubMenu.Caption = MyCaption
        NewSubMenu.Name = MyName
        PopUp.AddItem(NewSubMenu)

        Return NewSubMenu

    End Function

    Public Function CargarSubMenuBasket(ByRef PopUp As DevExpress.XtraBars.PopupMenu, MyTag As String, MyCaption As String, MyName As String, Optional beginGroup As Boolean = False) As DevExpress.XtraBars.BarSubItem

        Dim NewSubMenu As DevExpress.XtraBars.BarSubItem = New DevExpress.XtraBars.BarSubItem() With {
            .Tag = MyTag,
            .Caption = MyCaption,
            .Name = MyName
        }
        ' BeginGroup on the returned link draws a separator above this submenu.
        PopUp.AddItem(NewSubMenu).BeginGroup = beginGroup

        Return NewSubMenu

    End Function

    ''' <summary>
    ''' On a submenu, beginGroup is shown as a centered static item made of dashes, added before the
    ''' new entry.
    ''' </summary>
    Public Function CargarSubMenuBasket(ByRef PopUp As DevExpress.XtraBars.BarSubItem, MyTag As String, MyCaption As String, MyName As String, Optional beginGroup As Boolean = False) As DevExpress.XtraBars.BarSubItem

        If beginGroup Then
            Dim MyStaticItem As New DevExpress.XtraBars.BarStaticItem() With {
                .Tag = "",
                .Caption = "-----------------------------",
                .Name = "",
                .TextAlignment = System.Drawing.StringAlignment.Center
            }
            PopUp.AddItem(MyStaticItem)
        End If

        Dim NewSubMenu As DevExpress.XtraBars.BarSubItem = New DevExpress.XtraBars.BarSubItem() With {
            .Tag = MyTag,
            .Caption = MyCaption,
            .Name = MyName
        }
        PopUp.AddItem(NewSubMenu)

        Return NewSubMenu

    End Function

    ''' <summary>
    ''' Collapses "***" to "*" and splits on "*", then maps parts 0–3 to levels 1–4 and ignores any
    ''' extra parts. Example: "12***34*5" gives 12, 34, 5 and 0. Convert.ToInt32 throws on any part
    ''' that is not a whole number, including an empty one.
    ''' </summary>
    Public Function RecogerIdsAsign(IdsStr As String) As IdsAsignClass

        Dim rId As IdsAsignClass = Nothing
        Dim avuelta As New IdsAsignClass

        IdsStr = IdsStr.Replace("***", "*")
        Dim iArray() As String = IdsStr.Split("*"c)
        For j As Integer = 0 To iArray.Length - 1
            Select Case j
                Case 0
                    avuelta.IdNivel1 = Convert.ToInt32(iArray(j))
                Case 1
                    avuelta.IdNivel2 = Convert.ToInt32(iArray(j))
                Case 2
                    avuelta.IdNivel3 = Convert.ToInt32(iArray(j))
                Case 3
                    avuelta.IdNivel4 = Convert.ToInt32(iArray(j))
            End Select
        Next

        rId = avuelta

        Return rId

    End Function

    ''' <summary>
    ''' Entry point; shows frmRed5.
    ''' </summary>
    Public Sub Main()
        frmRed5.Show()
    End Sub

End Module
End Namespace
