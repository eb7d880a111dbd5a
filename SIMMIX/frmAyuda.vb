''' <summary>
''' Ayuda de un informe de frmSeleccion_new (AbrirfrmAyuda): tipo dice de cuál; el texto se muestra al cargar.
''' </summary>
Public Class frmAyuda
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Read only in the Load handler, so it must be set before the form is shown; it selects both
    ''' the caption and the text.
    ''' </summary>
    Public tipo As String = ""

    ''' <summary>
    ''' Docked to fill the form and read-only, so the help can be selected and copied but not
    ''' edited.
    ''' </summary>
    Private ReadOnly txtAyuda As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .BorderStyle = BorderStyle.None, .BackColor = Color.White}

    Public Sub New()
        ' Default caption, kept when tipo matches no case.
        Me.Text = "Ayuda"
        Me.Controls.Add(txtAyuda)
    End Sub

    Private Sub frmAyuda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Select Case tipo
            Case "IncrementoDiarioNormalizado"
                Me.Text = "Ayuda - Incremento Diario Normalizado"
                txtAyuda.Text = "Incremento Diario Normalizado y Proyección" & vbCrLf & vbCrLf &
                    "Compara las matriculaciones del mes en curso, hasta el último día con datos, con las del mismo mes del año anterior." & vbCrLf &
                    "Las dos cifras se normalizan por los días laborables transcurridos de cada mes (tabla de días laborables), de modo que el incremento no depende de cuántos días lleva el mes." & vbCrLf &
                    "La proyección lleva el ritmo diario de lo transcurrido al total de días laborables del mes." & vbCrLf & vbCrLf &
                    "La pestaña del informe indica los días laborables transcurridos, los del mes y la fecha del dato real."
            ' Any other tipo, including the empty default, leaves the text box empty.
            Case Else
                txtAyuda.Text = ""
        End Select
    End Sub

End Class
