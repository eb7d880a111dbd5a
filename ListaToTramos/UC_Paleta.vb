' Shows a nine-color palette in a user control. cargarPaleta checks the list size and then calls
' rellenarPaleta, which sets the group title and copies each entry's color onto Color_0 to Color_8
' by position. recuperarPaleta reads those back colors into a new list.
Imports System.Drawing
Imports DevExpress.XtraEditors

Public Class UC_Paleta
    Public Function cargarPaleta(nombrePaleta As String, listaColores As List(Of Paleta_Model)) As UC_Paleta
        Try
            ' Exactly nine entries are required because rellenarPaleta indexes positions 0 to 8,
            ' so any other count returns Nothing before anything is filled.
            If listaColores.Count <> 9 Then Return Nothing
            rellenarPaleta(nombrePaleta, listaColores)
            Return Me
        Catch ex As Exception
            ' Any exception, including a null list, is returned as Nothing instead of being
            ' thrown.
            Return Nothing
        End Try
    End Function

    Public Function recuperarPaleta() As List(Of Paleta_Model)
        Try
            ' The result always has nine entries in control order, so cargarPaleta accepts it.
            Dim listaPaleta As New List(Of Paleta_Model) From
                { New Paleta_Model("Color_0", Color_0.BackColor),
                New Paleta_Model("Color_1", Color_1.BackColor),
                New Paleta_Model("Color_2", Color_2.BackColor),
                New Paleta_Model("Color_3", Color_3.BackColor),
                New Paleta_Model("Color_4", Color_4.BackColor),
                New Paleta_Model("Color_5", Color_5.BackColor),
                New Paleta_Model("Color_6", Color_6.BackColor),
                New Paleta_Model("Color_7", Color_7.BackColor),
                New Paleta_Model("Color_8", Color_8.BackColor)
                }

            Return listaPaleta
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub rellenarPaleta(ByVal nombrePaleta As String, listaColores As List(Of Paleta_Model))
        Try
            Me.grpColores.Text = nombrePaleta

            ' The swatch is chosen by list position, not by the entry's name.
            Color_0.BackColor = listaColores(0).Color
            Color_1.BackColor = listaColores(1).Color
            Color_2.BackColor = listaColores(2).Color
            Color_3.BackColor = listaColores(3).Color
            Color_4.BackColor = listaColores(4).Color
            Color_5.BackColor = listaColores(5).Color
            Color_6.BackColor = listaColores(6).Color
            Color_7.BackColor = listaColores(7).Color
            Color_8.BackColor = listaColores(8).Color
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


End Class
