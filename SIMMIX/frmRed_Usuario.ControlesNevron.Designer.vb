Partial Class frmRed_Usuario
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents NEntryContainer8 As Nevron.UI.WinForm.Controls.NEntryContainer
    Private WithEvents NTextBox1 As Nevron.UI.WinForm.Controls.NTextBox
End Class
