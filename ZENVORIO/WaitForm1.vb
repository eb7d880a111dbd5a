Namespace WaitForm_SetDescription

    ''' <summary>
    ''' Formulario de espera que muestra SplashScreenManager.ShowForm(..., GetType(WaitForm1), ...):
    ''' su título y su descripción cambian con SetWaitFormCaption / SetWaitFormDescription.
    ''' </summary>
    Public Class WaitForm1
        Inherits DevExpress.XtraWaitForm.WaitForm

        ''' <summary>
        ''' The caption label is docked to the top at a fixed 28-pixel height and shows this bold
        ''' default text until SetCaption replaces it.
        ''' </summary>
        Private ReadOnly lblCaption As New Label With {.Dock = DockStyle.Top, .Height = 28, .Text = "Espere por favor", .Font = New Font("Tahoma", 10.0!, FontStyle.Bold), .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly lblDescription As New Label With {.Dock = DockStyle.Fill, .Text = "Cargando...", .TextAlign = ContentAlignment.TopLeft}

        Public Sub New()
            Me.ClientSize = New Size(246, 73)
            Me.Padding = New Padding(10, 6, 10, 6)
            ' Docking is laid out in reverse order of addition, so the caption added last takes
            ' its top strip first. The Fill description added before it then gets the area that
            ' remains.
            Me.Controls.Add(lblDescription)
            Me.Controls.Add(lblCaption)
        End Sub

        ''' <summary>
        ''' The base call runs before the label changes, so the base WaitForm and the visible label
        ''' hold the same caption.
        ''' </summary>
        Public Overrides Sub SetCaption(caption As String)
            MyBase.SetCaption(caption)
            lblCaption.Text = caption
        End Sub

        ''' <summary>
        ''' This mirrors SetCaption: the base class gets the text first, then the description label
        ''' shows it.
        ''' </summary>
        Public Overrides Sub SetDescription(description As String)
            MyBase.SetDescription(description)
            lblDescription.Text = description
        End Sub

    End Class

End Namespace
