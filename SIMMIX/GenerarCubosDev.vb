' Formats the values of pivot-grid fields by adding style format conditions to DevExpress pivot
' grids. The module keeps no grid of its own: Pgrid reads and writes ZENVORIO's
' GenerarCubosDev.Pgrid, so a grid assigned on either side is the one both modules style.
' SetStyleIDAE and SetStyle add their conditions to that shared grid, so Pgrid must be set before
' they run. SetStylePorc styles whichever grid it is given. Each call appends new conditions and
' removes none, so calling a method twice for one field leaves duplicate conditions on the grid.
Imports DevExpress.XtraPivotGrid

Partial Public Module GenerarCubosDev
    ''' <summary>
    ''' Single grid shared by the whole module. SetStyleIDAE and SetStyle add their conditions to
    ''' this grid, while SetStylePorc adds to the grid it is given.
    ''' </summary>
    ''' It is the grid of ZENVORIO's GenerarCubosDev, the one that ZENVORIO's frmInformesDev shows and works on.
    Public Property Pgrid As DevExpress.XtraPivotGrid.PivotGridControl
        Get
            ' The getter returns ZENVORIO's grid on every read, so there is no local copy that
            ' could drift from it.
            Return ZENVORIO.GenerarCubosDev.Pgrid
        End Get
        Set(value As DevExpress.XtraPivotGrid.PivotGridControl)
            ' Assigning here replaces ZENVORIO's grid as well, because only one grid exists.
            ZENVORIO.GenerarCubosDev.Pgrid = value
        End Set
    End Property
#Region "FORMAT CONDITION"
#Region "FC_IDAE"
    ''' <summary>
    ''' Builds eight Equal conditions on field and appends them to the module grid in this order:
    ''' one for each rating letter A to G, then one for the text "-". Each condition matches the
    ''' cell value against its letter as a string. A matching cell is centered and drawn bold in
    ''' that letter's color, running from green for A through yellow at D to red for G, with black
    ''' for "-". Any other value gets none of these styles.
    ''' </summary>
    Private Sub SetStyleIDAE(ByRef field As PivotGridField)
        'A
        Dim A As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        ' Every condition applies to plain cells and to total, grand-total and custom-total cells,
        ' so a letter shown in a total row is colored like one in the body.
        A.Field = field
        A.ApplyToCustomTotalCell = True
        A.ApplyToGrandTotalCell = True
        A.ApplyToTotalCell = True
        A.ApplyToCell = True
        'B
        Dim B As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        B.Field = field
        B.ApplyToCustomTotalCell = True
        B.ApplyToGrandTotalCell = True
        B.ApplyToTotalCell = True
        B.ApplyToCell = True
        'C
        Dim C As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        C.Field = field
        C.ApplyToCustomTotalCell = True
        C.ApplyToGrandTotalCell = True
        C.ApplyToTotalCell = True
        C.ApplyToCell = True
        'D
        Dim D As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        D.Field = field
        D.ApplyToCustomTotalCell = True
        D.ApplyToGrandTotalCell = True
        D.ApplyToTotalCell = True
        D.ApplyToCell = True
        'E
        Dim E As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        E.Field = field
        E.ApplyToCustomTotalCell = True
        E.ApplyToGrandTotalCell = True
        E.ApplyToTotalCell = True
        E.ApplyToCell = True
        'F
        Dim F As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        F.Field = field
        F.ApplyToCustomTotalCell = True
        F.ApplyToGrandTotalCell = True
        F.ApplyToTotalCell = True
        F.ApplyToCell = True
        'G
        Dim G As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        G.Field = field
        G.ApplyToCustomTotalCell = True
        G.ApplyToGrandTotalCell = True
        G.ApplyToTotalCell = True
        G.ApplyToCell = True
        'NULL
        Dim Null As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        Null.Field = field
        Null.ApplyToCustomTotalCell = True
        Null.ApplyToGrandTotalCell = True
        Null.ApplyToTotalCell = True
        Null.ApplyToCell = True
        '----------------------------------------------------------------
        '--A
        A.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        A.Value1 = "A"
        A.Appearance.Options.UseTextOptions = True
        A.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        A.Appearance.ForeColor = Color.FromArgb(0, 148, 52)
        A.Appearance.Options.UseForeColor = True
        A.Appearance.Options.UseFont = True
        ' The bold font is built from the field's own appearance font, so the letters keep the
        ' field's face and size and only gain the bold style.
        A.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(A)
        '--B
        B.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        B.Value1 = "B"
        B.Appearance.Options.UseTextOptions = True
        B.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        B.Appearance.ForeColor = Color.FromArgb(91, 172, 37)
        B.Appearance.Options.UseForeColor = True
        B.Appearance.Options.UseFont = True
        B.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(B)
        '--C
        C.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        C.Value1 = "C"
        C.Appearance.Options.UseTextOptions = True
        C.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        C.Appearance.ForeColor = Color.FromArgb(187, 188, 0)
        C.Appearance.Options.UseForeColor = True
        C.Appearance.Options.UseFont = True
        C.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(C)
        '--D
        D.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        D.Value1 = "D"
        D.Appearance.Options.UseTextOptions = True
        D.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        D.Appearance.ForeColor = Color.FromArgb(255, 236, 0)
        D.Appearance.Options.UseForeColor = True
        D.Appearance.Options.UseFont = True
        D.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(D)
        '--E
        E.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        E.Value1 = "E"
        E.Appearance.Options.UseTextOptions = True
        E.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        E.Appearance.ForeColor = Color.FromArgb(252, 196, 0)
        E.Appearance.Options.UseForeColor = True
        E.Appearance.Options.UseFont = True
        E.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(E)
        '--F
        F.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        F.Value1 = "F"
        F.Appearance.Options.UseTextOptions = True
        F.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        F.Appearance.ForeColor = Color.FromArgb(237, 126, 0)
        F.Appearance.Options.UseForeColor = True
        F.Appearance.Options.UseFont = True
        F.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(F)
        '--G
        G.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        G.Value1 = "G"
        G.Appearance.Options.UseTextOptions = True
        G.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        G.Appearance.ForeColor = Color.FromArgb(225, 0, 48)
        G.Appearance.Options.UseForeColor = True
        G.Appearance.Options.UseFont = True
        G.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(G)
        '--Null
        Null.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        ' "-" is matched as literal text, so that cell is centered and bold like the letters but
        ' drawn in black.
        Null.Value1 = "-"
        Null.Appearance.Options.UseTextOptions = True
        Null.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Null.Appearance.ForeColor = Color.Black
        Null.Appearance.Options.UseForeColor = True
        Null.Appearance.Options.UseFont = True
        Null.Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
        Pgrid.FormatConditions.Add(Null)
    End Sub
#End Region
    ''' <summary>
    ''' Adds three conditions to the grid passed in, not to the module grid. Visual Basic names
    ''' ignore case, so inside this method the parameter pgrid hides the module property Pgrid.
    ''' Values equal to 0, greater than 0 and less than 0 each get their own color, so a number is
    ''' colored by its sign.
    ''' </summary>
    Private Sub SetStylePorc(ByRef field As PivotGridField, ByRef pgrid As PivotGridControl)
        Dim FCN1 As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        FCN1.Field = field
        FCN1.ApplyToCustomTotalCell = True
        FCN1.ApplyToGrandTotalCell = True
        FCN1.ApplyToTotalCell = True
        FCN1.ApplyToCell = True
        FCN1.Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
        ' Equal, Greater and Less compare only Value1, so Value2 = 0 has no effect on which cells
        ' match.
        FCN1.Value1 = 0
        FCN1.Value2 = 0
        ' The two theme names are compared exactly against the text of UserInfo.Tema. With either
        ' theme, each condition takes the lighter color of its pair (sky blue, light green,
        ' orange); with any other theme it takes the darker one.
        If (UserInfo.Tema.ToString = "Visual Studio 2013 Dark" Or UserInfo.Tema.ToString = "Sharp Plus") Then
            FCN1.Appearance.ForeColor = Color.DeepSkyBlue
        Else
            FCN1.Appearance.ForeColor = Color.FromArgb(14, 66, 121)
        End If
        FCN1.Appearance.Options.UseForeColor = True
        FCN1.Appearance.Options.UseFont = True
        pgrid.FormatConditions.Add(FCN1)
        Dim FCN2 As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        FCN2.Field = field
        FCN2.ApplyToCustomTotalCell = True
        FCN2.ApplyToGrandTotalCell = True
        FCN2.ApplyToTotalCell = True
        FCN2.ApplyToCell = True
        FCN2.Condition = DevExpress.XtraGrid.FormatConditionEnum.Greater
        FCN2.Value1 = 0
        FCN2.Value2 = 0
        If (UserInfo.Tema.ToString = "Visual Studio 2013 Dark" Or UserInfo.Tema.ToString = "Sharp Plus") Then
            FCN2.Appearance.ForeColor = Color.FromArgb(73, 213, 65)
        Else
            FCN2.Appearance.ForeColor = Color.FromArgb(54, 134, 50)
        End If
        FCN2.Appearance.Options.UseForeColor = True
        FCN2.Appearance.Options.UseFont = True
        pgrid.FormatConditions.Add(FCN2)
        Dim FCN3 As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        FCN3.Field = field
        FCN3.ApplyToCustomTotalCell = True
        FCN3.ApplyToGrandTotalCell = True
        FCN3.ApplyToTotalCell = True
        FCN3.ApplyToCell = True
        FCN3.Condition = DevExpress.XtraGrid.FormatConditionEnum.Less
        FCN3.Value1 = 0
        FCN3.Value2 = 0
        If (UserInfo.Tema.ToString = "Visual Studio 2013 Dark" Or UserInfo.Tema.ToString = "Sharp Plus") Then
            FCN3.Appearance.ForeColor = Color.FromArgb(255, 156, 86)
        Else
            FCN3.Appearance.ForeColor = Color.FromArgb(163, 21, 21)
        End If
        FCN3.Appearance.Options.UseForeColor = True
        FCN3.Appearance.Options.UseFont = True
        pgrid.FormatConditions.Add(FCN3)
    End Sub

    ''' <summary>
    ''' Adds one NotBetween condition to the module grid. It colors the field's values light blue
    ''' whenever they fall outside the band from Value1 to Value2.
    ''' </summary>
    Private Sub SetStyle(ByRef field As PivotGridField)
        Dim MayorIgual As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        MayorIgual.Field = field
        MayorIgual.ApplyToCustomTotalCell = True
        MayorIgual.ApplyToGrandTotalCell = True
        MayorIgual.ApplyToTotalCell = True
        MayorIgual.ApplyToCell = True
        MayorIgual.Condition = DevExpress.XtraGrid.FormatConditionEnum.NotBetween
        ' Captions are compared exactly. For "Ranking" and "Rkg. aa." the band is 0 to 0, so any
        ' nonzero value is colored and 0 is not. For every other caption the band is the single
        ' value 0.00000000001, so 0 itself is colored as well.
        If (field.Caption = "Ranking" Or field.Caption = "Rkg. aa.") Then
            MayorIgual.Value1 = "0"
            MayorIgual.Value2 = "0"
        Else
            MayorIgual.Value1 = "0.00000000001"
            MayorIgual.Value2 = "0.00000000001"
        End If
        MayorIgual.Appearance.ForeColor = Color.FromArgb(86, 156, 214)
        MayorIgual.Appearance.Options.UseForeColor = True
        MayorIgual.Appearance.Options.UseFont = True
        Pgrid.FormatConditions.Add(MayorIgual)
    End Sub
#End Region
End Module
