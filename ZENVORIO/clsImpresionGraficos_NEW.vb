' Turns an image or a styled text into a DevExpress LayoutControl for printing. Callers fill an
' ImagePrint or LabelPrint holder, pass it to imprimeImage or imprimeLabel, and get back a layout
' control holding one caption-less item that hosts a PictureEdit or LabelControl. Either function
' returns Nothing if any step throws. Disposing ImagePrint disposes its image; disposing
' LabelPrint disposes its font.
Imports System.Drawing
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.UserSkins
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSpreadsheet
Public Class ImagePrint
    Implements IDisposable
    Private p_image As Image
    Sub Dispose() Implements IDisposable.Dispose
        ' The null check and reset make repeated Dispose calls harmless.
        If p_image IsNot Nothing Then
            p_image.Dispose()
            p_image = Nothing
        End If
    End Sub
    Sub New(image As Image)
        p_image = image
    End Sub
    Public Property image As Image
        Get
            Return p_image
        End Get
        Set(value As Image)
            p_image = value
        End Set
    End Property

End Class
Module PrintImage
    Public Function imprimeImage(imagePrint As ImagePrint) As LayoutControl
        Try
            Dim oPictureEdit As New PictureEdit
            oPictureEdit.Image = imagePrint.image

            Dim oLayoutControl As New LayoutControl
            ' Adds 30 pixels of room on each axis, e.g. a 200x100 image gives a 230x130 layout
            ' control.
            oLayoutControl.Size = New Size(imagePrint.image.Width + 30, imagePrint.image.Height + 30)
            Dim grTexto As LayoutControlItem = oLayoutControl.Root.AddItem()
            grTexto.Control = oPictureEdit
            ' Hiding the item caption leaves only the picture visible.
            grTexto.TextVisible = False
            imprimeImage = oLayoutControl
        Catch ex As Exception
            imprimeImage = Nothing
        End Try

    End Function
End Module
Public Class LabelPrint
    Implements IDisposable
    Private p_text As String
    Private p_font As Font
    Private p_backColor As Color
    Private p_foreColor As Color

    Sub Dispose() Implements IDisposable.Dispose
        If p_font IsNot Nothing Then
            p_font.Dispose()
            p_font = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Leaves text and font Nothing and both colors Color.Empty until the properties are set.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(text As String, font As Font, backColor As Color, foreColor As Color)
        p_text = text
        p_font = font
        p_backColor = backColor
        p_foreColor = foreColor
    End Sub
    Public Property text As String
        Get
            Return p_text
        End Get
        Set(value As String)
            p_text = value
        End Set
    End Property
    Public Property font As Font
        Get
            Return p_font
        End Get
        Set(value As Font)
            p_font = value
        End Set
    End Property
    Public Property backColor As Color
        Get
            Return p_backColor
        End Get
        Set(value As Color)
            p_backColor = value
        End Set
    End Property
    Public Property foreColor As Color
        Get
            Return p_foreColor
        End Get
        Set(value As Color)
            p_foreColor = value
        End Set
    End Property
End Class
Module PrintBase
    Public Function imprimeLabel(labelPrint As LabelPrint) As LayoutControl
        Try

            Dim foModel As New LabelControl()
            foModel.Text = labelPrint.text
            foModel.Font = labelPrint.font
            foModel.BackColor = labelPrint.backColor
            foModel.ForeColor = labelPrint.foreColor

            Dim oLabelControl As LabelControl = foModel

            ' Unlike imprimeImage, no size is set here.
            Dim oLayoutControl As New LayoutControl
            Dim grTexto As LayoutControlItem = oLayoutControl.Root.AddItem()
            grTexto.Control = oLabelControl
            ' A fresh GUID gives every item a unique name.
            grTexto.Name = Guid.NewGuid.ToString
            grTexto.TextVisible = False

            imprimeLabel = oLayoutControl


        Catch ex As Exception
            imprimeLabel = Nothing
        End Try

    End Function
End Module
