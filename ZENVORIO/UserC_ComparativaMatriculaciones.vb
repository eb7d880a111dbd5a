' On load, builds one two-statement SQL batch. The first statement totals sales, potential and
' population per time value and sales point into the temporary table #t. The second turns those
' totals into running totals per sales point and computes a cumulative share. The batch is sent
' through WebDs.MyReader, and its "Table" result is passed to a PivotGrid_UserControl method whose
' returned control is added to this control.
Imports System.Text
Imports PELRAVEL_Base

Public Class UserC_ComparativaMatriculaciones

    Private Sub UserC_ComparativaMatriculaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim ct As UserControl
        ct = New PivotGrid_UserControl
        ct.Dock = DockStyle.Fill
        Dim ds As New DataSet
        Dim sql As New StringBuilder
        sql.Append("SELECT [tiempo_min]                             AS Tiempo, " & vbCrLf)
        sql.Append("       pv.nombre                                AS PuntoVenta, " & vbCrLf)
        sql.Append("       Sum([VtasPropias])                       AS Matriculaciones, " & vbCrLf)
        sql.Append("       Sum([PotTotales])                        AS Potencial, " & vbCrLf)
        ' A group whose potential sums to zero gets a NULL share.
        sql.Append("       Sum(VtasPropias) * 100 / NULLIF(Sum(PotTotales), 0) AS MS, " & vbCrLf)
        ' Population is summed over every joined territory row in the group.
        sql.Append("       Sum (ter.POB)                            AS Poblacion " & vbCrLf)
        ' SELECT INTO creates #t for the connection, so the second statement must stay in the same
        ' batch string to see it.
        sql.Append("INTO   #t " & vbCrLf)
        ' Doubling "]" keeps the database name from closing the bracketed identifier early.
        sql.Append("FROM   [" & Replace(Declaraciones.UserInfo.bbddVentas, "]", "]]") & "].[dbo].[PV_Ventas_potencial_cuotas] cuo, " & vbCrLf)
        sql.Append("       [administracionOnline].[dbo].[territorio_7] ter, " & vbCrLf)
        sql.Append("       [galvalia_2012].dbo.puntosventa_Redes_7 pv " & vbCrLf)
        ' Doubled single quotes keep the user id inside the string literal.
        sql.Append("WHERE  ID_USUARIO = '" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' " & vbCrLf)
        sql.Append("       AND seleccion = 'Base' " & vbCrLf)
        ' Pads the postal code to five digits before matching, e.g. 8001 becomes
        ' RIGHT('00000'+'8001',5) = '08001'.
        sql.Append("       AND RIGHT('00000' + Cast(cuo.CODPOS AS VARCHAR(5)), 5) = ter.CPOST " & vbCrLf)
        sql.Append("       AND cuo.nmuni = ter.nmuni " & vbCrLf)
        sql.Append("       AND pv.ID_RED = " & frmSeleccionRedSimulacion.id_red & vbCrLf)
        sql.Append("       AND pv.idzona=cuo.idzona and pv.idconcesion=cuo.idconcesion and pv.IDPV = cuo.IDPV " & vbCrLf)
        sql.Append("GROUP  BY [tiempo_min], " & vbCrLf)
        sql.Append("          pv.nombre")
        sql.Append(" " & vbCrLf)
        sql.Append("SELECT tmat.PuntoVenta, " & vbCrLf)
        sql.Append("       tmat.Tiempo, " & vbCrLf)
        sql.Append("       tmat.Mat_Acum as Mat, " & vbCrLf)
        sql.Append("       tpot.Pot_Acum as Pot, " & vbCrLf)
        ' Share is taken from the running totals, not by summing per-period shares, e.g. Mat 10
        ' then 30 with Pot 100 then 200 gives 40*100/300 on the second row.
        sql.Append("       tmat.Mat_Acum * 100 / NULLIF(tpot.Pot_Acum, 0) AS MS, " & vbCrLf)
        sql.Append("       tpob.Pob_Acum as Pob" & vbCrLf)

        sql.Append("FROM   (SELECT PuntoVenta, " & vbCrLf)
        sql.Append("               tiempo, " & vbCrLf)
        sql.Append("               matriculaciones, " & vbCrLf)
        sql.Append("               Sum(matriculaciones) " & vbCrLf)
        sql.Append("                 OVER ( " & vbCrLf)
        sql.Append("                   PARTITION BY PuntoVenta " & vbCrLf)
        ' Running sum per sales point in time order, e.g. tiempo 5, 10, 15 with 2, 3, 4
        ' registrations yields 2, 5, 9.
        sql.Append("                   ORDER BY tiempo ) AS Mat_Acum " & vbCrLf)
        sql.Append("        FROM   #t) tmat, " & vbCrLf)
        sql.Append("       (SELECT PuntoVenta, " & vbCrLf)
        sql.Append("               tiempo, " & vbCrLf)
        sql.Append("               Potencial, " & vbCrLf)
        sql.Append("               Sum(Potencial) " & vbCrLf)
        sql.Append("                 OVER ( " & vbCrLf)
        sql.Append("                   PARTITION BY PuntoVenta " & vbCrLf)
        sql.Append("                   ORDER BY tiempo ) AS Pot_Acum " & vbCrLf)
        sql.Append("        FROM   #t) tpot, " & vbCrLf)

        sql.Append("       (SELECT PuntoVenta, " & vbCrLf)
        sql.Append("               tiempo, " & vbCrLf)
        sql.Append("               poblacion, " & vbCrLf)
        sql.Append("               Sum(poblacion) " & vbCrLf)
        sql.Append("                 OVER ( " & vbCrLf)
        sql.Append("                   PARTITION BY PuntoVenta " & vbCrLf)
        sql.Append("                   ORDER BY tiempo ) AS Pob_Acum " & vbCrLf)
        sql.Append("        FROM   #t) tpob " & vbCrLf)


        ' Grouping #t by time and sales point makes each (PuntoVenta, tiempo) pair unique, so
        ' these joins yield one row per group.
        sql.Append("WHERE  tmat.PuntoVenta = tpot.PuntoVenta " & vbCrLf)
        sql.Append("       AND tmat.tiempo = tpot.tiempo " & vbCrLf)
        sql.Append("       AND tmat.PuntoVenta = tpob.PuntoVenta " & vbCrLf)
        sql.Append("       AND tmat.tiempo = tpob.tiempo " & vbCrLf)
        sql.Append("ORDER  BY tmat.PuntoVenta, " & vbCrLf)
        sql.Append("          tmat.tiempo ")

        ds = PELRAVEL_Base.WebDs.MyReader(sql.ToString, True, "<WEBDS_PASSWORD>", "Table", Declaraciones.UserInfo.DataBase)
        ' The cast is needed because ct is declared as UserControl.
        Me.Controls.Add(CType(ct, PivotGrid_UserControl).crearPivotGridDistanciaDesplazamiento(ds.Tables("Table")))

    End Sub
End Class
