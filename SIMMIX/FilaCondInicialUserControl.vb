Imports SIMMIX.Declaraciones

Public Class FilaCondInicialUserControl

    ''' <summary>
    ''' Handles a field dropped onto a row. The payload is a semicolon-separated string: the screen
    ''' position, then the field name, then the field type. Any exception, such as a short payload
    ''' or a non-numeric position, is swallowed, and no row is added.
    ''' </summary>
    Private Sub FilaCondInicialUserControl_DragDrop(sender As Object, e As DragEventArgs) Handles MyBase.DragDrop
        Try
            Dim cadena As String() = e.Data.GetData(DataFormats.StringFormat).ToString.Split(New Char() {";"c})
            ' Implicit conversion from String, so a non-numeric first item throws and ends in the
            ' empty Catch.
            Dim xScreenPos As Int32 = cadena(0)
            Dim xCondicion As String = cadena(1)
            Dim xTipoCampo As String = cadena(2)
            'Tratamiento de las columnas de grupos de marcas por grupo y subgrupo
            If (xCondicion.Trim = "GruposmarcasOnline.NOMBREGRUPO") Or (xCondicion.Trim = "GruposmarcasOnline.NOMBRESUBGRUPO") Then
                ' Only group and subgroup columns are renamed, e.g.
                ' "GruposmarcasOnline.NOMBREGRUPO" becomes "datos.NOMBREGRUPO".
                xCondicion = "datos." & xCondicion.Trim.Substring(xCondicion.Trim.IndexOf(".") + 1).Trim
            End If

            ' Duplicate check: if any row already shows this field in its cmbCampos combo, no new
            ' row is created.
            Dim xNewCondicion As Boolean = True
            For popo As Integer = 0 To UserControlInterface.FlpCondIniciales.Controls.Count - 1
                If TypeOf UserControlInterface.FlpCondIniciales.Controls(popo) Is FilaCondInicialUserControl Then
                    Dim xComboCampos As ComboBox = UserControlInterface.FlpCondIniciales.Controls(popo).Controls("cmbCampos")
                    Dim xCampo As String = xComboCampos.Text
                    If xCampo = xCondicion Then
                        xNewCondicion = False
                    End If
                End If
            Next

            If xNewCondicion = True Then
                ' The row is appended at the end and then moved to the position from the payload.
                Dim frm As FilaCondInicialUserControl = New FilaCondInicialUserControl
                UserControlInterface.FlpCondIniciales.Controls.Add(frm)
                UserControlInterface.FlpCondIniciales.Controls.SetChildIndex(frm, xScreenPos)
                xScreenPos += 1
                ' Tracks the index that matches the For Each item, so Controls(x) is the same
                ' control as condicion.
                Dim x As Integer = 0
                For Each condicion As Control In UserControlInterface.FlpCondIniciales.Controls
                    If TypeOf condicion Is FilaCondInicialUserControl Then
                        Dim xComboCampos As ComboBox = UserControlInterface.FlpCondIniciales.Controls(x).Controls("cmbCampos")
                        Dim xCampo As String = xComboCampos.Text
                        ' Only the newly created row is configured. Existing rows are left
                        ' untouched.
                        If condicion Is frm Then

                            xComboCampos.Text = xCampo

                            xComboCampos.Text = xCondicion

                            ' The field type is kept in the combo's Tag for later use.
                            xComboCampos.Tag = xTipoCampo

                            'PARCHE PARA CAMPO MARCADMD
                            If (xCondicion = "MARCADMD") Then
                                xTipoCampo = "Texto"
                                xComboCampos.Tag = xTipoCampo
                                xCondicion = "MARCA"
                                Dim ComboOperador As ComboBox = UserControlInterface.FlpCondIniciales.Controls(x).Controls("ComboOperador")
                                ComboOperador.Text = "Igual"
                            End If

                            ' Shows one value editor per type: Numerico shows ComboBoxValor, Texto
                            ' shows txtValor, and any other type shows ComboBoxValorS together
                            ' with CheckBoxTodos.
                            If xTipoCampo = "Numerico" Then
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("ComboBoxValor").Visible = True
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("txtValor").Visible = False
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("ComboBoxValorS").Visible = False
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("CheckBoxTodos").Visible = False

                            ElseIf xTipoCampo = "Texto" Then
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("ComboBoxValor").Visible = False
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("txtValor").Visible = True
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("ComboBoxValorS").Visible = False
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("CheckBoxTodos").Visible = False
                            Else
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("ComboBoxValor").Visible = False
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("txtValor").Visible = False
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("ComboBoxValorS").Visible = True
                                UserControlInterface.FlpCondIniciales.Controls(x).Controls("CheckBoxTodos").Visible = True
                            End If
                        End If

                    End If
                    ' Incremented for every control, not only rows, so it stays aligned with the
                    ' Controls index.
                    x = x + 1
                Next
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub FilaCondInicialUserControl_DragEnter(sender As Object, e As DragEventArgs) Handles MyBase.DragEnter
        ' Accepting the drag as a move lets a drop land on any existing row, which then inserts
        ' the new row at the dropped position.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub CheckBoxTodos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxTodos.CheckedChanged
        ' While CheckBoxTodos is checked, the value list ComboBoxValorS cannot be edited.
        ' Unchecking re-enables it.
        If CheckBoxTodos.Checked = True Then
            ComboBoxValorS.Enabled = False
        Else
            ComboBoxValorS.Enabled = True
        End If
    End Sub
End Class
