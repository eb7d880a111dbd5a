' Builds a one-line statistics footer for a report tab, showing the text, duration and row count
' of the last query as held in UserInfo. The module-level fields hold year and month range
' selections, SQL fragment strings and date helpers, all shared by every member of the module.
' CrearLayoutFooter reads none of them: it creates a GroupControl holding a LayoutControl, lays
' out three labels behind a spacer, and docks the group at the bottom of the given tab.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraCharts
Imports NorraNix
Imports DevExpress.Map
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraRichEdit
Imports DevExpress.Export
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports PELRAVEL_Base
Imports DevExpress.LookAndFeel
Imports DevExpress.Office.Utils

Partial Public Module GenerarCubos
    Private selAñoDesde As String
    Private selAñoHasta As String
    Private selMesDesde As Integer
    Private selMesHasta As Integer
    ''' <summary>
    ''' Because As String closes the list, every name in this one declaration is a String, including
    ''' the Select, Group, From and Where fragments and str_grupos.
    ''' </summary>
    Private SelectG, SelectM, SelectT, SelectTmapas, SelectEfectividad, _
    GroupG, GroupM, GroupEfectividad, _
    FromG, WhereG, str_grupos As String
    Private tempAñoMes As Integer
    Private tempAñoMesAcumulado As Integer
    ''' <summary>
    ''' Each Fecha is created once when the module initialises and then shared by all callers.
    ''' </summary>
    Private FechaDesde As New Fecha
    Private FechaHasta As New Fecha

    ''' <summary>
    ''' At module level Dim gives the same private scope as the Private fields above.
    ''' </summary>
    Dim strInicioActual As String = ""
    Dim strFinActual As String = ""
    Dim strInicioAnterior As String = ""
    Dim strFinAnterior As String = ""
    Dim strDia As String = ""
    Dim selectDim As String = ""
    Dim groupDim As String = ""

    ''' <summary>
    ''' Every call creates fresh controls and adds them to MyTab, so calling it twice on one tab
    ''' stacks two footers. The label texts copy UserInfo values at call time and do not change when
    ''' those values change later.
    ''' </summary>
    Sub CrearLayoutFooter(ByVal MyTab As FarsiLibrary.Win.FATabStripItem)

        Dim gcEstatistics As New DevExpress.XtraEditors.GroupControl
        Dim LayoutGcEstatistics As New DevExpress.XtraLayout.LayoutControl
        Dim Root As DevExpress.XtraLayout.LayoutControlGroup
        Dim LblQuery As DevExpress.XtraLayout.SimpleLabelItem
        Dim LblTime As DevExpress.XtraLayout.SimpleLabelItem
        Dim LblRows As DevExpress.XtraLayout.SimpleLabelItem
        Dim EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem

        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        LblQuery = New DevExpress.XtraLayout.SimpleLabelItem()
        LblTime = New DevExpress.XtraLayout.SimpleLabelItem()
        LblRows = New DevExpress.XtraLayout.SimpleLabelItem()
        EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()

        With gcEstatistics
            .Controls.Add(LayoutGcEstatistics)
            ' Docking to Bottom with a fixed height of 25 keeps the strip along the lower edge of
            ' the tab while its width follows the tab.
            .Dock = System.Windows.Forms.DockStyle.Bottom
            .Name = "GpEstatistics"
            .ShowCaption = False
            .Size = New System.Drawing.Size(1005, 25)
            .TabIndex = 23
        End With

        With LayoutGcEstatistics
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Location = New System.Drawing.Point(2, 2)
            .Margin = New System.Windows.Forms.Padding(0)
            .Name = "LayoutControl1"

            ' This inner With targets the same LayoutGcEstatistics as the outer one, so its
            ' settings apply to that same control.
            With LayoutGcEstatistics
                .OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(84, 247, 250, 350)
                .Root = Root
                .TabIndex = 1
                .Text = "LayoutControl1"
            End With

            With Root
                .CustomizationFormText = "LayoutGcEstatistics"
                .EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.False
                .GroupBordersVisible = True
                .Location = New System.Drawing.Point(0, 0)
                .Name = "LayoutGcEstatistics"
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Text = "LayoutGcEstatistics"
                .TextVisible = False
            End With

            With LblQuery
                .AllowHotTrack = False
                .CustomizationFormText = "Query:"
                .ImageToTextDistance = 2
                ' The labels sit at x 800, 810 and 820, just right of the 800-wide empty space
                ' item placed at x 0, so the spacer pushes them toward the right edge.
                .Location = New System.Drawing.Point(800, 0)
                .Name = "LblQuery"
                .Size = New System.Drawing.Size(10, 21)
                .Text = "Query: " & UserInfo.LastQuery
                .TextSize = New System.Drawing.Size(34, 13)
                .TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.UseParentOptions
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 15, 0, 0)
            End With

            With LblTime
                .AllowHotTrack = False
                .CustomizationFormText = "Time:"
                .Location = New System.Drawing.Point(810, 0)
                .Name = "LblTime"
                .Size = New System.Drawing.Size(10, 21)
                ' Commas become dots so the seconds always show a dot separator, e.g. 1,25 becomes
                ' "Time: 1.25 Sec.".
                .Text = "Time: " & Replace(UserInfo.LastQueryTime.ToString, ",", ".") & " Sec."
                .TextSize = New System.Drawing.Size(34, 13)
                .TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.UseParentOptions
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 15, 0, 0)
            End With

            With LblRows
                .AllowHotTrack = False
                .CustomizationFormText = "Rows:"
                .Location = New System.Drawing.Point(820, 0)
                .Name = "LblRows"
                .Size = New System.Drawing.Size(10, 21)
                ' The "#,0" pattern drops decimals and groups thousands, e.g. 12345 shows as
                ' "Rows: 12,345" under a culture that groups with commas.
                .Text = "Rows: " & Format(UserInfo.NumReg, "#,0")
                .TextSize = New System.Drawing.Size(34, 13)
                .TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.UseParentOptions
                ' The last label gets 3 of right spacing instead of the 15 used between labels,
                ' keeping it close to the border.
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 3, 0, 0)
            End With

            With EmptySpaceItem1
                .AllowHotTrack = False
                .CustomizationFormText = "EmptySpaceItem1"
                .Location = New System.Drawing.Point(0, 0)
                .Name = "EmptySpaceItem1"
                .Size = New System.Drawing.Size(800, 21)
                .Text = "EmptySpaceItem1"
                .TextSize = New System.Drawing.Size(0, 0)
            End With

            ' Items only appear once they are added to Root. Their Location values set the
            ' left-to-right order, whatever their order in this array.
            Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {
                LblQuery,
                LblTime,
                LblRows,
                EmptySpaceItem1
                })
            End With

            ' The group is attached to the tab only after its layout is fully configured.
            MyTab.Controls.Add(gcEstatistics)

    End Sub

End Module
