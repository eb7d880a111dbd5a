Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports SIMMIX.Declaraciones
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Layout

Partial Module Funciones

    ''' <summary>
    ''' Fills FromP and WhereP from the shared product and channel selections. FromP joins the
    ''' segmentation table to the #datosD temp table on PRICARID, limited to the user's segmentation
    ''' id; single quotes in that id are doubled so the literal stays closed.
    ''' </summary>
    Private Sub ConstruirP(ByRef SelectP As String, ByRef FromP As String, ByRef WhereP As String, ByRef GroupP As String)
        FromP = "from SEG_ID_SEGMENTACIONES " & _
                " inner join #datosD datos on SEG_ID_SEGMENTACIONES.PRICARID=datos.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG='" & Replace(UserInfo.idSeg, "'", "''") & "' "
        ' WhereP starts as the six characters "where ". Each non-empty selection below appends an
        ' IN list followed by " and " or " and", and the trailing connector is trimmed at the end.
        ' The selection strings are inserted as they stand, so they must already be
        ' comma-separated, quoted SQL values.
        WhereP = "where "

        With VarProducto
            If .Var_Licencias <> "" Then
                WhereP = WhereP & " bodytype in (" & .Var_Licencias & ") and "
            End If
        End With

        ' The channel filter applies only when brand channels are enabled and a brand channel
        ' expression is defined.
        If CBool(UserInfo.UsarCanalesMarca) And UserInfo.CanalesMarca <> "" Then
            With VarCanales
                If .Var_Canales <> "" Then
                    WhereP = WhereP & " canales in (" & .Var_Canales & ") and"
                End If
            End With
        End If

        With VarProducto
            If .Var_Mercado <> "" Then
                WhereP = WhereP & " mercado in (" & .Var_Mercado & ") and "
            End If
            If .Var_SEG_CC <> "" Then
                ' Var_SEG_CC is appended as a complete condition, not wrapped in an IN list.
                WhereP = WhereP & .Var_SEG_CC & " and "
            End If
            If .Var_Seg <> "" Then
                WhereP = WhereP & " SEG_ID_SEGMENTACIONES.seg in (" & .Var_Seg & ") and "
            End If
            If .Var_SubSeg <> "" Then
                WhereP = WhereP & " SEG_ID_SEGMENTACIONES.subseg in (" & .Var_SubSeg & ") and "
            End If
            If .Var_Marca <> "" Then
                WhereP = WhereP & " marca in (" & .Var_Marca & ") and"
            End If
            If .Var_Modelo <> "" Then
                WhereP = WhereP & " modelo in (" & .Var_Modelo & ") and"
            End If
            If .Var_ModelYear <> "" Then
                WhereP = WhereP & " modelyear in (" & .Var_ModelYear & ") and"
            End If
            If .Var_SerieAnio <> "" Then
                WhereP = WhereP & " serieanio in (" & .Var_SerieAnio & ") and"
            End If
            If .Var_SerieMes <> "" Then
                WhereP = WhereP & " seriemes in (" & .Var_SerieMes & ") and"
            End If
            If .Var_BodyType <> "" Then
                WhereP = WhereP & " bodytype in (" & .Var_BodyType & ") and"
            End If

            If .Var_NPtas <> "" Then
                WhereP = WhereP & " nptas in (" & .Var_NPtas & ") and"
            End If
            If .Var_Traccion <> "" Then
                WhereP = WhereP & " traccion in (" & .Var_Traccion & ") and"
            End If
            If .Var_Fuel <> "" Then
                WhereP = WhereP & " fuel in (" & .Var_Fuel & ") and"
            End If
            If .Var_CC <> "" Then
                WhereP = WhereP & " CC in (" & .Var_CC & ") and"
            End If
            If .Var_NumCil <> "" Then
                WhereP = WhereP & " numcil in (" & .Var_NumCil & ") and"
            End If
            If .Var_CV <> "" Then
                WhereP = WhereP & " CV in (" & .Var_CV & ") and"
            End If
            If .Var_Cambio <> "" Then
                WhereP = WhereP & " cambio in (" & .Var_Cambio & ") and"
            End If
            If .Var_Peso <> "" Then
                WhereP = WhereP & " peso in (" & .Var_Peso & ") and"
            End If
            If .Var_Precio <> "" Then
                WhereP = WhereP & " precio in (" & .Var_Precio & ") and"
            End If
            If .Var_Promocion <> "" Then
                WhereP = WhereP & " promocion in (" & .Var_Promocion & ") and"
            End If
            If .Var_Emisiones <> "" Then
                WhereP = WhereP & " emisiones in (" & .Var_Emisiones & ") and"
            End If
            If .Var_Acabados <> "" Then
                WhereP = WhereP & " acabado in (" & .Var_Acabados & ") and"
            End If
            If .Var_Version <> "" Then
                WhereP = WhereP & " version in (" & .Var_Version & ") and"
            End If
        End With

        ' Length 6 means nothing was appended, so the clause is dropped entirely. Otherwise the
        ' last four characters are removed: "... mercado in ('X') and " loses "and " and "...
        ' marca in ('X') and" loses " and", so both connector styles end cleanly.
        If Len(WhereP) = 6 Then
            WhereP = ""
        Else
            WhereP = Microsoft.VisualBasic.Left(WhereP, Len(WhereP) - 4)
        End If

    End Sub

    ''' <summary>
    ''' Turns the display name of a product level into a SQL CASE expression. Each value listed in
    ''' agrListProducto keeps its own label, and every other value falls under a single RESTO label.
    ''' </summary>
    Public Function ConstruirSelectG(ByVal selT As String) As String
        Dim selRes As String
        Dim selContinua As String
        Dim selMid As String = ""
        Dim selFin As String
        Dim selSeg As String = ""
        Dim i As Integer


        ' Only these six names map to a column; for any other selT, selSeg stays empty.
        Select Case selT
            Case "Mercado"
                selSeg = "mercado"
            Case "Segmento"
                selSeg = "seg"
            Case "SubSegmento"
                selSeg = "subseg"
            Case "Marca"
                selSeg = "marca"
            Case "Modelo"
                selSeg = "modelo"
            Case "Versión"
                selSeg = "version"
        End Select

        selRes = selSeg & "=CASE "
        ' The ELSE label is Chr(158) followed by " RESTO". The result ends with a comma so the
        ' caller can append further select columns after it.
        selFin = "ELSE  '" & Chr(158) & " RESTO' END,"
        ' Each list value becomes a WHEN branch that maps the value to itself, with quotes
        ' doubled. Example: selT "Marca" and list {"A","O'B"} give "marca=CASE WHEN marca='A' THEN
        ' 'A' WHEN marca='O''B' THEN 'O''B' ELSE ... END,".
        For i = 0 To UBound(agrListProducto)
            selMid = selMid & _
                    "WHEN " & selSeg & "='" & Replace(CStr(agrListProducto(i)), "'", "''") & "' THEN '" & Replace(CStr(agrListProducto(i)), "'", "''") & "' "
        Next

        selContinua = selRes & selMid & selFin
        ConstruirSelectG = selContinua

    End Function

End Module
