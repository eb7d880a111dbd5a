' Builds and runs the simulated point-of-sale potential calculation for the current user, and
' keeps the form's market volume, percentage, market share and sales inputs numeric, in range and
' consistent with each other. calculaPV_Simulacion assembles one T-SQL batch that clears the
' user's PV_Simulacion rows and refills them through a cursor over destination postal codes. The
' batch uses the efficiency text box, the two invasion checkboxes and the form-level values
' marketShare, variacionVentasMarca and id_redSim. KeyPress handlers filter keystrokes, and
' Validating handlers cancel focus changes on out-of-range values. The paired checkboxes and
' EditValueChanged handlers recompute one field from another, so setting one editor's value can
' fire another editor's handler in turn.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports ZENVORIO.Declaraciones
Imports System.ComponentModel
Imports System.Text

Partial Public Class frmSeleccionRedSimulacion
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaraciones"

#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' distancia is a travel-time threshold in minutes. Destinations are codes farther than it. For
    ''' each destination, the batch writes one row per nearby origin code, grouped by efficiency,
    ''' carrying the unmet sales potential of that origin.
    ''' </summary>
    Private Sub calculaPV_Simulacion(ByVal sqlCpost As String, ByVal distancia As Integer)
        Dim strSql As New System.Text.StringBuilder
        ' Single quotes are doubled so the user id can sit inside SQL string literals. The same
        ' escaped value is used in the DELETE, the cursor filter and the inserted rows.
        Dim idUsuario As String = Replace(UserInfo.IdUser, "'", "''")
        ' Val reads only the leading number and gives 0 for empty or non-numeric text, and the
        ' invariant culture keeps a decimal point out of comma form. With an empty box the factor
        ' is 0, each gap becomes minus the own sales, and every potencia ends as 0.
        Dim eficiencia As String = Val(Me.txtEficiencia.Text).ToString(Globalization.CultureInfo.InvariantCulture)
        ' The DELETE sits before BEGIN TRAN, so it is not part of the transaction that wraps the
        ' inserts.
        strSql.Append("DELETE FROM [" & UserInfo.bbddVentas & "].[dbo].PV_Simulacion WHERE ID_USUARIO='" & idUsuario & "' " & vbCrLf)
        strSql.Append("BEGIN")
        strSql.Append(" " & vbCrLf)
        strSql.Append("DECLARE @codpos VARCHAR(6)")
        strSql.Append(" " & vbCrLf)
        strSql.Append("DECLARE mCursor CURSOR FOR " & vbCrLf)
        ' Codes are left-padded to five characters, so a CODPOS of 8001 becomes '08001' in
        ' @codpos.
        strSql.Append("  SELECT DISTINCT RIGHT('00000' + Cast(CODPOS AS VARCHAR(5)), 5) " & vbCrLf)
        strSql.Append("  FROM   [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos " & vbCrLf)
        strSql.Append("  WHERE  ID_USUARIO = '" & idUsuario & "' " & vbCrLf)
        strSql.Append("         AND tiempo > " & distancia & vbCrLf)
        strSql.Append("         AND seleccion = 'Simulacion' " & vbCrLf)
        strSql.Append("         AND CODPOS IN (SELECT DISTINCT CPOST " & vbCrLf)
        strSql.Append("                        FROM   [" & UserInfo.DataBase & "].dbo.red_redes_7 " & vbCrLf)
        strSql.Append("                        WHERE  ID_RED = " & id_redSim & vbCrLf)
        ' Only red rows whose IDPROV is in this fixed list qualify. A literal such as 01 is
        ' numeric and equals 1.
        strSql.Append("                               AND IDPROV IN ( 15, 01, 02, 03, " & vbCrLf)
        strSql.Append("                                               04, 33, 05, 06, " & vbCrLf)
        strSql.Append("                                               08, 09, 10, 11, " & vbCrLf)
        strSql.Append("                                               39, 12, 51, 13, " & vbCrLf)
        strSql.Append("                                               14, 16, 17, 18, " & vbCrLf)
        strSql.Append("                                               19, 20, 21, 22, " & vbCrLf)
        strSql.Append("                                               07, 23, 26, 24, " & vbCrLf)
        strSql.Append("                                               25, 27, 28, 29, " & vbCrLf)
        strSql.Append("                                               52, 30, 31, 32, " & vbCrLf)
        strSql.Append("                                               34, 36, 37, 40, " & vbCrLf)
        strSql.Append("                                               41, 42, 43, 44, " & vbCrLf)
        strSql.Append("                                               45, 46, 47, 48, " & vbCrLf)
        strSql.Append("                                               49, 50 ))")
        strSql.Append(" " & vbCrLf)
        strSql.Append("OPEN mCursor")
        strSql.Append(" " & vbCrLf)
        ' The transaction opens after the cursor and commits after the loop, so the inserts for
        ' all destinations commit together.
        strSql.Append("BEGIN TRAN")
        strSql.Append(" " & vbCrLf)
        ' This is the priming fetch. The matching fetch at the end of the loop body advances the
        ' cursor, and without it the WHILE would repeat the same code forever.
        strSql.Append("FETCH next FROM mCursor INTO @codpos")
        strSql.Append(" " & vbCrLf)
        strSql.Append("WHILE @@FETCH_STATUS = 0 " & vbCrLf)
        strSql.Append("  BEGIN " & vbCrLf)
        ' With no column list, the INSERT maps its values by position: user, destination code,
        ' origin CP_START, potencia.
        strSql.Append("      INSERT INTO [" & UserInfo.bbddVentas & "].[dbo].PV_Simulacion " & vbCrLf)
        strSql.Append("      SELECT '" & idUsuario & "' AS ID_USUARIO, " & vbCrLf)
        strSql.Append("             @codpos, " & vbCrLf)
        strSql.Append("             CP_START, " & vbCrLf)
        ' The target is Sum(PotTotales) × marketShare/100 × clase.eficiencia × eficiencia/100, and
        ' the gap is that minus Sum(VtasPropias). With PotTotales 10000, share 5, clase.eficiencia
        ' 0.8 and eficiencia 90, the target is 360. With own sales of 300, the gap is 60. Commas
        ' in marketShare are turned into points so SQL parses the decimal.
        strSql.Append("             potencia = CASE " & vbCrLf)
        ' The CASE branches are tested in order: a row whose gap from the entered market share and
        ' efficiency is negative gets 0.
        strSql.Append("                          WHEN ( Sum(pot_orig.PotTotales) * " & marketShare.ToString.Replace(",", ".") & " / 100 * clase.eficiencia * " & eficiencia & " / 100 ) - Sum(pot_orig.VtasPropias) < 0 THEN 0 " & vbCrLf)
        ' A zero variacionVentasMarca keeps the positive gap as it is. Any other value multiplies
        ' it, so a gap of 60 with a factor of 1.1 gives 66. Without this branch, a factor of 0
        ' would zero every row.
        If variacionVentasMarca = 0 Then
            strSql.Append("                              when (sum(pot_orig.PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100 * clase.eficiencia * " & eficiencia & "/100) - sum(pot_orig.VtasPropias) > 0 then  (((sum(pot_orig.PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100 * clase.eficiencia * " & eficiencia & "/100) - sum(pot_orig.VtasPropias)))  " & vbCrLf)
        Else
            strSql.Append("                              when (sum(pot_orig.PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100 * clase.eficiencia * " & eficiencia & "/100) - sum(pot_orig.VtasPropias) > 0 then  (((sum(pot_orig.PotTotales) * " & marketShare.ToString.Replace(",", ".") & "/100 * clase.eficiencia * " & eficiencia & "/100) - sum(pot_orig.VtasPropias)) * " & variacionVentasMarca.ToString.Replace(",", ".") & ") " & vbCrLf)
        End If
        ' The ELSE covers a gap of exactly 0 and NULL sums, both stored as 0.
        strSql.Append("                          ELSE 0 " & vbCrLf)
        strSql.Append("                        END " & vbCrLf)
        strSql.Append("      FROM   (SELECT DISTINCT rutas.CP_START, " & vbCrLf)
        ' The shortest route time is floored to a 5-minute band capped at 55, so 17 becomes 15 and
        ' 62 becomes 55. A negative minimum falls through to 55. This band is matched against
        ' clase.DISTANCIA further down.
        strSql.Append("                              tiempo = CASE " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 0 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 5 THEN 0 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 5 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 10 THEN 5 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 10 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 15 THEN 10 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 15 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 20 THEN 15 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 20 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 25 THEN 20 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 25 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 30 THEN 25 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 30 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 35 THEN 30 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 35 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 40 THEN 35 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 40 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 45 THEN 40 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 45 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 50 THEN 45 " & vbCrLf)
        strSql.Append("                                         WHEN Min(rutas.tiempo) >= 50 " & vbCrLf)
        strSql.Append("                                              AND Min(rutas.tiempo) < 55 THEN 50 " & vbCrLf)
        strSql.Append("                                         ELSE 55 " & vbCrLf)
        strSql.Append("                                       END " & vbCrLf)
        strSql.Append("              FROM   [" & UserInfo.bbddVentas & "].dbo.DistanciaPV_Tramos dis, " & vbCrLf)
        strSql.Append("                     [administracionOnline].[dbo].[RUTAS_CP] rutas " & vbCrLf)
        strSql.Append("              WHERE  rutas.CP_START = dis.CODPOS " & vbCrLf)
        ' With invasions disallowed, an origin must itself be farther than distancia in
        ' DistanciaPV_Tramos. With the checkbox ticked, any origin in that table may contribute.
        If Not Me.chkPermitirInvasiones.Checked Then
            strSql.Append("                     AND dis.tiempo > " & distancia & vbCrLf)
        End If
        strSql.Append("                     AND rutas.CP_END = @codpos " & vbCrLf)
        strSql.Append("              GROUP  BY rutas.CP_START " & vbCrLf)
        ' Only origins whose shortest route to the current destination is under distancia survive.
        ' With distancia 30, an origin at 22 minutes is kept and lands in band 20.
        strSql.Append("              HAVING Min(rutas.tiempo) < " & distancia & ") distancias, " & vbCrLf)
        strSql.Append("             [" & UserInfo.bbddVentas & "].[dbo].VENTAS_POR_CLASE_PV clase, " & vbCrLf)
        strSql.Append("             [" & UserInfo.bbddVentas & "].dbo.[CP_Ventas_potencial_Cuotas] pot_orig " & vbCrLf)
        ' With concession invasions disallowed, cp_dest takes one Red_Redes_7 row for the
        ' destination; TOP 1 has no ORDER BY, so any matching row may be chosen. cp_orig lists
        ' every red row. If the destination has no row, the join is empty and nothing is inserted
        ' for it.
        If Not Me.chkPermitirInvasionesConcesiones.Checked Then
            strSql.Append("             ,(SELECT TOP 1 IDARMA, " & vbCrLf)
            strSql.Append("                           idzona, " & vbCrLf)
            strSql.Append("                           IDCONCESION " & vbCrLf)
            strSql.Append("              FROM   [" & UserInfo.DataBase & "].dbo.Red_Redes_7 " & vbCrLf)
            strSql.Append("              WHERE  id_red = " & id_redSim & vbCrLf)
            strSql.Append("                     AND cpost = @codpos) cp_dest, " & vbCrLf)
            strSql.Append("             (SELECT DISTINCT IDARMA, " & vbCrLf)
            strSql.Append("                              idzona, " & vbCrLf)
            strSql.Append("                              IDCONCESION, " & vbCrLf)
            strSql.Append("                              cpost " & vbCrLf)
            strSql.Append("              FROM   [" & UserInfo.DataBase & "].dbo.Red_Redes_7 " & vbCrLf)
            strSql.Append("              WHERE  id_red = " & id_redSim & ") cp_orig " & vbCrLf)
        End If
        ' Each origin is joined to the user's class-1 'Base' efficiency row for its band and to
        ' its own potential rows.
        strSql.Append("      WHERE  clase.DISTANCIA = distancias.tiempo " & vbCrLf)
        strSql.Append("             AND clase.id_usuario = '" & idUsuario & "' " & vbCrLf)
        strSql.Append("             AND pot_orig.ID_USUARIO = clase.ID_USUARIO " & vbCrLf)
        strSql.Append("             AND pot_orig.CODPOS = distancias.CP_START " & vbCrLf)
        strSql.Append("             AND clase.clase = 1 " & vbCrLf)
        strSql.Append("             AND clase.Seleccion = 'Base' " & vbCrLf)
        ' An origin must share IDARMA, IDZONA and IDCONCESION with the destination.
        If Not Me.chkPermitirInvasionesConcesiones.Checked Then
            strSql.Append("             AND cp_orig.CPOST = distancias.CP_START " & vbCrLf)
            strSql.Append("             AND cp_orig.IDARMA = cp_dest.IDARMA " & vbCrLf)
            strSql.Append("             AND cp_orig.IDZONA = cp_dest.IDZONA " & vbCrLf)
            strSql.Append("             AND cp_orig.IDCONCESION = cp_dest.IDCONCESION " & vbCrLf)
        End If
        ' Sums are taken per origin and per distinct clase.Eficiencia, so an origin matching
        ' several efficiency rows yields several rows.
        strSql.Append("      GROUP  BY distancias.CP_START, " & vbCrLf)
        strSql.Append("                clase.Eficiencia " & vbCrLf)
        strSql.Append(" " & vbCrLf)
        strSql.Append("      FETCH next FROM mCursor INTO @codpos " & vbCrLf)
        strSql.Append("  END")
        strSql.Append(" " & vbCrLf)
        strSql.Append("COMMIT TRAN")
        strSql.Append(" " & vbCrLf)
        strSql.Append("CLOSE mCursor" & vbCrLf)
        strSql.Append("DEALLOCATE mCursor " & vbCrLf)
        strSql.Append("END")
        ' The whole batch goes as one string, with UserInfo.DataBase as the connection target. The
        ' other databases are reached through their explicit names, and nothing is read back here.
        PELRAVEL_Base.WebDs.MyReader(strSql.ToString, False, "YOUR_PASSWORD", "", UserInfo.DataBase)
    End Sub

    ''' <summary>
    ''' Only backspace (8) and ASCII digits 48–57 get through; setting Handled swallows every other
    ''' key. This is why the integer Validating handlers can use CInt on typed text.
    ''' </summary>
    Private Sub txtNumeric_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDistancia.KeyPress, txtUmbralVentas.KeyPress, txtEficiencia.KeyPress, txtVolumenMercado.KeyPress, txtVentasMercado.KeyPress
        Dim thisTextBox As TextEdit = DirectCast(sender, TextEdit)
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Digits, comma and period are accepted. Either separator key is replaced by the current UI
    ''' culture's separator and dropped if the text already holds one. Under a comma culture, typing
    ''' '.' into "12" gives "12,", and a second separator is ignored.
    ''' </summary>
    Private Sub txtDecimalSinSigno_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim thisTextBox As TextEdit = DirectCast(sender, TextEdit)
        If Asc(e.KeyChar) <> 8 Then
            If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 44 And Asc(e.KeyChar) <> 46 Then
                e.Handled = True
                Exit Sub
            End If
            If Asc(e.KeyChar) = 46 OrElse Asc(e.KeyChar) = 44 Then
                If thisTextBox.Text.Contains(Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator) Then
                    e.Handled = True
                    Exit Sub
                Else
                    e.KeyChar = CChar(Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This works like the unsigned filter but also allows minus (45), only while the text has no
    ''' minus and is at most one character long. After a separator is swapped in, Exit Sub skips the
    ''' minus check. So '-' is taken on "" or "5" but rejected on "12".
    ''' </summary>
    Private Sub txtDecimalConSigno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPorcentajeVolumenMercado.KeyPress, txtMarketShare.KeyPress
        Dim thisTextBox As TextEdit = DirectCast(sender, TextEdit)
        If Asc(e.KeyChar) <> 8 Then
            If (Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57) And Asc(e.KeyChar) <> 44 And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 46 Then
                e.Handled = True
                Exit Sub
            End If
            If Asc(e.KeyChar) = 46 OrElse Asc(e.KeyChar) = 44 Then
                If thisTextBox.Text.Contains(Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator) Then
                    e.Handled = True
                    Exit Sub
                Else
                    e.KeyChar = CChar(Globalization.CultureInfo.CurrentUICulture.NumberFormat.NumberDecimalSeparator)
                    Exit Sub
                End If
            End If
            If Asc(e.KeyChar) = 45 Then
                If thisTextBox.Text.Contains(CStr(e.KeyChar)) Or thisTextBox.Text.Length > 1 Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the editor until the value lies in 20–60 inclusive. A
    ''' conversion exception lands in the Catch, which shows the message without setting Cancel, so
    ''' focus can leave.
    ''' </summary>
    Private Sub txtDistancia_Validating(sender As Object, e As CancelEventArgs) Handles txtDistancia.Validating
        Try
            If txtDistancia.Text = "" OrElse CInt(txtDistancia.Text) < 20 OrElse CInt(txtDistancia.Text) > 60 Then
                e.Cancel = True
                XtraMessageBox.Show("La distancia tiene que estar entre 20 y 60 minutos.", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try
    End Sub

    ''' <summary>
    ''' Only emptiness is checked here. The digit-only KeyPress filter already rules out negative
    ''' typed values.
    ''' </summary>
    Private Sub txtUmbralVentas_Validating(sender As Object, e As CancelEventArgs) Handles txtUmbralVentas.Validating
        Try
            If txtUmbralVentas.Text = "" Then
                e.Cancel = True
                XtraMessageBox.Show("El Umbral de ventas tiene que ser mayor o igual a cero.", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try
    End Sub

    ''' <summary>
    ''' Accepts 60–100 inclusive. calculaPV_Simulacion reads this box through Val as its eficiencia
    ''' factor.
    ''' </summary>
    Private Sub txtEficiencia_Validating(sender As Object, e As CancelEventArgs) Handles txtEficiencia.Validating
        Try
            If txtEficiencia.Text = "" OrElse CInt(txtEficiencia.Text) < 60 OrElse CInt(txtEficiencia.Text) > 100 Then
                e.Cancel = True
                XtraMessageBox.Show("El porcentaje de eficiencia debe estar entre los valores 60 y 100.", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try
    End Sub

    ''' <summary>
    ''' CDbl follows the current culture, so "12,5" reads as 12.5 where comma is the decimal
    ''' separator. The range is -30 to 30 inclusive.
    ''' </summary>
    Private Sub txtPorcentajeVolumenMercado_Validating(sender As Object, e As CancelEventArgs) Handles txtPorcentajeVolumenMercado.Validating
        Try
            If txtPorcentajeVolumenMercado.Text = "" OrElse CDbl(txtPorcentajeVolumenMercado.Text) < -30 OrElse CDbl(txtPorcentajeVolumenMercado.Text) > 30 Then
                e.Cancel = True
                XtraMessageBox.Show("Porcentaje de Incremento de Volumen de Mercado Neto debe estar entre los valores -30 y 30.", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try
    End Sub

    ''' <summary>
    ''' The range checked is 0–3000000 inclusive. On success, EditValue is reassigned as a Double,
    ''' which raises txtVolumenMercado_EditValueChanged and recomputes the percentage and the share
    ''' or sales.
    ''' </summary>
    Private Sub txtVolumenMercado_Validating(sender As Object, e As CancelEventArgs) Handles txtVolumenMercado.Validating
        Try
            If txtVolumenMercado.Text = "" OrElse CInt(txtVolumenMercado.Text) < 0 OrElse CInt(txtVolumenMercado.Text) > 3000000 Then
                e.Cancel = True
                XtraMessageBox.Show("Volumen de Mercado Neto debe estar entre los valores 100000 y 3000000.", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                txtVolumenMercado.EditValue = CDbl(txtVolumenMercado.Text)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try
    End Sub

    ''' <summary>
    ''' The market share must lie between -30 and 30 inclusive.
    ''' </summary>
    Private Sub txtMarketShare_Validating(sender As Object, e As CancelEventArgs) Handles txtMarketShare.Validating
        Try
            If txtMarketShare.Text = "" OrElse CDbl(txtMarketShare.Text) < -30 OrElse CDbl(txtMarketShare.Text) > 30 Then
                e.Cancel = True
                XtraMessageBox.Show("Volumen de Mercado Neto debe estar entre los valores -30 y 30.", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try
    End Sub

    ''' <summary>
    ''' Sales must lie between 0 and 1000000 inclusive.
    ''' </summary>
    Private Sub txtVentasMercado_Validating(sender As Object, e As CancelEventArgs) Handles txtVentasMercado.Validating
        Try
            If txtVentasMercado.Text = "" OrElse CInt(txtVentasMercado.Text) < 0 OrElse CInt(txtVentasMercado.Text) > 1000000 Then
                e.Cancel = True
                XtraMessageBox.Show("Ventas Mercado Neto debe estar entre los valores 0 y 1000000.", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "SIMMIX")
        End Try
    End Sub

    ''' <summary>
    ''' chkVolumenMercado and chkPorcentajeVolumen work as a pair, and unchecking this box while the
    ''' other is off is undone. Otherwise, absolute entry is enabled and the percentage reset to
    ''' "0", which fires its EditValueChanged handler. The two handlers trigger each other through
    ''' Checked changes.
    ''' </summary>
    Private Sub chkVolumenMercado_CheckedChanged(sender As Object, e As EventArgs) Handles chkVolumenMercado.CheckedChanged
        If chkPorcentajeVolumen.Checked = False Then
            chkVolumenMercado.Checked = True
            Exit Sub
        End If
        chkPorcentajeVolumen.Checked = False
        txtVolumenMercado.Enabled = True
        txtPorcentajeVolumenMercado.Enabled = False
        txtPorcentajeVolumenMercado.Text = "0"
    End Sub

    ''' <summary>
    ''' Derives the percentage change from the absolute volume against labelVolumenMercadoActual,
    ''' then syncs sales or share. A zero actual, or a zero difference, exits before that sync.
    ''' </summary>
    Private Sub txtVolumenMercado_EditValueChanged(sender As Object, e As EventArgs) Handles txtVolumenMercado.EditValueChanged
        If txtVolumenMercado.Text <> "" AndAlso labelVolumenMercadoActual.Text <> "" Then
            If labelVolumenMercadoActual.Text = "0" Then
                txtPorcentajeVolumenMercado.Text = "0,00"
                Exit Sub
            End If
            Dim val As Double
            val = CDbl(txtVolumenMercado.Text) - CDbl(labelVolumenMercadoActual.Text)
            If val = 0 Then
                txtPorcentajeVolumenMercado.Text = "0,00"
                Exit Sub
            Else
                ' The ratio is rounded to two decimals before ×100, so the result is a whole
                ' percentage. 1234567 against 1000000 gives 0.234567, then 0.23, then 23.
                txtPorcentajeVolumenMercado.Text = CStr(CDbl(FormatNumber(val / CDbl(labelVolumenMercadoActual.Text), 2)) * 100)
            End If
            ' When the share is the fixed input, sales become volume × share/100: 1100000 × 5/100
            ' = 55000, which fires the sales handler. Otherwise the share is recomputed as
            ' sales/volume×100.
            If chkMarketShare.Checked Then
                txtVentasMercado.EditValue = CDbl(txtVolumenMercado.EditValue) * CDbl(txtMarketShare.EditValue) / 100
            Else
                txtMarketShare.EditValue = FormatNumber(CDbl(txtVentasMercado.EditValue) / CDbl(txtVolumenMercado.EditValue) * 100)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Assigning the formatted Text raises this handler again, and the second pass sees already
    ''' formatted text. A "0,00" result restores the actual volume.
    ''' </summary>
    Private Sub txtPorcentajeVolumenMercado_EditValueChanged(sender As Object, e As EventArgs) Handles txtPorcentajeVolumenMercado.EditValueChanged
        If txtPorcentajeVolumenMercado.Text <> "" Then
            txtPorcentajeVolumenMercado.Text = FormatNumber(txtPorcentajeVolumenMercado.EditValue, 2)
            If labelVolumenMercadoActual.Text <> "" Then
                If labelVolumenMercadoActual.Text = "0" Then
                    txtVolumenMercado.Text = "0"
                    Exit Sub
                End If
                If txtPorcentajeVolumenMercado.Text = "0,00" Then
                    txtVolumenMercado.EditValue = CDbl(labelVolumenMercadoActual.Text)
                Else
                    If chkPorcentajeVolumen.Checked Then
                        ' The volume becomes actual × pct/100 + actual, so 1000000 at 10 gives
                        ' 1100000. The String-by-Object product is converted at run time. Setting
                        ' the volume fires its handler, which recomputes the percentage from it.
                        txtVolumenMercado.EditValue = CDbl(labelVolumenMercadoActual.Text * txtPorcentajeVolumenMercado.EditValue / 100) + CDbl(labelVolumenMercadoActual.Text)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the volume checkbox. Switching to percentage mode disables absolute entry and
    ''' resets the volume to the actual figure, and that handler then sets the percentage to "0,00".
    ''' </summary>
    Private Sub chkPorcentajeVolumen_CheckedChanged(sender As Object, e As EventArgs) Handles chkPorcentajeVolumen.CheckedChanged
        If chkVolumenMercado.Checked = False Then
            chkPorcentajeVolumen.Checked = True
            Exit Sub
        End If
        chkVolumenMercado.Checked = False
        txtPorcentajeVolumenMercado.Enabled = True
        txtVolumenMercado.Enabled = False
        txtVolumenMercado.EditValue = CDbl(labelVolumenMercadoActual.Text)
    End Sub

    ''' <summary>
    ''' Pairs with chkVentasMarca in the same way. Fixing the share disables sales entry and resets
    ''' sales to labelVentasMercadoActual, which fires txtVentasMercado_EditValueChanged.
    ''' </summary>
    Private Sub chkMarketShare_CheckedChanged(sender As Object, e As EventArgs) Handles chkMarketShare.CheckedChanged
        If chkVentasMarca.Checked = False Then
            chkMarketShare.Checked = True
            Exit Sub
        End If
        chkVentasMarca.Checked = False
        txtMarketShare.Enabled = True
        txtVentasMercado.Enabled = False
        txtVentasMercado.EditValue = CDbl(labelVentasMercadoActual.Text)
    End Sub

    ''' <summary>
    ''' EditValue is normalised to a Double from Text. A volume of "0" sets the share to "0,00"
    ''' instead of dividing by zero.
    ''' </summary>
    Private Sub txtVentasMercado_EditValueChanged(sender As Object, e As EventArgs) Handles txtVentasMercado.EditValueChanged
        If txtVentasMercado.Text <> "" And txtVolumenMercado.Text <> "" Then
            txtVentasMercado.EditValue = CDbl(txtVentasMercado.Text)
            If txtVolumenMercado.Text = "0" Then
                txtMarketShare.Text = "0,00"
                Exit Sub
            End If
            If chkMarketShare.Checked = False Then
                ' When sales are the fixed input, the share is sales/volume×100 to two decimals:
                ' 55000/1100000×100 gives 5,00 or 5.00 depending on culture.
                txtMarketShare.EditValue = FormatNumber(CDbl(txtVentasMercado.EditValue) / CDbl(txtVolumenMercado.EditValue) * 100, 2)
            End If
        End If
    End Sub

#End Region

End Class
