' Partial form whose constructor subscribes the tab control's close-button clicks to a handler and
' whose load sets the caption.
Partial Public Class frmChartfx

    Public Sub New()
        InitializeComponent()
        AddHandler XtraTab.CloseButtonClick, AddressOf XtraTab_CloseButtonClick
    End Sub

    Private Sub frmChartfx_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
       Me.Text = "Gráficos {Simmix}"
    End Sub

End Class
