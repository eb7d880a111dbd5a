' Attaches value-based colouring rules to DevExpress pivot grids. SetStyleIDAE and SetStyle
' register their rules on the module's shared PivotGridControl, while SetStylePorc writes to
' whichever grid the caller passes in. Each routine builds PivotGridStyleFormatCondition objects
' bound to a single field. It switches them on for plain cells and for total, grand total and
' custom total cells, then appends them to the grid's FormatConditions collection. None of the
' routines clears existing conditions first, so calling one twice for the same field stacks a
' second identical set of rules.
Imports System.Data.SqlClient
Imports DevExpress.Data.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Drawing

Partial Public Module GenerarCubosDev
    ''' <summary>
    ''' Shared grid instance, created once when the module is first used, that SetStyleIDAE and
    ''' SetStyle add their conditions to. Callers must place or bind this same instance for the
    ''' rules to show, since the rules live in its FormatConditions collection.
    ''' </summary>
    Public Pgrid As New PivotGridControl

    ''' <summary>
    ''' Adds eight Equal conditions to Pgrid for the given field, one per exact text value "A"
    ''' through "G" plus "-". Each one centres the text, makes it bold and gives it its own fore
    ''' colour. Because each value matches at most one condition, the order in which they are added
    ''' does not change the result.
    ''' </summary>
    Private Sub SetStyleIDAE(ByRef field As PivotGridField)
        Dim myStyleFormatConditionA As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionA
            .Field = field
            ' All four Apply flags are set so the rule also colours totals and grand totals of
            ' this field, not only the data cells.
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            ' Equal compares the cell value with Value1, so a cell showing "A" picks up this green
            ' and a cell showing "a" or "A " matches none of these conditions.
            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            .Value1 = "A"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.FromArgb(0, 148, 52)
            .Appearance.Options.UseForeColor = True
            ' UseFont must be on, or the bold Font assigned below would be ignored in favour of
            ' the grid's default appearance.
            .Appearance.Options.UseFont = True
            ' Builds a new bold Font from the field's current value font, keeping its family and
            ' size, so the field's appearance must already be set before this runs.
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)

            ' Added inside the With block, so the condition is fully configured before the grid
            ' starts evaluating it.
            pgrid.FormatConditions.Add(myStyleFormatConditionA)
        End With

        Dim myStyleFormatConditionB As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionB
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            .Value1 = "B"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.FromArgb(91, 172, 37)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
            pgrid.FormatConditions.Add(myStyleFormatConditionB)
        End With

        Dim myStyleFormatConditionC As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionC
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            .Value1 = "C"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.FromArgb(187, 188, 0)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
            pgrid.FormatConditions.Add(myStyleFormatConditionC)
        End With

        Dim myStyleFormatConditionD As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionD
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            .Value1 = "D"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.FromArgb(255, 236, 0)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
            pgrid.FormatConditions.Add(myStyleFormatConditionD)
        End With

        Dim myStyleFormatConditionE As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionE
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            .Value1 = "E"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.FromArgb(252, 196, 0)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
            pgrid.FormatConditions.Add(myStyleFormatConditionE)
        End With

        Dim myStyleFormatConditionF As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionF
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            .Value1 = "F"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.FromArgb(237, 126, 0)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
            pgrid.FormatConditions.Add(myStyleFormatConditionF)
        End With

        Dim myStyleFormatConditionG As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionG
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            .Value1 = "G"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.FromArgb(225, 0, 48)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
            pgrid.FormatConditions.Add(myStyleFormatConditionG)
        End With

        Dim myStyleFormatConditionH As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionH
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            ' Catches cells whose text is exactly "-" and draws them in black bold, so they stay
            ' centred and bold like the lettered values.
            .Value1 = "-"
            .Appearance.Options.UseTextOptions = True
            .Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            .Appearance.ForeColor = Color.Black
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            .Appearance.Font = New Font(field.Appearance.Value.Font, FontStyle.Bold)
            pgrid.FormatConditions.Add(myStyleFormatConditionH)
        End With
    End Sub


    ''' <summary>
    ''' Adds three conditions for one field to the grid passed in rather than to Pgrid. Values equal
    ''' to zero are drawn in dark blue, values greater than zero in green and values less than zero
    ''' in red. The three tests cover the number line without overlap, so every numeric cell gets
    ''' exactly one colour; for example, 2.5 is green and -0.1 is red.
    ''' </summary>
    Private Sub SetStylePorc(ByRef field As PivotGridField, ByRef targetGrid As PivotGridControl)
        Dim myStyleFormatConditionEqual As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionEqual
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Equal
            ' Equal only reads Value1; Value2 is set to the same zero so all three conditions
            ' share a consistent shape.
            .Value1 = 0
            .Value2 = 0
            .Appearance.ForeColor = Color.FromArgb(14, 66, 121)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            ' Only the fore colour changes here. UseFont is switched on without assigning a font,
            ' so the appearance's current font is the one used.
            targetGrid.FormatConditions.Add(myStyleFormatConditionEqual)
        End With

        Dim myStyleFormatConditionGreater As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionGreater
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            ' Greater than zero, so a cell of exactly 0 falls to the Equal rule above instead of
            ' this one.
            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Greater
            .Value1 = 0
            .Value2 = 0
            .Appearance.ForeColor = Color.FromArgb(54, 134, 50)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            targetGrid.FormatConditions.Add(myStyleFormatConditionGreater)
        End With

        Dim myStyleFormatConditionLess As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatConditionLess
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True

            ' Less than zero completes the split, so a value such as -3 is drawn in red.
            .Condition = DevExpress.XtraGrid.FormatConditionEnum.Less
            .Value1 = 0
            .Value2 = 0
            .Appearance.ForeColor = Color.FromArgb(163, 21, 21)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            targetGrid.FormatConditions.Add(myStyleFormatConditionLess)
        End With
    End Sub


    ''' <summary>
    ''' Adds one NotBetween condition to Pgrid that paints the field in light blue whenever its
    ''' value lies outside the single-point range held in Value1 and Value2.
    ''' </summary>
    Private Sub SetStyle(ByRef field As PivotGridField)
        Dim myStyleFormatCondition As New DevExpress.XtraPivotGrid.PivotGridStyleFormatCondition
        With myStyleFormatCondition
            .Field = field
            .ApplyToCustomTotalCell = True
            .ApplyToGrandTotalCell = True
            .ApplyToTotalCell = True
            .ApplyToCell = True
            ' With Value1 equal to Value2, NotBetween matches every value other than that one
            ' point. Any other cell, for example 7, takes the colour.
            .Condition = DevExpress.XtraGrid.FormatConditionEnum.NotBetween
            ' The comparison is on the field's display caption, so renaming either caption moves
            ' that field into the other branch.
            If field.Caption = "Ranking" Or field.Caption = "Rkg. aa." Then
                ' For the two ranking captions the excluded point is 0, so a rank of 0 keeps its
                ' default colour while a rank of 3 turns blue.
                .Value1 = "0"
                .Value2 = "0"
            Else
                ' Other fields use a tiny positive point instead of zero. A cell of exactly 0 is
                ' therefore outside the range and is coloured, just like 12.5.
                .Value1 = "0.00000000001"
                .Value2 = "0.00000000001"
            End If
            .Appearance.ForeColor = Color.FromArgb(86, 156, 214)
            .Appearance.Options.UseForeColor = True
            .Appearance.Options.UseFont = True
            ' Added to the shared Pgrid, unlike SetStylePorc, so the field must belong to that
            ' grid for the rule to apply.
            Pgrid.FormatConditions.Add(myStyleFormatCondition)
        End With
    End Sub

End Module
